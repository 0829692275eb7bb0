<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iSAFForma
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iSAFForma))
    Me.btnGeneruotiISAF = New System.Windows.Forms.Button()
    Me.dateLaikotarpioPradzia = New System.Windows.Forms.DateTimePicker()
    Me.dateLaikotarpioPabaiga = New System.Windows.Forms.DateTimePicker()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.DataGridView1 = New System.Windows.Forms.DataGridView()
    Me.btnRodyti = New System.Windows.Forms.Button()
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnGeneruotiISAF
    '
    Me.btnGeneruotiISAF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnGeneruotiISAF.Location = New System.Drawing.Point(578, 447)
    Me.btnGeneruotiISAF.Name = "btnGeneruotiISAF"
    Me.btnGeneruotiISAF.Size = New System.Drawing.Size(75, 23)
    Me.btnGeneruotiISAF.TabIndex = 0
    Me.btnGeneruotiISAF.Text = "&Generuoti"
    Me.btnGeneruotiISAF.UseVisualStyleBackColor = True
    '
    'dateLaikotarpioPradzia
    '
    Me.dateLaikotarpioPradzia.Location = New System.Drawing.Point(118, 12)
    Me.dateLaikotarpioPradzia.Name = "dateLaikotarpioPradzia"
    Me.dateLaikotarpioPradzia.Size = New System.Drawing.Size(200, 20)
    Me.dateLaikotarpioPradzia.TabIndex = 1
    '
    'dateLaikotarpioPabaiga
    '
    Me.dateLaikotarpioPabaiga.Location = New System.Drawing.Point(118, 38)
    Me.dateLaikotarpioPabaiga.Name = "dateLaikotarpioPabaiga"
    Me.dateLaikotarpioPabaiga.Size = New System.Drawing.Size(200, 20)
    Me.dateLaikotarpioPabaiga.TabIndex = 2
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 18)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(96, 13)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Laikotarpio pradžia"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(12, 44)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(100, 13)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "Laikotarpio pabaiga"
    '
    'DataGridView1
    '
    Me.DataGridView1.AllowUserToAddRows = False
    Me.DataGridView1.AllowUserToDeleteRows = False
    Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.DataGridView1.Location = New System.Drawing.Point(15, 66)
    Me.DataGridView1.MultiSelect = False
    Me.DataGridView1.Name = "DataGridView1"
    Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DataGridView1.Size = New System.Drawing.Size(632, 358)
    Me.DataGridView1.TabIndex = 5
    '
    'btnRodyti
    '
    Me.btnRodyti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnRodyti.Location = New System.Drawing.Point(497, 447)
    Me.btnRodyti.Name = "btnRodyti"
    Me.btnRodyti.Size = New System.Drawing.Size(75, 23)
    Me.btnRodyti.TabIndex = 6
    Me.btnRodyti.Text = "&Rodyti"
    Me.btnRodyti.UseVisualStyleBackColor = True
    '
    'iSAFForma
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(665, 482)
    Me.Controls.Add(Me.btnRodyti)
    Me.Controls.Add(Me.DataGridView1)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.dateLaikotarpioPabaiga)
    Me.Controls.Add(Me.dateLaikotarpioPradzia)
    Me.Controls.Add(Me.btnGeneruotiISAF)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(450, 108)
    Me.Name = "iSAFForma"
    Me.Text = "iSAFForma"
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnGeneruotiISAF As System.Windows.Forms.Button
  Friend WithEvents dateLaikotarpioPradzia As System.Windows.Forms.DateTimePicker
  Friend WithEvents dateLaikotarpioPabaiga As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
  Friend WithEvents btnRodyti As System.Windows.Forms.Button
End Class
