Partial Class FrmCNDN
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCNDN))
        Me.tbCNDN = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.dgrdDCProductList = New System.Windows.Forms.DataGridView
        Me.cmbGlAccount = New IBISComboBox.IBISComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtHSNCode = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBaseAmount = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtIGST = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtSGST = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtCGST = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtGSTPer = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbCustCode = New IBISComboBox.IBISComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbInvoice = New IBISComboBox.IBISComboBox
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.lblInvocie = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.cmbCustomer = New IBISComboBox.IBISComboBox
        Me.cmbMiscReason = New IBISComboBox.IBISComboBox
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.tbView = New System.Windows.Forms.TabPage
        Me.cmdViewData = New System.Windows.Forms.Button
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label12 = New System.Windows.Forms.Label
        Me.dtpFrmdate = New System.Windows.Forms.DateTimePicker
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.flxFind = New AxMSFlexGridLib.AxMSFlexGrid
        Me.dgView = New System.Windows.Forms.DataGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbCNDN.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        CType(Me.dgrdDCProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.flxFind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbCNDN
        '
        Me.tbCNDN.Controls.Add(Me.tbDetails)
        Me.tbCNDN.Controls.Add(Me.tbView)
        Me.tbCNDN.Location = New System.Drawing.Point(8, 8)
        Me.tbCNDN.Name = "tbCNDN"
        Me.tbCNDN.SelectedIndex = 0
        Me.tbCNDN.Size = New System.Drawing.Size(928, 560)
        Me.tbCNDN.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.Controls.Add(Me.dgrdDCProductList)
        Me.tbDetails.Controls.Add(Me.cmbGlAccount)
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Size = New System.Drawing.Size(920, 534)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'dgrdDCProductList
        '
        Me.dgrdDCProductList.AllowUserToAddRows = False
        Me.dgrdDCProductList.AllowUserToDeleteRows = False
        Me.dgrdDCProductList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDCProductList.Location = New System.Drawing.Point(8, 198)
        Me.dgrdDCProductList.Name = "dgrdDCProductList"
        Me.dgrdDCProductList.Size = New System.Drawing.Size(531, 319)
        Me.dgrdDCProductList.TabIndex = 2
        '
        'cmbGlAccount
        '
        Me.cmbGlAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbGlAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbGlAccount.ColumnNum = 2
        Me.cmbGlAccount.ColumnWidth = "121;50"
        Me.cmbGlAccount.DisplayMember = "Text"
        Me.cmbGlAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGlAccount.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cmbGlAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbGlAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbGlAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbGlAccount.DropDownWidth = 121
        Me.cmbGlAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbGlAccount.GridLineHorizontal = False
        Me.cmbGlAccount.GridLineVertical = False
        Me.cmbGlAccount.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cmbGlAccount.HighlightBorderOnMouseEvents = True
        Me.cmbGlAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConRicaricaDinamica
        Me.cmbGlAccount.Location = New System.Drawing.Point(768, 232)
        Me.cmbGlAccount.ManagingFastMouseMoving = True
        Me.cmbGlAccount.ManagingFastMouseMovingInterval = 30
        Me.cmbGlAccount.Name = "cmbGlAccount"
        Me.cmbGlAccount.NormalBorderColor = System.Drawing.Color.Black
        Me.cmbGlAccount.Size = New System.Drawing.Size(121, 21)
        Me.cmbGlAccount.TabIndex = 1
        Me.cmbGlAccount.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtHSNCode)
        Me.GroupBox1.Controls.Add(Me.lblCode)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtBaseAmount)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtIGST)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtSGST)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtCGST)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtGSTPer)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CmbCustCode)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbInvoice)
        Me.GroupBox1.Controls.Add(Me.dtpRefDate)
        Me.GroupBox1.Controls.Add(Me.txtRefNo)
        Me.GroupBox1.Controls.Add(Me.lblInvocie)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtpDocDate)
        Me.GroupBox1.Controls.Add(Me.txtDocNo)
        Me.GroupBox1.Controls.Add(Me.cmbCustomer)
        Me.GroupBox1.Controls.Add(Me.cmbMiscReason)
        Me.GroupBox1.Controls.Add(Me.txtAmount)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtRemark)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(896, 185)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtHSNCode
        '
        Me.txtHSNCode.Location = New System.Drawing.Point(112, 132)
        Me.txtHSNCode.MaxLength = 100
        Me.txtHSNCode.Name = "txtHSNCode"
        Me.txtHSNCode.Size = New System.Drawing.Size(330, 20)
        Me.txtHSNCode.TabIndex = 28
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 133)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(75, 19)
        Me.lblCode.TabIndex = 27
        Me.lblCode.Text = "HSN Code :"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(450, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 23)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Remark:"
        '
        'txtBaseAmount
        '
        Me.txtBaseAmount.Location = New System.Drawing.Point(529, 78)
        Me.txtBaseAmount.MaxLength = 8
        Me.txtBaseAmount.Name = "txtBaseAmount"
        Me.txtBaseAmount.Size = New System.Drawing.Size(120, 20)
        Me.txtBaseAmount.TabIndex = 16
        Me.txtBaseAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(654, 103)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 23)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Total Amount :"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIGST
        '
        Me.txtIGST.Location = New System.Drawing.Point(529, 104)
        Me.txtIGST.MaxLength = 8
        Me.txtIGST.Name = "txtIGST"
        Me.txtIGST.ReadOnly = True
        Me.txtIGST.Size = New System.Drawing.Size(120, 20)
        Me.txtIGST.TabIndex = 24
        Me.txtIGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(448, 103)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 23)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "IGST Amount :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSGST
        '
        Me.txtSGST.Location = New System.Drawing.Point(325, 104)
        Me.txtSGST.MaxLength = 8
        Me.txtSGST.Name = "txtSGST"
        Me.txtSGST.ReadOnly = True
        Me.txtSGST.Size = New System.Drawing.Size(117, 20)
        Me.txtSGST.TabIndex = 22
        Me.txtSGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(246, 103)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 23)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "SGST Amount :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCGST
        '
        Me.txtCGST.Location = New System.Drawing.Point(112, 104)
        Me.txtCGST.MaxLength = 8
        Me.txtCGST.Name = "txtCGST"
        Me.txtCGST.ReadOnly = True
        Me.txtCGST.Size = New System.Drawing.Size(128, 20)
        Me.txtCGST.TabIndex = 20
        Me.txtCGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 23)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "CGST Amount :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(657, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 19)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Ref Date:"
        '
        'txtGSTPer
        '
        Me.txtGSTPer.Location = New System.Drawing.Point(738, 78)
        Me.txtGSTPer.MaxLength = 8
        Me.txtGSTPer.Name = "txtGSTPer"
        Me.txtGSTPer.Size = New System.Drawing.Size(140, 20)
        Me.txtGSTPer.TabIndex = 18
        Me.txtGSTPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(657, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 23)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "GST %:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCustCode
        '
        Me.CmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.CmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustCode.ColumnNum = 4
        Me.CmbCustCode.ColumnWidth = "136;0;0;0"
        Me.CmbCustCode.DisplayMember = "Text"
        Me.CmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustCode.DropDownHeight = 136
        Me.CmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustCode.DropDownWidth = 136
        Me.CmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustCode.GridLineHorizontal = True
        Me.CmbCustCode.GridLineVertical = True
        Me.CmbCustCode.IntegralHeight = False
        Me.CmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConRicaricaDinamica
        Me.CmbCustCode.Location = New System.Drawing.Point(112, 50)
        Me.CmbCustCode.ManagingFastMouseMoving = True
        Me.CmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.CmbCustCode.Name = "CmbCustCode"
        Me.CmbCustCode.Size = New System.Drawing.Size(169, 21)
        Me.CmbCustCode.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CmbCustCode, "Customers ")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(622, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(9, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "/"
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(574, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(9, 23)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "/"
        Me.Label8.Visible = False
        '
        'cmbInvoice
        '
        Me.cmbInvoice.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbInvoice.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbInvoice.ColumnNum = 3
        Me.cmbInvoice.ColumnWidth = "121;0;70"
        Me.cmbInvoice.DisplayMember = "Text"
        Me.cmbInvoice.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbInvoice.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbInvoice.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbInvoice.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbInvoice.DropDownWidth = 211
        Me.cmbInvoice.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbInvoice.GridLineHorizontal = True
        Me.cmbInvoice.GridLineVertical = True
        Me.cmbInvoice.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConRicaricaDinamica
        Me.cmbInvoice.Location = New System.Drawing.Point(738, 50)
        Me.cmbInvoice.ManagingFastMouseMoving = True
        Me.cmbInvoice.ManagingFastMouseMovingInterval = 30
        Me.cmbInvoice.Name = "cmbInvoice"
        Me.cmbInvoice.Size = New System.Drawing.Size(140, 21)
        Me.cmbInvoice.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmbInvoice, "Invoice")
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRefDate.Location = New System.Drawing.Point(738, 24)
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.ShowCheckBox = True
        Me.dtpRefDate.Size = New System.Drawing.Size(140, 20)
        Me.dtpRefDate.TabIndex = 6
        Me.dtpRefDate.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(529, 23)
        Me.txtRefNo.MaxLength = 100
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(120, 20)
        Me.txtRefNo.TabIndex = 4
        '
        'lblInvocie
        '
        Me.lblInvocie.Location = New System.Drawing.Point(657, 47)
        Me.lblInvocie.Name = "lblInvocie"
        Me.lblInvocie.Size = New System.Drawing.Size(75, 30)
        Me.lblInvocie.TabIndex = 11
        Me.lblInvocie.Text = "Invoice:"
        Me.lblInvocie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(448, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 19)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Ref No :"
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(287, 24)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(155, 20)
        Me.dtpDocDate.TabIndex = 2
        Me.dtpDocDate.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtDocNo.Location = New System.Drawing.Point(112, 24)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(169, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustomer.ColumnNum = 5
        Me.cmbCustomer.ColumnWidth = "314;0;0;0;0"
        Me.cmbCustomer.DisplayMember = "Text"
        Me.cmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustomer.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustomer.DropDownWidth = 334
        Me.cmbCustomer.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustomer.GridLineHorizontal = True
        Me.cmbCustomer.GridLineVertical = True
        Me.cmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConRicaricaDinamica
        Me.cmbCustomer.Location = New System.Drawing.Point(287, 50)
        Me.cmbCustomer.ManagingFastMouseMoving = True
        Me.cmbCustomer.ManagingFastMouseMovingInterval = 30
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(362, 21)
        Me.cmbCustomer.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmbCustomer, "Customers ")
        '
        'cmbMiscReason
        '
        Me.cmbMiscReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
        Me.cmbMiscReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbMiscReason.ColumnNum = 4
        Me.cmbMiscReason.ColumnWidth = "456;0;0;0"
        Me.cmbMiscReason.DisplayMember = "Text"
        Me.cmbMiscReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbMiscReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbMiscReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbMiscReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbMiscReason.DropDownWidth = 476
        Me.cmbMiscReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbMiscReason.GridLineHorizontal = True
        Me.cmbMiscReason.GridLineVertical = True
        Me.cmbMiscReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConRicaricaDinamica
        Me.cmbMiscReason.Location = New System.Drawing.Point(112, 76)
        Me.cmbMiscReason.ManagingFastMouseMoving = True
        Me.cmbMiscReason.ManagingFastMouseMovingInterval = 30
        Me.cmbMiscReason.Name = "cmbMiscReason"
        Me.cmbMiscReason.Size = New System.Drawing.Size(330, 21)
        Me.cmbMiscReason.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cmbMiscReason, "Reason")
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(738, 104)
        Me.txtAmount.MaxLength = 8
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.ReadOnly = True
        Me.txtAmount.Size = New System.Drawing.Size(140, 20)
        Me.txtAmount.TabIndex = 26
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(448, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 23)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Amount:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 23)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Reason:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Customer No:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No/Date:"
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(529, 133)
        Me.txtRemark.MaxLength = 1000
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(349, 40)
        Me.txtRemark.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.txtRemark, "Remark")
        '
        'tbView
        '
        Me.tbView.Controls.Add(Me.cmdViewData)
        Me.tbView.Controls.Add(Me.dtpToDate)
        Me.tbView.Controls.Add(Me.Label12)
        Me.tbView.Controls.Add(Me.dtpFrmdate)
        Me.tbView.Controls.Add(Me.Label11)
        Me.tbView.Controls.Add(Me.GroupBox3)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Size = New System.Drawing.Size(920, 534)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "List"
        '
        'cmdViewData
        '
        Me.cmdViewData.Location = New System.Drawing.Point(353, 7)
        Me.cmdViewData.Name = "cmdViewData"
        Me.cmdViewData.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewData.TabIndex = 18
        Me.cmdViewData.Text = "View"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(252, 7)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = True
        Me.dtpToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDate.TabIndex = 18
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(194, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "To Date :"
        '
        'dtpFrmdate
        '
        Me.dtpFrmdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrmdate.Location = New System.Drawing.Point(89, 7)
        Me.dtpFrmdate.Name = "dtpFrmdate"
        Me.dtpFrmdate.ShowCheckBox = True
        Me.dtpFrmdate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFrmdate.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "From Date :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.flxFind)
        Me.GroupBox3.Controls.Add(Me.dgView)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(894, 504)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'flxFind
        '
        Me.flxFind.Location = New System.Drawing.Point(10, 16)
        Me.flxFind.Name = "flxFind"
        Me.flxFind.OcxState = CType(resources.GetObject("flxFind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxFind.Size = New System.Drawing.Size(544, 69)
        Me.flxFind.TabIndex = 1
        Me.flxFind.Visible = False
        '
        'dgView
        '
        Me.dgView.DataMember = ""
        Me.dgView.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgView.Location = New System.Drawing.Point(8, 14)
        Me.dgView.Name = "dgView"
        Me.dgView.ReadOnly = True
        Me.dgView.Size = New System.Drawing.Size(876, 482)
        Me.dgView.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(928, 48)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(896, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 38
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(962, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(40, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(872, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CmdCancel, "Clear ")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(848, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(824, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdFind, "Finding records")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(800, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmdSave, "Save Records")
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(776, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Adding")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(760, 20)
        Me.txtInformation.TabIndex = 24
        '
        'FrmCNDN
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(944, 621)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbCNDN)
        Me.KeyPreview = True
        Me.Name = "FrmCNDN"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbCNDN.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        CType(Me.dgrdDCProductList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.tbView.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.flxFind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
