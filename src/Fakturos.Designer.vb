<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fakturos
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fakturos))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.tabcontrolFakturos = New System.Windows.Forms.TabControl()
        Me.tabSarasas = New System.Windows.Forms.TabPage()
        Me.btnPerziureti = New System.Windows.Forms.Button()
        Me.btnNauja = New System.Windows.Forms.Button()
        Me.btnIstrinti = New System.Windows.Forms.Button()
        Me.btnRedaguoti = New System.Windows.Forms.Button()
        Me.tabNaujas = New System.Windows.Forms.TabPage()
        Me.cmbTikslumas = New System.Windows.Forms.ComboBox()
        Me.txtVisoSuma = New System.Windows.Forms.TextBox()
        Me.lblViso = New System.Windows.Forms.Label()
        Me.txtPVMSuma = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblPVM = New System.Windows.Forms.Label()
        Me.txtSuma = New System.Windows.Forms.TextBox()
        Me.lblSuma = New System.Windows.Forms.Label()
        Me.txtPastabos = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.colPavadinimas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMatVnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKaina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKiekis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSuma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.checkPvmSaskaita = New System.Windows.Forms.CheckBox()
        Me.checkAtvirkstinisPVM = New System.Windows.Forms.CheckBox()
        Me.checkIsankstine = New System.Windows.Forms.CheckBox()
        Me.checkArPvmSf = New System.Windows.Forms.CheckBox()
        Me.checkApmoketa = New System.Windows.Forms.CheckBox()
        Me.checkKreditine = New System.Windows.Forms.CheckBox()
        Me.cmbNuolaida = New System.Windows.Forms.ComboBox()
        Me.txtValiuta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dateFakturos = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFakturosNumeris = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFakturosSerija = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dateApmokejimo = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPVMProcentas = New System.Windows.Forms.TextBox()
        Me.checkProcentineNuolaida = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblNuolaidosDydis = New System.Windows.Forms.Label()
        Me.txtNuolaidosDydis = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGPareigos = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.checkGavejasFizinis = New System.Windows.Forms.CheckBox()
        Me.lblImonesKodas = New System.Windows.Forms.Label()
        Me.txtGTelefonas = New System.Windows.Forms.TextBox()
        Me.txtGKodas = New System.Windows.Forms.TextBox()
        Me.txtGBankokodas = New System.Windows.Forms.TextBox()
        Me.txtGGavo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtGAdresas = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtGElpastas = New System.Windows.Forms.TextBox()
        Me.txtGBankosask = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtGBankas = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGPvm = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtGPavadinimas = New System.Windows.Forms.TextBox()
        Me.lblPavadinimas = New System.Windows.Forms.Label()
        Me.btnPasirinktiGaveja = New System.Windows.Forms.Button()
        Me.btnIsvalyti = New System.Windows.Forms.Button()
        Me.btnIrasytiGaveja = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.perziurosKontestinisMeniu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PeržiūrėtiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneruotiPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.kurtiKontekstinisMeniu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NaujaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagalPažymėtąToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabcontrolFakturos.SuspendLayout()
        Me.tabSarasas.SuspendLayout()
        Me.tabNaujas.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.perziurosKontestinisMeniu.SuspendLayout()
        Me.kurtiKontekstinisMeniu.SuspendLayout()
        Me.SuspendLayout()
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
        Me.DataGridView1.Location = New System.Drawing.Point(6, 6)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(869, 505)
        Me.DataGridView1.TabIndex = 0
        '
        'tabcontrolFakturos
        '
        Me.tabcontrolFakturos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabcontrolFakturos.Controls.Add(Me.tabSarasas)
        Me.tabcontrolFakturos.Controls.Add(Me.tabNaujas)
        Me.tabcontrolFakturos.Location = New System.Drawing.Point(12, 12)
        Me.tabcontrolFakturos.Name = "tabcontrolFakturos"
        Me.tabcontrolFakturos.SelectedIndex = 0
        Me.tabcontrolFakturos.Size = New System.Drawing.Size(889, 572)
        Me.tabcontrolFakturos.TabIndex = 1
        '
        'tabSarasas
        '
        Me.tabSarasas.Controls.Add(Me.btnPerziureti)
        Me.tabSarasas.Controls.Add(Me.btnNauja)
        Me.tabSarasas.Controls.Add(Me.btnIstrinti)
        Me.tabSarasas.Controls.Add(Me.btnRedaguoti)
        Me.tabSarasas.Controls.Add(Me.DataGridView1)
        Me.tabSarasas.Location = New System.Drawing.Point(4, 22)
        Me.tabSarasas.Name = "tabSarasas"
        Me.tabSarasas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSarasas.Size = New System.Drawing.Size(881, 546)
        Me.tabSarasas.TabIndex = 0
        Me.tabSarasas.Text = "Sąrašas"
        Me.tabSarasas.UseVisualStyleBackColor = True
        '
        'btnPerziureti
        '
        Me.btnPerziureti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPerziureti.Location = New System.Drawing.Point(557, 517)
        Me.btnPerziureti.Name = "btnPerziureti"
        Me.btnPerziureti.Size = New System.Drawing.Size(75, 23)
        Me.btnPerziureti.TabIndex = 4
        Me.btnPerziureti.Text = "&Veiksmai >>"
        Me.btnPerziureti.UseVisualStyleBackColor = True
        '
        'btnNauja
        '
        Me.btnNauja.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNauja.Location = New System.Drawing.Point(638, 517)
        Me.btnNauja.Name = "btnNauja"
        Me.btnNauja.Size = New System.Drawing.Size(75, 23)
        Me.btnNauja.TabIndex = 3
        Me.btnNauja.Text = "&Kurti >>"
        Me.btnNauja.UseVisualStyleBackColor = True
        '
        'btnIstrinti
        '
        Me.btnIstrinti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIstrinti.Location = New System.Drawing.Point(719, 517)
        Me.btnIstrinti.Name = "btnIstrinti"
        Me.btnIstrinti.Size = New System.Drawing.Size(75, 23)
        Me.btnIstrinti.TabIndex = 2
        Me.btnIstrinti.Text = "&Ištrinti"
        Me.btnIstrinti.UseVisualStyleBackColor = True
        '
        'btnRedaguoti
        '
        Me.btnRedaguoti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRedaguoti.Location = New System.Drawing.Point(800, 517)
        Me.btnRedaguoti.Name = "btnRedaguoti"
        Me.btnRedaguoti.Size = New System.Drawing.Size(75, 23)
        Me.btnRedaguoti.TabIndex = 1
        Me.btnRedaguoti.Text = "&Redaguoti"
        Me.btnRedaguoti.UseVisualStyleBackColor = True
        '
        'tabNaujas
        '
        Me.tabNaujas.Controls.Add(Me.cmbTikslumas)
        Me.tabNaujas.Controls.Add(Me.txtVisoSuma)
        Me.tabNaujas.Controls.Add(Me.lblViso)
        Me.tabNaujas.Controls.Add(Me.txtPVMSuma)
        Me.tabNaujas.Controls.Add(Me.Label9)
        Me.tabNaujas.Controls.Add(Me.lblPVM)
        Me.tabNaujas.Controls.Add(Me.txtSuma)
        Me.tabNaujas.Controls.Add(Me.lblSuma)
        Me.tabNaujas.Controls.Add(Me.txtPastabos)
        Me.tabNaujas.Controls.Add(Me.Label26)
        Me.tabNaujas.Controls.Add(Me.DataGridView2)
        Me.tabNaujas.Controls.Add(Me.GroupBox2)
        Me.tabNaujas.Controls.Add(Me.GroupBox1)
        Me.tabNaujas.Controls.Add(Me.btnPasirinktiGaveja)
        Me.tabNaujas.Controls.Add(Me.btnIsvalyti)
        Me.tabNaujas.Controls.Add(Me.btnIrasytiGaveja)
        Me.tabNaujas.Location = New System.Drawing.Point(4, 22)
        Me.tabNaujas.Name = "tabNaujas"
        Me.tabNaujas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNaujas.Size = New System.Drawing.Size(881, 546)
        Me.tabNaujas.TabIndex = 1
        Me.tabNaujas.Text = "Nauja"
        Me.tabNaujas.UseVisualStyleBackColor = True
        '
        'cmbTikslumas
        '
        Me.cmbTikslumas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbTikslumas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTikslumas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTikslumas.Items.AddRange(New Object() {"2", "3", "4", "5"})
        Me.cmbTikslumas.Location = New System.Drawing.Point(164, 456)
        Me.cmbTikslumas.Name = "cmbTikslumas"
        Me.cmbTikslumas.Size = New System.Drawing.Size(43, 21)
        Me.cmbTikslumas.TabIndex = 51
        '
        'txtVisoSuma
        '
        Me.txtVisoSuma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVisoSuma.Location = New System.Drawing.Point(756, 456)
        Me.txtVisoSuma.Name = "txtVisoSuma"
        Me.txtVisoSuma.ReadOnly = True
        Me.txtVisoSuma.Size = New System.Drawing.Size(100, 20)
        Me.txtVisoSuma.TabIndex = 75
        Me.txtVisoSuma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblViso
        '
        Me.lblViso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblViso.AutoSize = True
        Me.lblViso.Location = New System.Drawing.Point(725, 456)
        Me.lblViso.Name = "lblViso"
        Me.lblViso.Size = New System.Drawing.Size(27, 13)
        Me.lblViso.TabIndex = 74
        Me.lblViso.Text = "Viso"
        '
        'txtPVMSuma
        '
        Me.txtPVMSuma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPVMSuma.Location = New System.Drawing.Point(619, 456)
        Me.txtPVMSuma.Name = "txtPVMSuma"
        Me.txtPVMSuma.ReadOnly = True
        Me.txtPVMSuma.Size = New System.Drawing.Size(100, 20)
        Me.txtPVMSuma.TabIndex = 73
        Me.txtPVMSuma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 459)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 13)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Tikslumas (skaičiai po kablelio)"
        '
        'lblPVM
        '
        Me.lblPVM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPVM.AutoSize = True
        Me.lblPVM.Location = New System.Drawing.Point(583, 456)
        Me.lblPVM.Name = "lblPVM"
        Me.lblPVM.Size = New System.Drawing.Size(30, 13)
        Me.lblPVM.TabIndex = 72
        Me.lblPVM.Text = "PVM"
        '
        'txtSuma
        '
        Me.txtSuma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuma.Location = New System.Drawing.Point(477, 456)
        Me.txtSuma.Name = "txtSuma"
        Me.txtSuma.ReadOnly = True
        Me.txtSuma.Size = New System.Drawing.Size(100, 20)
        Me.txtSuma.TabIndex = 71
        Me.txtSuma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSuma
        '
        Me.lblSuma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSuma.AutoSize = True
        Me.lblSuma.Location = New System.Drawing.Point(437, 456)
        Me.lblSuma.Name = "lblSuma"
        Me.lblSuma.Size = New System.Drawing.Size(34, 13)
        Me.lblSuma.TabIndex = 70
        Me.lblSuma.Text = "Suma"
        '
        'txtPastabos
        '
        Me.txtPastabos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPastabos.Location = New System.Drawing.Point(63, 488)
        Me.txtPastabos.Name = "txtPastabos"
        Me.txtPastabos.Size = New System.Drawing.Size(793, 20)
        Me.txtPastabos.TabIndex = 69
        '
        'Label26
        '
        Me.Label26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 491)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(51, 13)
        Me.Label26.TabIndex = 68
        Me.Label26.Text = "Pastabos"
        '
        'DataGridView2
        '
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPavadinimas, Me.colMatVnt, Me.colKaina, Me.colKiekis, Me.colSuma})
        Me.DataGridView2.Location = New System.Drawing.Point(9, 306)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(847, 147)
        Me.DataGridView2.TabIndex = 46
        '
        'colPavadinimas
        '
        Me.colPavadinimas.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPavadinimas.FillWeight = 36.00974!
        Me.colPavadinimas.HeaderText = "Pavadinimas"
        Me.colPavadinimas.Name = "colPavadinimas"
        '
        'colMatVnt
        '
        Me.colMatVnt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colMatVnt.DefaultCellStyle = DataGridViewCellStyle2
        Me.colMatVnt.HeaderText = "Mat. vnt"
        Me.colMatVnt.Name = "colMatVnt"
        Me.colMatVnt.Width = 60
        '
        'colKaina
        '
        Me.colKaina.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.NullValue = "0"
        Me.colKaina.DefaultCellStyle = DataGridViewCellStyle4
        Me.colKaina.FillWeight = 291.9708!
        Me.colKaina.HeaderText = "Kaina"
        Me.colKaina.Name = "colKaina"
        '
        'colKiekis
        '
        Me.colKiekis.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.NullValue = "0"
        Me.colKiekis.DefaultCellStyle = DataGridViewCellStyle5
        Me.colKiekis.FillWeight = 36.00974!
        Me.colKiekis.HeaderText = "Kiekis"
        Me.colKiekis.Name = "colKiekis"
        '
        'colSuma
        '
        Me.colSuma.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.NullValue = "0"
        Me.colSuma.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSuma.FillWeight = 36.00974!
        Me.colSuma.HeaderText = "Suma"
        Me.colSuma.Name = "colSuma"
        Me.colSuma.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.checkPvmSaskaita)
        Me.GroupBox2.Controls.Add(Me.checkAtvirkstinisPVM)
        Me.GroupBox2.Controls.Add(Me.checkIsankstine)
        Me.GroupBox2.Controls.Add(Me.checkArPvmSf)
        Me.GroupBox2.Controls.Add(Me.checkApmoketa)
        Me.GroupBox2.Controls.Add(Me.checkKreditine)
        Me.GroupBox2.Controls.Add(Me.cmbNuolaida)
        Me.GroupBox2.Controls.Add(Me.txtValiuta)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.dateFakturos)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtFakturosNumeris)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtFakturosSerija)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.dateApmokejimo)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtPVMProcentas)
        Me.GroupBox2.Controls.Add(Me.checkProcentineNuolaida)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.lblNuolaidosDydis)
        Me.GroupBox2.Controls.Add(Me.txtNuolaidosDydis)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(399, 287)
        Me.GroupBox2.TabIndex = 67
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Faktūros duomenys"
        '
        'checkPvmSaskaita
        '
        Me.checkPvmSaskaita.AutoSize = True
        Me.checkPvmSaskaita.Checked = True
        Me.checkPvmSaskaita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkPvmSaskaita.Location = New System.Drawing.Point(231, 120)
        Me.checkPvmSaskaita.Name = "checkPvmSaskaita"
        Me.checkPvmSaskaita.Size = New System.Drawing.Size(127, 17)
        Me.checkPvmSaskaita.TabIndex = 52
        Me.checkPvmSaskaita.Text = "PVM sąskaita faktūra"
        Me.checkPvmSaskaita.UseVisualStyleBackColor = True
        Me.checkPvmSaskaita.Visible = False
        '
        'checkAtvirkstinisPVM
        '
        Me.checkAtvirkstinisPVM.AutoSize = True
        Me.checkAtvirkstinisPVM.Location = New System.Drawing.Point(231, 146)
        Me.checkAtvirkstinisPVM.Name = "checkAtvirkstinisPVM"
        Me.checkAtvirkstinisPVM.Size = New System.Drawing.Size(102, 17)
        Me.checkAtvirkstinisPVM.TabIndex = 51
        Me.checkAtvirkstinisPVM.Text = "Atvirkštinis PVM"
        Me.checkAtvirkstinisPVM.UseVisualStyleBackColor = True
        '
        'checkIsankstine
        '
        Me.checkIsankstine.AutoSize = True
        Me.checkIsankstine.Location = New System.Drawing.Point(270, 39)
        Me.checkIsankstine.Name = "checkIsankstine"
        Me.checkIsankstine.Size = New System.Drawing.Size(116, 17)
        Me.checkIsankstine.TabIndex = 50
        Me.checkIsankstine.Text = "Išankstinė saskaita"
        Me.checkIsankstine.UseVisualStyleBackColor = True
        '
        'checkArPvmSf
        '
        Me.checkArPvmSf.AutoSize = True
        Me.checkArPvmSf.Location = New System.Drawing.Point(182, 264)
        Me.checkArPvmSf.Name = "checkArPvmSf"
        Me.checkArPvmSf.Size = New System.Drawing.Size(189, 17)
        Me.checkArPvmSf.TabIndex = 49
        Me.checkArPvmSf.Text = "Konvertuoti į PVM sąskaitą faktūrą"
        Me.checkArPvmSf.UseVisualStyleBackColor = True
        Me.checkArPvmSf.Visible = False
        '
        'checkApmoketa
        '
        Me.checkApmoketa.AutoSize = True
        Me.checkApmoketa.Location = New System.Drawing.Point(5, 264)
        Me.checkApmoketa.Name = "checkApmoketa"
        Me.checkApmoketa.Size = New System.Drawing.Size(74, 17)
        Me.checkApmoketa.TabIndex = 48
        Me.checkApmoketa.Text = "Apmokėta"
        Me.checkApmoketa.UseVisualStyleBackColor = True
        '
        'checkKreditine
        '
        Me.checkKreditine.AutoSize = True
        Me.checkKreditine.Location = New System.Drawing.Point(205, 39)
        Me.checkKreditine.Name = "checkKreditine"
        Me.checkKreditine.Size = New System.Drawing.Size(67, 17)
        Me.checkKreditine.TabIndex = 46
        Me.checkKreditine.Text = "Kreditinė"
        Me.checkKreditine.UseVisualStyleBackColor = True
        '
        'cmbNuolaida
        '
        Me.cmbNuolaida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNuolaida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbNuolaida.FormattingEnabled = True
        Me.cmbNuolaida.Items.AddRange(New Object() {"Be nuolaidos", "Nuolaida eilutei", "Nuolaida faktūrai"})
        Me.cmbNuolaida.Location = New System.Drawing.Point(99, 170)
        Me.cmbNuolaida.Name = "cmbNuolaida"
        Me.cmbNuolaida.Size = New System.Drawing.Size(126, 21)
        Me.cmbNuolaida.TabIndex = 45
        '
        'txtValiuta
        '
        Me.txtValiuta.Location = New System.Drawing.Point(99, 118)
        Me.txtValiuta.Name = "txtValiuta"
        Me.txtValiuta.Size = New System.Drawing.Size(100, 20)
        Me.txtValiuta.TabIndex = 44
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Apmokėti iki"
        '
        'dateFakturos
        '
        Me.dateFakturos.Location = New System.Drawing.Point(99, 66)
        Me.dateFakturos.Name = "dateFakturos"
        Me.dateFakturos.Size = New System.Drawing.Size(200, 20)
        Me.dateFakturos.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Faktūros data"
        '
        'txtFakturosNumeris
        '
        Me.txtFakturosNumeris.Location = New System.Drawing.Point(99, 40)
        Me.txtFakturosNumeris.Name = "txtFakturosNumeris"
        Me.txtFakturosNumeris.Size = New System.Drawing.Size(100, 20)
        Me.txtFakturosNumeris.TabIndex = 43
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Faktūros serija"
        '
        'txtFakturosSerija
        '
        Me.txtFakturosSerija.Location = New System.Drawing.Point(99, 14)
        Me.txtFakturosSerija.Name = "txtFakturosSerija"
        Me.txtFakturosSerija.Size = New System.Drawing.Size(100, 20)
        Me.txtFakturosSerija.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Faktūros numeris"
        '
        'dateApmokejimo
        '
        Me.dateApmokejimo.Location = New System.Drawing.Point(99, 92)
        Me.dateApmokejimo.Name = "dateApmokejimo"
        Me.dateApmokejimo.Size = New System.Drawing.Size(200, 20)
        Me.dateApmokejimo.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Valiuta"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 173)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Nuolaida"
        '
        'txtPVMProcentas
        '
        Me.txtPVMProcentas.Location = New System.Drawing.Point(99, 144)
        Me.txtPVMProcentas.Name = "txtPVMProcentas"
        Me.txtPVMProcentas.Size = New System.Drawing.Size(100, 20)
        Me.txtPVMProcentas.TabIndex = 38
        Me.txtPVMProcentas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'checkProcentineNuolaida
        '
        Me.checkProcentineNuolaida.AutoSize = True
        Me.checkProcentineNuolaida.Location = New System.Drawing.Point(231, 171)
        Me.checkProcentineNuolaida.Name = "checkProcentineNuolaida"
        Me.checkProcentineNuolaida.Size = New System.Drawing.Size(120, 17)
        Me.checkProcentineNuolaida.TabIndex = 8
        Me.checkProcentineNuolaida.Text = "Procentinė nuolaida"
        Me.checkProcentineNuolaida.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 147)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "PVM procentas"
        '
        'lblNuolaidosDydis
        '
        Me.lblNuolaidosDydis.AutoSize = True
        Me.lblNuolaidosDydis.Location = New System.Drawing.Point(6, 199)
        Me.lblNuolaidosDydis.Name = "lblNuolaidosDydis"
        Me.lblNuolaidosDydis.Size = New System.Drawing.Size(81, 13)
        Me.lblNuolaidosDydis.TabIndex = 36
        Me.lblNuolaidosDydis.Text = "Nuolaidos dydis"
        Me.lblNuolaidosDydis.Visible = False
        '
        'txtNuolaidosDydis
        '
        Me.txtNuolaidosDydis.Location = New System.Drawing.Point(99, 197)
        Me.txtNuolaidosDydis.Name = "txtNuolaidosDydis"
        Me.txtNuolaidosDydis.Size = New System.Drawing.Size(126, 20)
        Me.txtNuolaidosDydis.TabIndex = 35
        Me.txtNuolaidosDydis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNuolaidosDydis.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtGPareigos)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.checkGavejasFizinis)
        Me.GroupBox1.Controls.Add(Me.lblImonesKodas)
        Me.GroupBox1.Controls.Add(Me.txtGTelefonas)
        Me.GroupBox1.Controls.Add(Me.txtGKodas)
        Me.GroupBox1.Controls.Add(Me.txtGBankokodas)
        Me.GroupBox1.Controls.Add(Me.txtGGavo)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtGAdresas)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.txtGElpastas)
        Me.GroupBox1.Controls.Add(Me.txtGBankosask)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtGBankas)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtGPvm)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtGPavadinimas)
        Me.GroupBox1.Controls.Add(Me.lblPavadinimas)
        Me.GroupBox1.Location = New System.Drawing.Point(431, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(425, 294)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gavėjo duomenys"
        '
        'txtGPareigos
        '
        Me.txtGPareigos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGPareigos.Location = New System.Drawing.Point(91, 264)
        Me.txtGPareigos.Name = "txtGPareigos"
        Me.txtGPareigos.Size = New System.Drawing.Size(222, 20)
        Me.txtGPareigos.TabIndex = 67
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 268)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "Gavėjo pareigos"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 193)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Telefonas"
        '
        'checkGavejasFizinis
        '
        Me.checkGavejasFizinis.AutoCheck = False
        Me.checkGavejasFizinis.AutoSize = True
        Me.checkGavejasFizinis.Enabled = False
        Me.checkGavejasFizinis.Location = New System.Drawing.Point(319, 39)
        Me.checkGavejasFizinis.Name = "checkGavejasFizinis"
        Me.checkGavejasFizinis.Size = New System.Drawing.Size(88, 17)
        Me.checkGavejasFizinis.TabIndex = 65
        Me.checkGavejasFizinis.Text = "Fizinis asmuo"
        Me.checkGavejasFizinis.UseVisualStyleBackColor = True
        '
        'lblImonesKodas
        '
        Me.lblImonesKodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImonesKodas.AutoSize = True
        Me.lblImonesKodas.Location = New System.Drawing.Point(6, 43)
        Me.lblImonesKodas.Name = "lblImonesKodas"
        Me.lblImonesKodas.Size = New System.Drawing.Size(73, 13)
        Me.lblImonesKodas.TabIndex = 60
        Me.lblImonesKodas.Text = "Įmonės kodas"
        '
        'txtGTelefonas
        '
        Me.txtGTelefonas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGTelefonas.Location = New System.Drawing.Point(91, 189)
        Me.txtGTelefonas.Name = "txtGTelefonas"
        Me.txtGTelefonas.Size = New System.Drawing.Size(222, 20)
        Me.txtGTelefonas.TabIndex = 58
        '
        'txtGKodas
        '
        Me.txtGKodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGKodas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtGKodas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtGKodas.Location = New System.Drawing.Point(91, 39)
        Me.txtGKodas.Name = "txtGKodas"
        Me.txtGKodas.Size = New System.Drawing.Size(222, 20)
        Me.txtGKodas.TabIndex = 55
        '
        'txtGBankokodas
        '
        Me.txtGBankokodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGBankokodas.Location = New System.Drawing.Point(91, 139)
        Me.txtGBankokodas.Name = "txtGBankokodas"
        Me.txtGBankokodas.Size = New System.Drawing.Size(222, 20)
        Me.txtGBankokodas.TabIndex = 57
        '
        'txtGGavo
        '
        Me.txtGGavo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGGavo.Location = New System.Drawing.Point(91, 239)
        Me.txtGGavo.Name = "txtGGavo"
        Me.txtGGavo.Size = New System.Drawing.Size(222, 20)
        Me.txtGGavo.TabIndex = 59
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 143)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Banko kodas"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 93)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Adresas"
        '
        'txtGAdresas
        '
        Me.txtGAdresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGAdresas.Location = New System.Drawing.Point(91, 89)
        Me.txtGAdresas.Name = "txtGAdresas"
        Me.txtGAdresas.Size = New System.Drawing.Size(222, 20)
        Me.txtGAdresas.TabIndex = 56
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 243)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 13)
        Me.Label22.TabIndex = 64
        Me.Label22.Text = "Sąskaitą gavo"
        '
        'txtGElpastas
        '
        Me.txtGElpastas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGElpastas.Location = New System.Drawing.Point(91, 214)
        Me.txtGElpastas.Name = "txtGElpastas"
        Me.txtGElpastas.Size = New System.Drawing.Size(222, 20)
        Me.txtGElpastas.TabIndex = 49
        '
        'txtGBankosask
        '
        Me.txtGBankosask.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGBankosask.Location = New System.Drawing.Point(91, 164)
        Me.txtGBankosask.Name = "txtGBankosask"
        Me.txtGBankosask.Size = New System.Drawing.Size(222, 20)
        Me.txtGBankosask.TabIndex = 48
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 51
        Me.Label16.Text = "PVM kodas"
        '
        'txtGBankas
        '
        Me.txtGBankas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGBankas.Location = New System.Drawing.Point(91, 114)
        Me.txtGBankas.Name = "txtGBankas"
        Me.txtGBankas.Size = New System.Drawing.Size(222, 20)
        Me.txtGBankas.TabIndex = 47
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 118)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 52
        Me.Label14.Text = "Bankas"
        '
        'txtGPvm
        '
        Me.txtGPvm.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGPvm.Location = New System.Drawing.Point(91, 64)
        Me.txtGPvm.Name = "txtGPvm"
        Me.txtGPvm.Size = New System.Drawing.Size(222, 20)
        Me.txtGPvm.TabIndex = 46
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 13)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Banko sąskaita"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 218)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 54
        Me.Label10.Text = "El. paštas"
        '
        'txtGPavadinimas
        '
        Me.txtGPavadinimas.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGPavadinimas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtGPavadinimas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtGPavadinimas.Location = New System.Drawing.Point(91, 14)
        Me.txtGPavadinimas.Name = "txtGPavadinimas"
        Me.txtGPavadinimas.Size = New System.Drawing.Size(222, 20)
        Me.txtGPavadinimas.TabIndex = 45
        '
        'lblPavadinimas
        '
        Me.lblPavadinimas.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPavadinimas.AutoSize = True
        Me.lblPavadinimas.Location = New System.Drawing.Point(6, 18)
        Me.lblPavadinimas.Name = "lblPavadinimas"
        Me.lblPavadinimas.Size = New System.Drawing.Size(67, 13)
        Me.lblPavadinimas.TabIndex = 50
        Me.lblPavadinimas.Text = "Pavadinimas"
        '
        'btnPasirinktiGaveja
        '
        Me.btnPasirinktiGaveja.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPasirinktiGaveja.Location = New System.Drawing.Point(575, 517)
        Me.btnPasirinktiGaveja.Name = "btnPasirinktiGaveja"
        Me.btnPasirinktiGaveja.Size = New System.Drawing.Size(96, 23)
        Me.btnPasirinktiGaveja.TabIndex = 44
        Me.btnPasirinktiGaveja.Text = "&Pasirinkti gavėją"
        Me.btnPasirinktiGaveja.UseVisualStyleBackColor = True
        '
        'btnIsvalyti
        '
        Me.btnIsvalyti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIsvalyti.Location = New System.Drawing.Point(677, 517)
        Me.btnIsvalyti.Name = "btnIsvalyti"
        Me.btnIsvalyti.Size = New System.Drawing.Size(75, 23)
        Me.btnIsvalyti.TabIndex = 41
        Me.btnIsvalyti.Text = "Iš&valyti"
        Me.btnIsvalyti.UseVisualStyleBackColor = True
        '
        'btnIrasytiGaveja
        '
        Me.btnIrasytiGaveja.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIrasytiGaveja.Location = New System.Drawing.Point(758, 517)
        Me.btnIrasytiGaveja.Name = "btnIrasytiGaveja"
        Me.btnIrasytiGaveja.Size = New System.Drawing.Size(98, 23)
        Me.btnIrasytiGaveja.TabIndex = 40
        Me.btnIrasytiGaveja.Text = "Įr&ašyti"
        Me.btnIrasytiGaveja.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'perziurosKontestinisMeniu
        '
        Me.perziurosKontestinisMeniu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeržiūrėtiToolStripMenuItem, Me.GeneruotiPDFToolStripMenuItem})
        Me.perziurosKontestinisMeniu.Name = "perziurosKontestinisMeniu"
        Me.perziurosKontestinisMeniu.Size = New System.Drawing.Size(151, 48)
        '
        'PeržiūrėtiToolStripMenuItem
        '
        Me.PeržiūrėtiToolStripMenuItem.Name = "PeržiūrėtiToolStripMenuItem"
        Me.PeržiūrėtiToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.PeržiūrėtiToolStripMenuItem.Text = "Peržiūrėti"
        '
        'GeneruotiPDFToolStripMenuItem
        '
        Me.GeneruotiPDFToolStripMenuItem.Name = "GeneruotiPDFToolStripMenuItem"
        Me.GeneruotiPDFToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.GeneruotiPDFToolStripMenuItem.Text = "Generuoti PDF"
        '
        'kurtiKontekstinisMeniu
        '
        Me.kurtiKontekstinisMeniu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NaujaToolStripMenuItem, Me.PagalPažymėtąToolStripMenuItem})
        Me.kurtiKontekstinisMeniu.Name = "kurtiKontekstinisMeniu"
        Me.kurtiKontekstinisMeniu.Size = New System.Drawing.Size(158, 48)
        '
        'NaujaToolStripMenuItem
        '
        Me.NaujaToolStripMenuItem.Name = "NaujaToolStripMenuItem"
        Me.NaujaToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.NaujaToolStripMenuItem.Text = "Nauja"
        '
        'PagalPažymėtąToolStripMenuItem
        '
        Me.PagalPažymėtąToolStripMenuItem.Name = "PagalPažymėtąToolStripMenuItem"
        Me.PagalPažymėtąToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.PagalPažymėtąToolStripMenuItem.Text = "Pagal pažymėtą"
        '
        'Fakturos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(913, 589)
        Me.Controls.Add(Me.tabcontrolFakturos)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Fakturos"
        Me.Text = "Faktūros"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabcontrolFakturos.ResumeLayout(False)
        Me.tabSarasas.ResumeLayout(False)
        Me.tabNaujas.ResumeLayout(False)
        Me.tabNaujas.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.perziurosKontestinisMeniu.ResumeLayout(False)
        Me.kurtiKontekstinisMeniu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSarasas As TabPage
    Friend WithEvents tabNaujas As TabPage
    Friend WithEvents btnNauja As Button
    Friend WithEvents btnIstrinti As Button
    Friend WithEvents btnRedaguoti As Button
    Friend WithEvents btnPerziureti As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents dateFakturos As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dateApmokejimo As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents checkProcentineNuolaida As CheckBox
    Friend WithEvents lblNuolaidosDydis As Label
    Friend WithEvents txtNuolaidosDydis As TextBox
    Friend WithEvents txtPVMProcentas As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnIsvalyti As Button
    Friend WithEvents btnIrasytiGaveja As Button
    Friend WithEvents txtFakturosNumeris As TextBox
    Friend WithEvents txtFakturosSerija As TextBox
    Friend WithEvents btnPasirinktiGaveja As Button
    Friend WithEvents txtGElpastas As TextBox
    Friend WithEvents txtGBankosask As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtGBankas As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtGPvm As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtGPavadinimas As TextBox
    Friend WithEvents lblPavadinimas As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblImonesKodas As Label
    Friend WithEvents txtGTelefonas As TextBox
    Friend WithEvents txtGKodas As TextBox
    Friend WithEvents txtGBankokodas As TextBox
    Friend WithEvents txtGGavo As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtGAdresas As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents checkGavejasFizinis As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtValiuta As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtGPareigos As TextBox
    Friend WithEvents cmbNuolaida As ComboBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents txtPastabos As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents checkKreditine As CheckBox
    Friend WithEvents txtVisoSuma As TextBox
    Friend WithEvents lblViso As Label
    Friend WithEvents txtPVMSuma As TextBox
    Friend WithEvents lblPVM As Label
    Friend WithEvents txtSuma As TextBox
    Friend WithEvents lblSuma As Label
    Friend WithEvents checkApmoketa As CheckBox
    Friend WithEvents checkArPvmSf As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents colPavadinimas As DataGridViewTextBoxColumn
    Friend WithEvents colMatVnt As DataGridViewTextBoxColumn
    Friend WithEvents colKaina As DataGridViewTextBoxColumn
    Friend WithEvents colKiekis As DataGridViewTextBoxColumn
    Friend WithEvents colSuma As DataGridViewTextBoxColumn
    Public WithEvents tabcontrolFakturos As TabControl
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents cmbTikslumas As ComboBox
    Friend WithEvents perziurosKontestinisMeniu As ContextMenuStrip
    Friend WithEvents PeržiūrėtiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeneruotiPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents kurtiKontekstinisMeniu As ContextMenuStrip
    Friend WithEvents NaujaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PagalPažymėtąToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents checkIsankstine As CheckBox
    Friend WithEvents checkAtvirkstinisPVM As CheckBox
    Friend WithEvents checkPvmSaskaita As CheckBox
End Class
