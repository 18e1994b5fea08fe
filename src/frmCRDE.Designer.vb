Partial Class FrmCRDE
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCRDE))
        Me.tpCnDn = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbInvoice = New IBISComboBox.IBISComboBox()
        Me.cmbCustomer = New IBISComboBox.IBISComboBox()
        Me.cmbRga = New IBISComboBox.IBISComboBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.flxCNDN = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpRgadate = New System.Windows.Forms.DateTimePicker()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.dtpRgaRefDate = New System.Windows.Forms.DateTimePicker()
        Me.cmdTaxDetails = New System.Windows.Forms.Button()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmbCustCode = New IBISComboBox.IBISComboBox()
        Me.tbCNDN = New System.Windows.Forms.TabControl()
        Me.tbDetails = New System.Windows.Forms.TabPage()
        Me.pGrid = New System.Windows.Forms.Panel()
        Me.txtNewPTD = New System.Windows.Forms.TextBox()
        Me.txtSpPrice = New System.Windows.Forms.TextBox()
        Me.txtAllocatedQty = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbGlAccount = New IBISComboBox.IBISComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gbHeader = New System.Windows.Forms.GroupBox()
        Me.cmbDiscReason = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbRefNo = New System.Windows.Forms.ComboBox()
        Me.CmbDoctors = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblS = New System.Windows.Forms.Label()
        Me.lblSDate = New System.Windows.Forms.Label()
        Me.txtRgaRefNo = New System.Windows.Forms.TextBox()
        Me.lblComman = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblInvocie = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.lblAmount = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbView = New System.Windows.Forms.TabPage()
        Me.cmdViewData = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpFrmdate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.flxFind = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.dgView = New System.Windows.Forms.DataGrid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pctRed = New System.Windows.Forms.PictureBox()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        CType(Me.flxCNDN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbCNDN.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.pGrid.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbHeader.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.flxFind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbInvoice
        '
        Me.cmbInvoice.BackColor = System.Drawing.Color.Bisque
        Me.cmbInvoice.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BorderFixedSingle
        Me.cmbInvoice.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbInvoice.ColumnNum = 2
        Me.cmbInvoice.ColumnWidth = "121;66"
        Me.cmbInvoice.DisplayMember = "Text"
        Me.cmbInvoice.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbInvoice.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbInvoice.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbInvoice.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Column
        Me.cmbInvoice.DropDownWidth = 121
        Me.cmbInvoice.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbInvoice.GridLineHorizontal = True
        Me.cmbInvoice.GridLineVertical = True
        Me.cmbInvoice.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbInvoice.Location = New System.Drawing.Point(641, 72)
        Me.cmbInvoice.ManagingFastMouseMoving = True
        Me.cmbInvoice.ManagingFastMouseMovingInterval = 30
        Me.cmbInvoice.Name = "cmbInvoice"
        Me.cmbInvoice.Size = New System.Drawing.Size(134, 21)
        Me.cmbInvoice.TabIndex = 7
        Me.tpCnDn.SetToolTip(Me.cmbInvoice, "Invoice")
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BorderFixedSingle
        Me.cmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustomer.ColumnNum = 4
        Me.cmbCustomer.ColumnWidth = "300;0;0;0"
        Me.cmbCustomer.DisplayMember = "Text"
        Me.cmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustomer.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Column
        Me.cmbCustomer.DropDownWidth = 320
        Me.cmbCustomer.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustomer.GridLineHorizontal = True
        Me.cmbCustomer.GridLineVertical = True
        Me.cmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustomer.Location = New System.Drawing.Point(250, 44)
        Me.cmbCustomer.ManagingFastMouseMoving = True
        Me.cmbCustomer.ManagingFastMouseMovingInterval = 30
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(221, 21)
        Me.cmbCustomer.TabIndex = 6
        Me.tpCnDn.SetToolTip(Me.cmbCustomer, "Customers ")
        '
        'cmbRga
        '
        Me.cmbRga.BackColor = System.Drawing.Color.Bisque
        Me.cmbRga.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BorderFixedSingle
        Me.cmbRga.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbRga.ColumnNum = 4
        Me.cmbRga.ColumnWidth = "300;100;0;0"
        Me.cmbRga.DisplayMember = "Text"
        Me.cmbRga.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbRga.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbRga.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbRga.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Column
        Me.cmbRga.DropDownWidth = 400
        Me.cmbRga.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbRga.GridLineHorizontal = True
        Me.cmbRga.GridLineVertical = True
        Me.cmbRga.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbRga.Location = New System.Drawing.Point(128, 72)
        Me.cmbRga.ManagingFastMouseMoving = True
        Me.cmbRga.ManagingFastMouseMovingInterval = 30
        Me.cmbRga.Name = "cmbRga"
        Me.cmbRga.Size = New System.Drawing.Size(117, 21)
        Me.cmbRga.TabIndex = 8
        Me.tpCnDn.SetToolTip(Me.cmbRga, "Reason")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(928, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.tpCnDn.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(880, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 2
        Me.tpCnDn.SetToolTip(Me.cmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(856, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 15
        Me.tpCnDn.SetToolTip(Me.CmdSave, "Save")
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(832, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        Me.tpCnDn.SetToolTip(Me.cmdAdd, "Add")
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.Bisque
        Me.txtRemark.Location = New System.Drawing.Point(120, 8)
        Me.txtRemark.MaxLength = 1000
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(680, 37)
        Me.txtRemark.TabIndex = 14
        Me.tpCnDn.SetToolTip(Me.txtRemark, "Remark")
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Checked = False
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRefDate.Location = New System.Drawing.Point(789, 18)
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.ShowCheckBox = True
        Me.dtpRefDate.Size = New System.Drawing.Size(139, 20)
        Me.dtpRefDate.TabIndex = 4
        Me.tpCnDn.SetToolTip(Me.dtpRefDate, "Reference Date")
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRefNo.Location = New System.Drawing.Point(641, 18)
        Me.txtRefNo.MaxLength = 100
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(134, 20)
        Me.txtRefNo.TabIndex = 3
        Me.tpCnDn.SetToolTip(Me.txtRefNo, "Reference Number")
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Checked = False
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(250, 18)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(145, 20)
        Me.dtpDocDate.TabIndex = 2
        Me.tpCnDn.SetToolTip(Me.dtpDocDate, "Document Date")
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(128, 18)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(117, 20)
        Me.txtDocNo.TabIndex = 1
        Me.tpCnDn.SetToolTip(Me.txtDocNo, "Document Number")
        '
        'flxCNDN
        '
        Me.flxCNDN.Location = New System.Drawing.Point(5, 8)
        Me.flxCNDN.Name = "flxCNDN"
        Me.flxCNDN.OcxState = CType(resources.GetObject("flxCNDN.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxCNDN.Size = New System.Drawing.Size(967, 312)
        Me.flxCNDN.TabIndex = 13
        Me.tpCnDn.SetToolTip(Me.flxCNDN, "Credit/Debit  Memo Details")
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Checked = False
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(402, 99)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = True
        Me.dtpFromDate.Size = New System.Drawing.Size(117, 20)
        Me.dtpFromDate.TabIndex = 12
        Me.tpCnDn.SetToolTip(Me.dtpFromDate, "From Date")
        '
        'dtpRgadate
        '
        Me.dtpRgadate.Checked = False
        Me.dtpRgadate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRgadate.Location = New System.Drawing.Point(250, 72)
        Me.dtpRgadate.Name = "dtpRgadate"
        Me.dtpRgadate.ShowCheckBox = True
        Me.dtpRgadate.Size = New System.Drawing.Size(145, 20)
        Me.dtpRgadate.TabIndex = 9
        Me.tpCnDn.SetToolTip(Me.dtpRgadate, "Rga Date")
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(789, 98)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(139, 23)
        Me.cmdView.TabIndex = 11
        Me.cmdView.Text = "View RGA Details"
        Me.tpCnDn.SetToolTip(Me.cmdView, "View Details")
        '
        'dtpRgaRefDate
        '
        Me.dtpRgaRefDate.Checked = False
        Me.dtpRgaRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRgaRefDate.Location = New System.Drawing.Point(250, 99)
        Me.dtpRgaRefDate.Name = "dtpRgaRefDate"
        Me.dtpRgaRefDate.ShowCheckBox = True
        Me.dtpRgaRefDate.Size = New System.Drawing.Size(145, 20)
        Me.dtpRgaRefDate.TabIndex = 14
        Me.tpCnDn.SetToolTip(Me.dtpRgaRefDate, "Rga Reference Date")
        '
        'cmdTaxDetails
        '
        Me.cmdTaxDetails.Location = New System.Drawing.Point(728, 16)
        Me.cmdTaxDetails.Name = "cmdTaxDetails"
        Me.cmdTaxDetails.Size = New System.Drawing.Size(96, 23)
        Me.cmdTaxDetails.TabIndex = 39
        Me.cmdTaxDetails.Text = "Tax Details"
        Me.tpCnDn.SetToolTip(Me.cmdTaxDetails, "Tax Details")
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(952, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 41
        Me.tpCnDn.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(904, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.tpCnDn.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'cmbCustCode
        '
        Me.cmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BorderFixedSingle
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 4
        Me.cmbCustCode.ColumnWidth = "117;0;0;0"
        Me.cmbCustCode.DisplayMember = "Text"
        Me.cmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Column
        Me.cmbCustCode.DropDownWidth = 117
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustCode.Location = New System.Drawing.Point(128, 44)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(117, 21)
        Me.cmbCustCode.TabIndex = 5
        Me.tpCnDn.SetToolTip(Me.cmbCustCode, "Customers ")
        '
        'tbCNDN
        '
        Me.tbCNDN.Controls.Add(Me.tbDetails)
        Me.tbCNDN.Controls.Add(Me.tbView)
        Me.tbCNDN.Location = New System.Drawing.Point(8, 8)
        Me.tbCNDN.Name = "tbCNDN"
        Me.tbCNDN.SelectedIndex = 0
        Me.tbCNDN.Size = New System.Drawing.Size(1000, 591)
        Me.tbCNDN.TabIndex = 10
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.pGrid)
        Me.tbDetails.Controls.Add(Me.Panel1)
        Me.tbDetails.Controls.Add(Me.gbHeader)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Size = New System.Drawing.Size(992, 565)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'pGrid
        '
        Me.pGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pGrid.Controls.Add(Me.txtNewPTD)
        Me.pGrid.Controls.Add(Me.txtSpPrice)
        Me.pGrid.Controls.Add(Me.txtAllocatedQty)
        Me.pGrid.Controls.Add(Me.flxCNDN)
        Me.pGrid.Location = New System.Drawing.Point(8, 169)
        Me.pGrid.Name = "pGrid"
        Me.pGrid.Size = New System.Drawing.Size(980, 330)
        Me.pGrid.TabIndex = 21
        '
        'txtNewPTD
        '
        Me.txtNewPTD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNewPTD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewPTD.Location = New System.Drawing.Point(443, 154)
        Me.txtNewPTD.MaxLength = 8
        Me.txtNewPTD.Name = "txtNewPTD"
        Me.txtNewPTD.Size = New System.Drawing.Size(93, 20)
        Me.txtNewPTD.TabIndex = 15
        Me.txtNewPTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNewPTD.Visible = False
        '
        'txtSpPrice
        '
        Me.txtSpPrice.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSpPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpPrice.Location = New System.Drawing.Point(239, 111)
        Me.txtSpPrice.MaxLength = 8
        Me.txtSpPrice.Name = "txtSpPrice"
        Me.txtSpPrice.Size = New System.Drawing.Size(93, 20)
        Me.txtSpPrice.TabIndex = 16
        Me.txtSpPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSpPrice.Visible = False
        '
        'txtAllocatedQty
        '
        Me.txtAllocatedQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAllocatedQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAllocatedQty.Location = New System.Drawing.Point(118, 116)
        Me.txtAllocatedQty.MaxLength = 10
        Me.txtAllocatedQty.Name = "txtAllocatedQty"
        Me.txtAllocatedQty.Size = New System.Drawing.Size(88, 20)
        Me.txtAllocatedQty.TabIndex = 14
        Me.txtAllocatedQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAllocatedQty.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbGlAccount)
        Me.Panel1.Controls.Add(Me.txtRemark)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(8, 502)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 56)
        Me.Panel1.TabIndex = 20
        '
        'cmbGlAccount
        '
        Me.cmbGlAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BorderFixedSimpleBlack
        Me.cmbGlAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbGlAccount.ColumnNum = 2
        Me.cmbGlAccount.ColumnWidth = "121;50"
        Me.cmbGlAccount.DisplayMember = "Text"
        Me.cmbGlAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbGlAccount.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cmbGlAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbGlAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbGlAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Column
        Me.cmbGlAccount.DropDownWidth = 121
        Me.cmbGlAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbGlAccount.GridLineHorizontal = False
        Me.cmbGlAccount.GridLineVertical = False
        Me.cmbGlAccount.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cmbGlAccount.HighlightBorderOnMouseEvents = True
        Me.cmbGlAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbGlAccount.Location = New System.Drawing.Point(808, 24)
        Me.cmbGlAccount.ManagingFastMouseMoving = True
        Me.cmbGlAccount.ManagingFastMouseMovingInterval = 30
        Me.cmbGlAccount.Name = "cmbGlAccount"
        Me.cmbGlAccount.NormalBorderColor = System.Drawing.Color.Black
        Me.cmbGlAccount.Size = New System.Drawing.Size(121, 21)
        Me.cmbGlAccount.TabIndex = 22
        Me.cmbGlAccount.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Remark:"
        '
        'gbHeader
        '
        Me.gbHeader.Controls.Add(Me.cmbDiscReason)
        Me.gbHeader.Controls.Add(Me.Label4)
        Me.gbHeader.Controls.Add(Me.cmbRefNo)
        Me.gbHeader.Controls.Add(Me.CmbDoctors)
        Me.gbHeader.Controls.Add(Me.Label3)
        Me.gbHeader.Controls.Add(Me.cmbCustCode)
        Me.gbHeader.Controls.Add(Me.dtpFromDate)
        Me.gbHeader.Controls.Add(Me.dtpRgadate)
        Me.gbHeader.Controls.Add(Me.lblS)
        Me.gbHeader.Controls.Add(Me.cmdView)
        Me.gbHeader.Controls.Add(Me.lblSDate)
        Me.gbHeader.Controls.Add(Me.dtpRgaRefDate)
        Me.gbHeader.Controls.Add(Me.txtRgaRefNo)
        Me.gbHeader.Controls.Add(Me.lblComman)
        Me.gbHeader.Controls.Add(Me.Label9)
        Me.gbHeader.Controls.Add(Me.Label8)
        Me.gbHeader.Controls.Add(Me.cmbInvoice)
        Me.gbHeader.Controls.Add(Me.dtpRefDate)
        Me.gbHeader.Controls.Add(Me.txtRefNo)
        Me.gbHeader.Controls.Add(Me.lblInvocie)
        Me.gbHeader.Controls.Add(Me.Label5)
        Me.gbHeader.Controls.Add(Me.dtpDocDate)
        Me.gbHeader.Controls.Add(Me.txtDocNo)
        Me.gbHeader.Controls.Add(Me.cmbCustomer)
        Me.gbHeader.Controls.Add(Me.cmbRga)
        Me.gbHeader.Controls.Add(Me.txtAmount)
        Me.gbHeader.Controls.Add(Me.lblAmount)
        Me.gbHeader.Controls.Add(Me.lblProduct)
        Me.gbHeader.Controls.Add(Me.Label2)
        Me.gbHeader.Controls.Add(Me.Label1)
        Me.gbHeader.Location = New System.Drawing.Point(8, 5)
        Me.gbHeader.Name = "gbHeader"
        Me.gbHeader.Size = New System.Drawing.Size(980, 155)
        Me.gbHeader.TabIndex = 16
        Me.gbHeader.TabStop = False
        '
        'cmbDiscReason
        '
        Me.cmbDiscReason.FormattingEnabled = True
        Me.cmbDiscReason.Location = New System.Drawing.Point(128, 127)
        Me.cmbDiscReason.Name = "cmbDiscReason"
        Me.cmbDiscReason.Size = New System.Drawing.Size(267, 21)
        Me.cmbDiscReason.TabIndex = 41
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Reason :"
        '
        'cmbRefNo
        '
        Me.cmbRefNo.FormattingEnabled = True
        Me.cmbRefNo.Location = New System.Drawing.Point(789, 44)
        Me.cmbRefNo.Name = "cmbRefNo"
        Me.cmbRefNo.Size = New System.Drawing.Size(139, 21)
        Me.cmbRefNo.TabIndex = 39
        Me.cmbRefNo.Visible = False
        '
        'CmbDoctors
        '
        Me.CmbDoctors.FormattingEnabled = True
        Me.CmbDoctors.Location = New System.Drawing.Point(641, 44)
        Me.CmbDoctors.Name = "CmbDoctors"
        Me.CmbDoctors.Size = New System.Drawing.Size(134, 21)
        Me.CmbDoctors.TabIndex = 38
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(524, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Doctor :"
        '
        'lblS
        '
        Me.lblS.Location = New System.Drawing.Point(885, 66)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(7, 23)
        Me.lblS.TabIndex = 0
        Me.lblS.Text = "/"
        Me.lblS.Visible = False
        '
        'lblSDate
        '
        Me.lblSDate.Location = New System.Drawing.Point(865, 102)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(7, 23)
        Me.lblSDate.TabIndex = 0
        Me.lblSDate.Text = "/"
        Me.lblSDate.Visible = False
        '
        'txtRgaRefNo
        '
        Me.txtRgaRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRgaRefNo.Location = New System.Drawing.Point(128, 99)
        Me.txtRgaRefNo.Name = "txtRgaRefNo"
        Me.txtRgaRefNo.Size = New System.Drawing.Size(117, 20)
        Me.txtRgaRefNo.TabIndex = 13
        '
        'lblComman
        '
        Me.lblComman.Location = New System.Drawing.Point(8, 101)
        Me.lblComman.Name = "lblComman"
        Me.lblComman.Size = New System.Drawing.Size(114, 16)
        Me.lblComman.TabIndex = 0
        Me.lblComman.Text = "Ref No./Date :"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(1283, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(9, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "/"
        Me.Label9.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(898, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(7, 23)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "/"
        Me.Label8.Visible = False
        '
        'lblInvocie
        '
        Me.lblInvocie.Location = New System.Drawing.Point(524, 75)
        Me.lblInvocie.Name = "lblInvocie"
        Me.lblInvocie.Size = New System.Drawing.Size(75, 15)
        Me.lblInvocie.TabIndex = 0
        Me.lblInvocie.Text = "Invoice :"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(524, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Ref No/Date :"
        '
        'txtAmount
        '
        Me.txtAmount.BackColor = System.Drawing.Color.Bisque
        Me.txtAmount.Location = New System.Drawing.Point(641, 99)
        Me.txtAmount.MaxLength = 8
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(134, 20)
        Me.txtAmount.TabIndex = 10
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(524, 100)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(113, 18)
        Me.lblAmount.TabIndex = 0
        Me.lblAmount.Text = "Amount :"
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(8, 74)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(114, 16)
        Me.lblProduct.TabIndex = 0
        Me.lblProduct.Text = "RGA No./Date:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Customer No/Name :"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No/Date :"
        '
        'tbView
        '
        Me.tbView.Controls.Add(Me.cmdViewData)
        Me.tbView.Controls.Add(Me.Label12)
        Me.tbView.Controls.Add(Me.Label11)
        Me.tbView.Controls.Add(Me.dtpToDate)
        Me.tbView.Controls.Add(Me.dtpFrmdate)
        Me.tbView.Controls.Add(Me.GroupBox3)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Size = New System.Drawing.Size(992, 565)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "View"
        Me.tbView.Visible = False
        '
        'cmdViewData
        '
        Me.cmdViewData.Location = New System.Drawing.Point(330, 10)
        Me.cmdViewData.Name = "cmdViewData"
        Me.cmdViewData.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewData.TabIndex = 17
        Me.cmdViewData.Text = "View"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(174, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "To Date :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "From Date :"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(229, 11)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = True
        Me.dtpToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDate.TabIndex = 14
        '
        'dtpFrmdate
        '
        Me.dtpFrmdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrmdate.Location = New System.Drawing.Point(73, 11)
        Me.dtpFrmdate.Name = "dtpFrmdate"
        Me.dtpFrmdate.ShowCheckBox = True
        Me.dtpFrmdate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFrmdate.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.flxFind)
        Me.GroupBox3.Controls.Add(Me.dgView)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(976, 503)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'flxFind
        '
        Me.flxFind.Location = New System.Drawing.Point(83, 81)
        Me.flxFind.Name = "flxFind"
        Me.flxFind.OcxState = CType(resources.GetObject("flxFind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxFind.Size = New System.Drawing.Size(240, 79)
        Me.flxFind.TabIndex = 1
        Me.flxFind.Visible = False
        '
        'dgView
        '
        Me.dgView.AlternatingBackColor = System.Drawing.Color.LightGray
        Me.dgView.BackColor = System.Drawing.Color.DarkGray
        Me.dgView.CaptionBackColor = System.Drawing.Color.White
        Me.dgView.CaptionFont = New System.Drawing.Font("Verdana", 10.0!)
        Me.dgView.CaptionForeColor = System.Drawing.Color.Navy
        Me.dgView.DataMember = ""
        Me.dgView.ForeColor = System.Drawing.Color.Black
        Me.dgView.GridLineColor = System.Drawing.Color.Black
        Me.dgView.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgView.HeaderBackColor = System.Drawing.Color.Silver
        Me.dgView.HeaderForeColor = System.Drawing.Color.Black
        Me.dgView.LinkColor = System.Drawing.Color.Navy
        Me.dgView.Location = New System.Drawing.Point(8, 14)
        Me.dgView.Name = "dgView"
        Me.dgView.ParentRowsBackColor = System.Drawing.Color.White
        Me.dgView.ParentRowsForeColor = System.Drawing.Color.Black
        Me.dgView.ReadOnly = True
        Me.dgView.SelectionBackColor = System.Drawing.Color.Navy
        Me.dgView.SelectionForeColor = System.Drawing.Color.White
        Me.dgView.Size = New System.Drawing.Size(952, 481)
        Me.dgView.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.cmdTaxDetails)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 599)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 56)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(984, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(16, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(712, 20)
        Me.txtInformation.TabIndex = 24
        '
        'FrmCRDE
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1012, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbCNDN)
        Me.KeyPreview = True
        Me.Name = "FrmCRDE"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.flxCNDN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbCNDN.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.pGrid.ResumeLayout(False)
        Me.pGrid.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbHeader.ResumeLayout(False)
        Me.gbHeader.PerformLayout()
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
