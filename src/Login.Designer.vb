<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.lstImones = New System.Windows.Forms.ListBox()
        Me.btnNaujaImone = New System.Windows.Forms.Button()
        Me.btnPasirinkti = New System.Windows.Forms.Button()
        Me.pasirinktiDbFailaDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lstImones
        '
        Me.lstImones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstImones.FormattingEnabled = True
        Me.lstImones.Location = New System.Drawing.Point(12, 12)
        Me.lstImones.Name = "lstImones"
        Me.lstImones.Size = New System.Drawing.Size(414, 303)
        Me.lstImones.TabIndex = 0
        '
        'btnNaujaImone
        '
        Me.btnNaujaImone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNaujaImone.Location = New System.Drawing.Point(351, 333)
        Me.btnNaujaImone.Name = "btnNaujaImone"
        Me.btnNaujaImone.Size = New System.Drawing.Size(75, 23)
        Me.btnNaujaImone.TabIndex = 2
        Me.btnNaujaImone.Text = "&Nauja įmonė"
        Me.btnNaujaImone.UseVisualStyleBackColor = True
        '
        'btnPasirinkti
        '
        Me.btnPasirinkti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPasirinkti.Location = New System.Drawing.Point(270, 333)
        Me.btnPasirinkti.Name = "btnPasirinkti"
        Me.btnPasirinkti.Size = New System.Drawing.Size(75, 23)
        Me.btnPasirinkti.TabIndex = 1
        Me.btnPasirinkti.Text = "&Pasirinkti"
        Me.btnPasirinkti.UseVisualStyleBackColor = True
        '
        'pasirinktiDbFailaDialog
        '
        Me.pasirinktiDbFailaDialog.CheckFileExists = False
        Me.pasirinktiDbFailaDialog.FileName = "OpenFileDialog1"
        '
        'Login
        '
        Me.AcceptButton = Me.btnPasirinkti
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 368)
        Me.Controls.Add(Me.btnPasirinkti)
        Me.Controls.Add(Me.btnNaujaImone)
        Me.Controls.Add(Me.lstImones)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Įmonės pasirinkimas"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstImones As ListBox
    Friend WithEvents btnNaujaImone As Button
    Friend WithEvents btnPasirinkti As Button
    Friend WithEvents pasirinktiDbFailaDialog As OpenFileDialog
End Class
