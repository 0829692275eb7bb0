<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Apie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Apie))
        Me.lblPavadinimas = New System.Windows.Forms.Label()
        Me.lblVersija = New System.Windows.Forms.Label()
        Me.lblAutorinesTeises = New System.Windows.Forms.Label()
        Me.lblAprasymas = New System.Windows.Forms.Label()
        Me.btnGerai = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPavadinimas
        '
        Me.lblPavadinimas.AutoSize = True
        Me.lblPavadinimas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblPavadinimas.Location = New System.Drawing.Point(12, 12)
        Me.lblPavadinimas.Name = "lblPavadinimas"
        Me.lblPavadinimas.Size = New System.Drawing.Size(80, 16)
        Me.lblPavadinimas.TabIndex = 0
        Me.lblPavadinimas.Text = "Pavadinimas"
        '
        'lblVersija
        '
        Me.lblVersija.AutoSize = True
        Me.lblVersija.Location = New System.Drawing.Point(12, 40)
        Me.lblVersija.Name = "lblVersija"
        Me.lblVersija.Size = New System.Drawing.Size(42, 13)
        Me.lblVersija.TabIndex = 1
        Me.lblVersija.Text = "Versija"
        '
        'lblAutorinesTeises
        '
        Me.lblAutorinesTeises.AutoSize = True
        Me.lblAutorinesTeises.Location = New System.Drawing.Point(12, 62)
        Me.lblAutorinesTeises.Name = "lblAutorinesTeises"
        Me.lblAutorinesTeises.Size = New System.Drawing.Size(85, 13)
        Me.lblAutorinesTeises.TabIndex = 2
        Me.lblAutorinesTeises.Text = "Autorinės teisės"
        '
        'lblAprasymas
        '
        Me.lblAprasymas.Location = New System.Drawing.Point(12, 84)
        Me.lblAprasymas.Name = "lblAprasymas"
        Me.lblAprasymas.Size = New System.Drawing.Size(310, 40)
        Me.lblAprasymas.TabIndex = 3
        Me.lblAprasymas.Text = "Aprašymas"
        '
        'btnGerai
        '
        Me.btnGerai.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGerai.Location = New System.Drawing.Point(247, 132)
        Me.btnGerai.Name = "btnGerai"
        Me.btnGerai.Size = New System.Drawing.Size(75, 23)
        Me.btnGerai.TabIndex = 4
        Me.btnGerai.Text = "&Gerai"
        Me.btnGerai.UseVisualStyleBackColor = True
        '
        'Apie
        '
        Me.AcceptButton = Me.btnGerai
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnGerai
        Me.ClientSize = New System.Drawing.Size(334, 167)
        Me.Controls.Add(Me.btnGerai)
        Me.Controls.Add(Me.lblAprasymas)
        Me.Controls.Add(Me.lblAutorinesTeises)
        Me.Controls.Add(Me.lblVersija)
        Me.Controls.Add(Me.lblPavadinimas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Apie"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Apie"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPavadinimas As System.Windows.Forms.Label
    Friend WithEvents lblVersija As System.Windows.Forms.Label
    Friend WithEvents lblAutorinesTeises As System.Windows.Forms.Label
    Friend WithEvents lblAprasymas As System.Windows.Forms.Label
    Friend WithEvents btnGerai As System.Windows.Forms.Button
End Class
