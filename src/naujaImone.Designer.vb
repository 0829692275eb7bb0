<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NaujaImone
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NaujaImone))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbKaipVadinti = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.checkArFizinis = New System.Windows.Forms.CheckBox()
        Me.txtPasirasanciojoPareigos = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPasirasantysis = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtElPastas = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTelefonas = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBankoSaskaita = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBankoKodas = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBankas = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAdresas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPvmKodas = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPavadinimas = New System.Windows.Forms.TextBox()
        Me.txtKodas = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAtsaukti = New System.Windows.Forms.Button()
        Me.btnGerai = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmbKaipVadinti)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.checkArFizinis)
        Me.GroupBox1.Controls.Add(Me.txtPasirasanciojoPareigos)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtPasirasantysis)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtElPastas)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtTelefonas)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtBankoSaskaita)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtBankoKodas)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtBankas)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtAdresas)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtPvmKodas)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtPavadinimas)
        Me.GroupBox1.Controls.Add(Me.txtKodas)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 354)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nauja įmonė"
        '
        'cmbKaipVadinti
        '
        Me.cmbKaipVadinti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKaipVadinti.FormattingEnabled = True
        Me.cmbKaipVadinti.Items.AddRange(New Object() {"Pardavėjas", "Paslaugų tiekėjas"})
        Me.cmbKaipVadinti.Location = New System.Drawing.Point(131, 308)
        Me.cmbKaipVadinti.MaxLength = 40
        Me.cmbKaipVadinti.Name = "cmbKaipVadinti"
        Me.cmbKaipVadinti.Size = New System.Drawing.Size(192, 21)
        Me.cmbKaipVadinti.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 311)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Įmonė yra"
        '
        'checkArFizinis
        '
        Me.checkArFizinis.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.checkArFizinis.AutoSize = True
        Me.checkArFizinis.Location = New System.Drawing.Point(347, 21)
        Me.checkArFizinis.Name = "checkArFizinis"
        Me.checkArFizinis.Size = New System.Drawing.Size(88, 17)
        Me.checkArFizinis.TabIndex = 0
        Me.checkArFizinis.Text = "Fizinis asmuo"
        Me.checkArFizinis.UseVisualStyleBackColor = True
        '
        'txtPasirasanciojoPareigos
        '
        Me.txtPasirasanciojoPareigos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasirasanciojoPareigos.Location = New System.Drawing.Point(131, 279)
        Me.txtPasirasanciojoPareigos.MaxLength = 30
        Me.txtPasirasanciojoPareigos.Name = "txtPasirasanciojoPareigos"
        Me.txtPasirasanciojoPareigos.Size = New System.Drawing.Size(192, 20)
        Me.txtPasirasanciojoPareigos.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 282)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(118, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Pasirašančiojo pareigos"
        '
        'txtPasirasantysis
        '
        Me.txtPasirasantysis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasirasantysis.Location = New System.Drawing.Point(131, 253)
        Me.txtPasirasantysis.MaxLength = 50
        Me.txtPasirasantysis.Name = "txtPasirasantysis"
        Me.txtPasirasantysis.Size = New System.Drawing.Size(192, 20)
        Me.txtPasirasantysis.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Pasirašantysis"
        '
        'txtElPastas
        '
        Me.txtElPastas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtElPastas.Location = New System.Drawing.Point(131, 227)
        Me.txtElPastas.MaxLength = 40
        Me.txtElPastas.Name = "txtElPastas"
        Me.txtElPastas.Size = New System.Drawing.Size(192, 20)
        Me.txtElPastas.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 230)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "El. paštas"
        '
        'txtTelefonas
        '
        Me.txtTelefonas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefonas.Location = New System.Drawing.Point(131, 201)
        Me.txtTelefonas.MaxLength = 20
        Me.txtTelefonas.Name = "txtTelefonas"
        Me.txtTelefonas.Size = New System.Drawing.Size(192, 20)
        Me.txtTelefonas.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Telefono nr."
        '
        'txtBankoSaskaita
        '
        Me.txtBankoSaskaita.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBankoSaskaita.Location = New System.Drawing.Point(131, 175)
        Me.txtBankoSaskaita.MaxLength = 35
        Me.txtBankoSaskaita.Name = "txtBankoSaskaita"
        Me.txtBankoSaskaita.Size = New System.Drawing.Size(192, 20)
        Me.txtBankoSaskaita.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Banko sąskaita"
        '
        'txtBankoKodas
        '
        Me.txtBankoKodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBankoKodas.Location = New System.Drawing.Point(131, 149)
        Me.txtBankoKodas.MaxLength = 20
        Me.txtBankoKodas.Name = "txtBankoKodas"
        Me.txtBankoKodas.Size = New System.Drawing.Size(192, 20)
        Me.txtBankoKodas.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Banko kodas"
        '
        'txtBankas
        '
        Me.txtBankas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBankas.Location = New System.Drawing.Point(131, 123)
        Me.txtBankas.MaxLength = 30
        Me.txtBankas.Name = "txtBankas"
        Me.txtBankas.Size = New System.Drawing.Size(192, 20)
        Me.txtBankas.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Bankas"
        '
        'txtAdresas
        '
        Me.txtAdresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdresas.Location = New System.Drawing.Point(131, 97)
        Me.txtAdresas.MaxLength = 80
        Me.txtAdresas.Name = "txtAdresas"
        Me.txtAdresas.Size = New System.Drawing.Size(192, 20)
        Me.txtAdresas.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Adresas"
        '
        'txtPvmKodas
        '
        Me.txtPvmKodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPvmKodas.Location = New System.Drawing.Point(131, 71)
        Me.txtPvmKodas.MaxLength = 30
        Me.txtPvmKodas.Name = "txtPvmKodas"
        Me.txtPvmKodas.Size = New System.Drawing.Size(192, 20)
        Me.txtPvmKodas.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "PVM kodas"
        '
        'txtPavadinimas
        '
        Me.txtPavadinimas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPavadinimas.Location = New System.Drawing.Point(131, 45)
        Me.txtPavadinimas.MaxLength = 50
        Me.txtPavadinimas.Name = "txtPavadinimas"
        Me.txtPavadinimas.Size = New System.Drawing.Size(192, 20)
        Me.txtPavadinimas.TabIndex = 3
        '
        'txtKodas
        '
        Me.txtKodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKodas.Location = New System.Drawing.Point(131, 19)
        Me.txtKodas.MaxLength = 25
        Me.txtKodas.Name = "txtKodas"
        Me.txtKodas.Size = New System.Drawing.Size(192, 20)
        Me.txtKodas.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Pavadinimas"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kodas"
        '
        'btnAtsaukti
        '
        Me.btnAtsaukti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtsaukti.Location = New System.Drawing.Point(378, 394)
        Me.btnAtsaukti.Name = "btnAtsaukti"
        Me.btnAtsaukti.Size = New System.Drawing.Size(75, 23)
        Me.btnAtsaukti.TabIndex = 23
        Me.btnAtsaukti.Text = "&Atšaukti"
        Me.btnAtsaukti.UseVisualStyleBackColor = True
        '
        'btnGerai
        '
        Me.btnGerai.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGerai.Location = New System.Drawing.Point(297, 394)
        Me.btnGerai.Name = "btnGerai"
        Me.btnGerai.Size = New System.Drawing.Size(75, 23)
        Me.btnGerai.TabIndex = 22
        Me.btnGerai.Text = "&Gerai"
        Me.btnGerai.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'NaujaImone
        '
        Me.AcceptButton = Me.btnGerai
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 429)
        Me.Controls.Add(Me.btnGerai)
        Me.Controls.Add(Me.btnAtsaukti)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(481, 468)
        Me.Name = "NaujaImone"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sukurti naują įmonę"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPavadinimas As System.Windows.Forms.TextBox
    Friend WithEvents txtKodas As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents checkArFizinis As System.Windows.Forms.CheckBox
    Friend WithEvents txtPasirasanciojoPareigos As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtPasirasantysis As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtElPastas As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTelefonas As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtBankoSaskaita As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtBankoKodas As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBankas As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtAdresas As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPvmKodas As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbKaipVadinti As System.Windows.Forms.ComboBox
    Friend WithEvents btnAtsaukti As System.Windows.Forms.Button
    Friend WithEvents btnGerai As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
