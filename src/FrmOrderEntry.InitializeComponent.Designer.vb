Partial Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderEntry))
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.cmbProdCode = New IBISComboBox.IBISComboBox
        Me.TxtSpPrice = New System.Windows.Forms.TextBox
        Me.TxtFreeQty = New System.Windows.Forms.TextBox
        Me.TxtQty = New System.Windows.Forms.TextBox
        Me.DtpDelDate = New System.Windows.Forms.DateTimePicker
        Me.CmbProduct = New IBISComboBox.IBISComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdSchemeStatus = New System.Windows.Forms.Button
        Me.cmdStockStatus = New System.Windows.Forms.Button
        Me.txtOrderValue = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.grdOrder = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.txtTradeDisc = New System.Windows.Forms.TextBox
        Me.LblTradeDiscPer = New System.Windows.Forms.Label
        Me.TxtCreditDays = New System.Windows.Forms.TextBox
        Me.LblCreditDays = New System.Windows.Forms.Label
        Me.LblBulkPurchaseDisc = New System.Windows.Forms.Label
        Me.LblSpDisc = New System.Windows.Forms.Label
        Me.txtBulkPurchDisc = New System.Windows.Forms.TextBox
        Me.txtSpDisc = New System.Windows.Forms.TextBox
        Me.chkBilltoAgency = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChkIsSaleSTN = New System.Windows.Forms.CheckBox
        Me.ChkIsServiceSTN = New System.Windows.Forms.CheckBox
        Me.cmbCustCode = New IBISComboBox.IBISComboBox
        Me.lblCashDisc = New System.Windows.Forms.Label
        Me.lblChqAmt = New System.Windows.Forms.Label
        Me.txtchqAmt = New System.Windows.Forms.TextBox
        Me.cmbFSO = New IBISComboBox.IBISComboBox
        Me.lblFSO = New System.Windows.Forms.Label
        Me.txtCashDisc = New System.Windows.Forms.TextBox
        Me.chkCashDisc = New System.Windows.Forms.CheckBox
        Me.cmbDoctor = New IBISComboBox.IBISComboBox
        Me.lblDoctor = New System.Windows.Forms.Label
        Me.chkInst = New System.Windows.Forms.CheckBox
        Me.cmbPfCustName = New IBISComboBox.IBISComboBox
        Me.lblPCustName = New System.Windows.Forms.Label
        Me.lblChqNo = New System.Windows.Forms.Label
        Me.TxtChqNo = New System.Windows.Forms.TextBox
        Me.CmbTaxForm = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbProdCategory = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbStatus = New System.Windows.Forms.ComboBox
        Me.CmdGetProducts = New System.Windows.Forms.Button
        Me.chkSpecialPrice = New System.Windows.Forms.CheckBox
        Me.chkOctroi = New System.Windows.Forms.CheckBox
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.lblDestination = New System.Windows.Forms.Label
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.DtpOrderDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.txtOrderNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.flxFind = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblNoOfProducts = New System.Windows.Forms.Label
        Me.CmdDOSPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipOrderEntry = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbDoctorList = New IBISComboBox.IBISComboBox
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        CType(Me.flxFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstabMain.Location = New System.Drawing.Point(6, 7)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 577)
        Me.sstabMain.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.cmbDoctorList)
        Me.sstabDetails.Controls.Add(Me.cmbProdCode)
        Me.sstabDetails.Controls.Add(Me.TxtSpPrice)
        Me.sstabDetails.Controls.Add(Me.TxtFreeQty)
        Me.sstabDetails.Controls.Add(Me.TxtQty)
        Me.sstabDetails.Controls.Add(Me.DtpDelDate)
        Me.sstabDetails.Controls.Add(Me.CmbProduct)
        Me.sstabDetails.Controls.Add(Me.GroupBox1)
        Me.sstabDetails.Controls.Add(Me.grdOrder)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 551)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'cmbProdCode
        '
        DirectCast(Me.cmbProdCode, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbProdCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbProdCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProdCode.ColumnNum = 4
        Me.cmbProdCode.ColumnWidth = "300;0;0;0"
        DirectCast(Me.cmbProdCode, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbProdCode, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProdCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProdCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProdCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbProdCode, System.Windows.Forms.ComboBox).DropDownWidth = 320
        Me.cmbProdCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProdCode.GridLineHorizontal = True
        Me.cmbProdCode.GridLineVertical = True
        Me.cmbProdCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbProdCode.Location = New System.Drawing.Point(49, 258)
        Me.cmbProdCode.ManagingFastMouseMoving = True
        Me.cmbProdCode.ManagingFastMouseMovingInterval = 30
        Me.cmbProdCode.Name = "cmbProdCode"
        Me.cmbProdCode.Size = New System.Drawing.Size(124, 21)
        Me.cmbProdCode.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.cmbProdCode, "Product Code / Name")
        Me.cmbProdCode.Visible = False
        '
        'TxtSpPrice
        '
        Me.TxtSpPrice.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSpPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSpPrice.Location = New System.Drawing.Point(456, 231)
        Me.TxtSpPrice.MaxLength = 10
        Me.TxtSpPrice.Multiline = True
        Me.TxtSpPrice.Name = "TxtSpPrice"
        Me.TxtSpPrice.Size = New System.Drawing.Size(78, 20)
        Me.TxtSpPrice.TabIndex = 6
        Me.TxtSpPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.TxtSpPrice, "Special Price")
        Me.TxtSpPrice.Visible = False
        '
        'TxtFreeQty
        '
        Me.TxtFreeQty.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFreeQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFreeQty.Location = New System.Drawing.Point(155, 231)
        Me.TxtFreeQty.MaxLength = 7
        Me.TxtFreeQty.Name = "TxtFreeQty"
        Me.TxtFreeQty.Size = New System.Drawing.Size(80, 20)
        Me.TxtFreeQty.TabIndex = 3
        Me.TxtFreeQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.TxtFreeQty, "Free Qty")
        Me.TxtFreeQty.Visible = False
        '
        'TxtQty
        '
        Me.TxtQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtQty.Location = New System.Drawing.Point(262, 231)
        Me.TxtQty.MaxLength = 7
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.Size = New System.Drawing.Size(80, 20)
        Me.TxtQty.TabIndex = 4
        Me.TxtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.TxtQty, "Qty")
        Me.TxtQty.Visible = False
        '
        'DtpDelDate
        '
        Me.DtpDelDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpDelDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpDelDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDelDate.Location = New System.Drawing.Point(348, 231)
        Me.DtpDelDate.Name = "DtpDelDate"
        Me.DtpDelDate.Size = New System.Drawing.Size(84, 20)
        Me.DtpDelDate.TabIndex = 5
        Me.ToolTipOrderEntry.SetToolTip(Me.DtpDelDate, "Execution Date")
        Me.DtpDelDate.Visible = False
        '
        'CmbProduct
        '
        DirectCast(Me.CmbProduct, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.CmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.CmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProduct.ColumnNum = 4
        Me.CmbProduct.ColumnWidth = "300;25;0;0"
        DirectCast(Me.CmbProduct, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.CmbProduct, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.CmbProduct, System.Windows.Forms.ComboBox).DropDownWidth = 290
        Me.CmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProduct.GridLineHorizontal = True
        Me.CmbProduct.GridLineVertical = True
        Me.CmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.CmbProduct.Location = New System.Drawing.Point(25, 231)
        Me.CmbProduct.ManagingFastMouseMoving = True
        Me.CmbProduct.ManagingFastMouseMovingInterval = 30
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Size = New System.Drawing.Size(124, 21)
        Me.CmbProduct.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.CmbProduct, "Product Code / Name")
        Me.CmbProduct.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSchemeStatus)
        Me.GroupBox1.Controls.Add(Me.cmdStockStatus)
        Me.GroupBox1.Controls.Add(Me.txtOrderValue)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtRemarks)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 504)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(992, 40)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'cmdSchemeStatus
        '
        Me.cmdSchemeStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchemeStatus.Location = New System.Drawing.Point(815, 9)
        Me.cmdSchemeStatus.Name = "cmdSchemeStatus"
        Me.cmdSchemeStatus.Size = New System.Drawing.Size(74, 25)
        Me.cmdSchemeStatus.TabIndex = 24
        Me.cmdSchemeStatus.Text = "Schemes"
        Me.cmdSchemeStatus.UseVisualStyleBackColor = True
        '
        'cmdStockStatus
        '
        Me.cmdStockStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStockStatus.Location = New System.Drawing.Point(892, 10)
        Me.cmdStockStatus.Name = "cmdStockStatus"
        Me.cmdStockStatus.Size = New System.Drawing.Size(96, 25)
        Me.cmdStockStatus.TabIndex = 23
        Me.cmdStockStatus.Text = "Stock Status"
        Me.cmdStockStatus.UseVisualStyleBackColor = True
        '
        'txtOrderValue
        '
        Me.txtOrderValue.Location = New System.Drawing.Point(713, 12)
        Me.txtOrderValue.Name = "txtOrderValue"
        Me.txtOrderValue.Size = New System.Drawing.Size(96, 20)
        Me.txtOrderValue.TabIndex = 3
        Me.txtOrderValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.txtOrderValue, "Order Value")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(634, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 18)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Order Value"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(61, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(570, 20)
        Me.txtRemarks.TabIndex = 0
        Me.ToolTipOrderEntry.SetToolTip(Me.txtRemarks, "Remarks")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(3, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks"
        '
        'grdOrder
        '
        Me.grdOrder.Location = New System.Drawing.Point(8, 133)
        Me.grdOrder.Name = "grdOrder"
        Me.grdOrder.OcxState = CType(resources.GetObject("grdOrder.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdOrder.Size = New System.Drawing.Size(992, 373)
        Me.grdOrder.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.grdOrder, "Order Entry Details")
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.txtTradeDisc)
        Me.GrpMain.Controls.Add(Me.LblTradeDiscPer)
        Me.GrpMain.Controls.Add(Me.TxtCreditDays)
        Me.GrpMain.Controls.Add(Me.LblCreditDays)
        Me.GrpMain.Controls.Add(Me.LblBulkPurchaseDisc)
        Me.GrpMain.Controls.Add(Me.LblSpDisc)
        Me.GrpMain.Controls.Add(Me.txtBulkPurchDisc)
        Me.GrpMain.Controls.Add(Me.txtSpDisc)
        Me.GrpMain.Controls.Add(Me.chkBilltoAgency)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.ChkIsSaleSTN)
        Me.GrpMain.Controls.Add(Me.ChkIsServiceSTN)
        Me.GrpMain.Controls.Add(Me.cmbCustCode)
        Me.GrpMain.Controls.Add(Me.lblCashDisc)
        Me.GrpMain.Controls.Add(Me.lblChqAmt)
        Me.GrpMain.Controls.Add(Me.txtchqAmt)
        Me.GrpMain.Controls.Add(Me.cmbFSO)
        Me.GrpMain.Controls.Add(Me.lblFSO)
        Me.GrpMain.Controls.Add(Me.txtCashDisc)
        Me.GrpMain.Controls.Add(Me.chkCashDisc)
        Me.GrpMain.Controls.Add(Me.cmbDoctor)
        Me.GrpMain.Controls.Add(Me.lblDoctor)
        Me.GrpMain.Controls.Add(Me.chkInst)
        Me.GrpMain.Controls.Add(Me.cmbPfCustName)
        Me.GrpMain.Controls.Add(Me.lblPCustName)
        Me.GrpMain.Controls.Add(Me.lblChqNo)
        Me.GrpMain.Controls.Add(Me.TxtChqNo)
        Me.GrpMain.Controls.Add(Me.CmbTaxForm)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.CmbProdCategory)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.CmbStatus)
        Me.GrpMain.Controls.Add(Me.CmdGetProducts)
        Me.GrpMain.Controls.Add(Me.chkSpecialPrice)
        Me.GrpMain.Controls.Add(Me.chkOctroi)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.CmbCustName)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Controls.Add(Me.DtpRefDate)
        Me.GrpMain.Controls.Add(Me.DtpOrderDate)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.txtRefNo)
        Me.GrpMain.Controls.Add(Me.txtOrderNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(7, 5)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 122)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'txtTradeDisc
        '
        Me.txtTradeDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtTradeDisc.Location = New System.Drawing.Point(98, 95)
        Me.txtTradeDisc.MaxLength = 200
        Me.txtTradeDisc.Name = "txtTradeDisc"
        Me.txtTradeDisc.Size = New System.Drawing.Size(81, 20)
        Me.txtTradeDisc.TabIndex = 51
        Me.txtTradeDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblTradeDiscPer
        '
        Me.LblTradeDiscPer.AutoSize = True
        Me.LblTradeDiscPer.Location = New System.Drawing.Point(6, 99)
        Me.LblTradeDiscPer.Name = "LblTradeDiscPer"
        Me.LblTradeDiscPer.Size = New System.Drawing.Size(86, 13)
        Me.LblTradeDiscPer.TabIndex = 50
        Me.LblTradeDiscPer.Text = "Additional Disc 1"
        '
        'TxtCreditDays
        '
        Me.TxtCreditDays.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCreditDays.Location = New System.Drawing.Point(600, 96)
        Me.TxtCreditDays.MaxLength = 3
        Me.TxtCreditDays.Name = "TxtCreditDays"
        Me.TxtCreditDays.Size = New System.Drawing.Size(66, 20)
        Me.TxtCreditDays.TabIndex = 49
        Me.TxtCreditDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblCreditDays
        '
        Me.LblCreditDays.AutoSize = True
        Me.LblCreditDays.Location = New System.Drawing.Point(535, 99)
        Me.LblCreditDays.Name = "LblCreditDays"
        Me.LblCreditDays.Size = New System.Drawing.Size(61, 13)
        Me.LblCreditDays.TabIndex = 48
        Me.LblCreditDays.Text = "Credit Days"
        '
        'LblBulkPurchaseDisc
        '
        Me.LblBulkPurchaseDisc.AutoSize = True
        Me.LblBulkPurchaseDisc.Location = New System.Drawing.Point(353, 99)
        Me.LblBulkPurchaseDisc.Name = "LblBulkPurchaseDisc"
        Me.LblBulkPurchaseDisc.Size = New System.Drawing.Size(86, 13)
        Me.LblBulkPurchaseDisc.TabIndex = 45
        Me.LblBulkPurchaseDisc.Text = "Additional Disc 3"
        '
        'LblSpDisc
        '
        Me.LblSpDisc.AutoSize = True
        Me.LblSpDisc.Location = New System.Drawing.Point(190, 99)
        Me.LblSpDisc.Name = "LblSpDisc"
        Me.LblSpDisc.Size = New System.Drawing.Size(86, 13)
        Me.LblSpDisc.TabIndex = 44
        Me.LblSpDisc.Text = "Additional Disc 2"
        '
        'txtBulkPurchDisc
        '
        Me.txtBulkPurchDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtBulkPurchDisc.Location = New System.Drawing.Point(466, 96)
        Me.txtBulkPurchDisc.MaxLength = 200
        Me.txtBulkPurchDisc.Name = "txtBulkPurchDisc"
        Me.txtBulkPurchDisc.Size = New System.Drawing.Size(65, 20)
        Me.txtBulkPurchDisc.TabIndex = 43
        Me.txtBulkPurchDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSpDisc
        '
        Me.txtSpDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpDisc.Location = New System.Drawing.Point(280, 95)
        Me.txtSpDisc.MaxLength = 200
        Me.txtSpDisc.Name = "txtSpDisc"
        Me.txtSpDisc.Size = New System.Drawing.Size(68, 20)
        Me.txtSpDisc.TabIndex = 42
        Me.txtSpDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkBilltoAgency
        '
        Me.chkBilltoAgency.AutoSize = True
        Me.chkBilltoAgency.Location = New System.Drawing.Point(335, 70)
        Me.chkBilltoAgency.Name = "chkBilltoAgency"
        Me.chkBilltoAgency.Size = New System.Drawing.Size(94, 17)
        Me.chkBilltoAgency.TabIndex = 41
        Me.chkBilltoAgency.Text = "Bill To Agency"
        Me.chkBilltoAgency.UseVisualStyleBackColor = True
        Me.chkBilltoAgency.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(521, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "/"
        Me.Label5.Visible = False
        '
        'ChkIsSaleSTN
        '
        Me.ChkIsSaleSTN.AutoSize = True
        Me.ChkIsSaleSTN.Location = New System.Drawing.Point(538, 70)
        Me.ChkIsSaleSTN.Name = "ChkIsSaleSTN"
        Me.ChkIsSaleSTN.Size = New System.Drawing.Size(77, 17)
        Me.ChkIsSaleSTN.TabIndex = 39
        Me.ChkIsSaleSTN.Text = "Sales STN"
        Me.ChkIsSaleSTN.UseVisualStyleBackColor = True
        Me.ChkIsSaleSTN.Visible = False
        '
        'ChkIsServiceSTN
        '
        Me.ChkIsServiceSTN.AutoSize = True
        Me.ChkIsServiceSTN.Location = New System.Drawing.Point(435, 70)
        Me.ChkIsServiceSTN.Name = "ChkIsServiceSTN"
        Me.ChkIsServiceSTN.Size = New System.Drawing.Size(87, 17)
        Me.ChkIsServiceSTN.TabIndex = 38
        Me.ChkIsServiceSTN.Text = "Service STN"
        Me.ChkIsServiceSTN.UseVisualStyleBackColor = True
        Me.ChkIsServiceSTN.Visible = False
        '
        'cmbCustCode
        '
        DirectCast(Me.cmbCustCode, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 5
        Me.cmbCustCode.ColumnWidth = "150;0;0;0;0"
        DirectCast(Me.cmbCustCode, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbCustCode, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbCustCode, System.Windows.Forms.ComboBox).DropDownWidth = 150
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbCustCode.Location = New System.Drawing.Point(98, 39)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(112, 21)
        Me.cmbCustCode.TabIndex = 5
        '
        'lblCashDisc
        '
        Me.lblCashDisc.AutoSize = True
        Me.lblCashDisc.Location = New System.Drawing.Point(432, 71)
        Me.lblCashDisc.Name = "lblCashDisc"
        Me.lblCashDisc.Size = New System.Drawing.Size(33, 13)
        Me.lblCashDisc.TabIndex = 11
        Me.lblCashDisc.Text = "CD %"
        Me.lblCashDisc.Visible = False
        '
        'lblChqAmt
        '
        Me.lblChqAmt.AutoSize = True
        Me.lblChqAmt.Location = New System.Drawing.Point(859, 72)
        Me.lblChqAmt.Name = "lblChqAmt"
        Me.lblChqAmt.Size = New System.Drawing.Size(53, 13)
        Me.lblChqAmt.TabIndex = 37
        Me.lblChqAmt.Text = "Chq. Amt."
        Me.lblChqAmt.Visible = False
        '
        'txtchqAmt
        '
        Me.txtchqAmt.BackColor = System.Drawing.Color.White
        Me.txtchqAmt.Location = New System.Drawing.Point(915, 69)
        Me.txtchqAmt.MaxLength = 200
        Me.txtchqAmt.Name = "txtchqAmt"
        Me.txtchqAmt.Size = New System.Drawing.Size(72, 20)
        Me.txtchqAmt.TabIndex = 17
        Me.txtchqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.txtchqAmt, "Reference No")
        Me.txtchqAmt.Visible = False
        '
        'cmbFSO
        '
        DirectCast(Me.cmbFSO, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbFSO.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbFSO.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbFSO.ColumnNum = 4
        Me.cmbFSO.ColumnWidth = "88;100;0;0"
        DirectCast(Me.cmbFSO, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbFSO, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFSO.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbFSO.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbFSO.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbFSO, System.Windows.Forms.ComboBox).DropDownWidth = 88
        Me.cmbFSO.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbFSO.GridLineHorizontal = True
        Me.cmbFSO.GridLineVertical = True
        Me.cmbFSO.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbFSO.Location = New System.Drawing.Point(244, 68)
        Me.cmbFSO.ManagingFastMouseMoving = True
        Me.cmbFSO.ManagingFastMouseMovingInterval = 30
        Me.cmbFSO.Name = "cmbFSO"
        Me.cmbFSO.Size = New System.Drawing.Size(187, 21)
        Me.cmbFSO.TabIndex = 12
        '
        'lblFSO
        '
        Me.lblFSO.AutoSize = True
        Me.lblFSO.Location = New System.Drawing.Point(213, 72)
        Me.lblFSO.Name = "lblFSO"
        Me.lblFSO.Size = New System.Drawing.Size(28, 13)
        Me.lblFSO.TabIndex = 35
        Me.lblFSO.Text = "FSO"
        Me.ToolTipOrderEntry.SetToolTip(Me.lblFSO, "Field Sales Officer")
        '
        'txtCashDisc
        '
        Me.txtCashDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashDisc.Location = New System.Drawing.Point(469, 68)
        Me.txtCashDisc.MaxLength = 200
        Me.txtCashDisc.Name = "txtCashDisc"
        Me.txtCashDisc.Size = New System.Drawing.Size(46, 20)
        Me.txtCashDisc.TabIndex = 13
        Me.txtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCashDisc.Visible = False
        '
        'chkCashDisc
        '
        Me.chkCashDisc.Location = New System.Drawing.Point(433, 67)
        Me.chkCashDisc.Name = "chkCashDisc"
        Me.chkCashDisc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCashDisc.Size = New System.Drawing.Size(82, 21)
        Me.chkCashDisc.TabIndex = 14
        Me.chkCashDisc.Text = "Cash Disc "
        Me.ToolTipOrderEntry.SetToolTip(Me.chkCashDisc, "Special Price")
        Me.chkCashDisc.Visible = False
        '
        'cmbDoctor
        '
        DirectCast(Me.cmbDoctor, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbDoctor.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbDoctor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbDoctor.ColumnNum = 4
        Me.cmbDoctor.ColumnWidth = "200;50;0;0"
        DirectCast(Me.cmbDoctor, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbDoctor, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDoctor.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbDoctor.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbDoctor.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbDoctor, System.Windows.Forms.ComboBox).DropDownWidth = 324
        Me.cmbDoctor.Enabled = False
        Me.cmbDoctor.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbDoctor.GridLineHorizontal = True
        Me.cmbDoctor.GridLineVertical = True
        Me.cmbDoctor.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbDoctor.Location = New System.Drawing.Point(698, 69)
        Me.cmbDoctor.ManagingFastMouseMoving = True
        Me.cmbDoctor.ManagingFastMouseMovingInterval = 30
        Me.cmbDoctor.Name = "cmbDoctor"
        Me.cmbDoctor.Size = New System.Drawing.Size(287, 21)
        Me.cmbDoctor.TabIndex = 16
        Me.ToolTipOrderEntry.SetToolTip(Me.cmbDoctor, "Customer Name")
        '
        'lblDoctor
        '
        Me.lblDoctor.AutoSize = True
        Me.lblDoctor.Location = New System.Drawing.Point(621, 72)
        Me.lblDoctor.Name = "lblDoctor"
        Me.lblDoctor.Size = New System.Drawing.Size(45, 13)
        Me.lblDoctor.TabIndex = 32
        Me.lblDoctor.Text = "Doctor  "
        '
        'chkInst
        '
        Me.chkInst.AutoSize = True
        Me.chkInst.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkInst.Location = New System.Drawing.Point(516, 70)
        Me.chkInst.Name = "chkInst"
        Me.chkInst.Size = New System.Drawing.Size(102, 17)
        Me.chkInst.TabIndex = 15
        Me.chkInst.Text = "Inst Via Stockist"
        Me.chkInst.UseVisualStyleBackColor = True
        '
        'cmbPfCustName
        '
        DirectCast(Me.cmbPfCustName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.cmbPfCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbPfCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPfCustName.ColumnNum = 4
        Me.cmbPfCustName.ColumnWidth = "200;50;0;0"
        DirectCast(Me.cmbPfCustName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbPfCustName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPfCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPfCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPfCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbPfCustName, System.Windows.Forms.ComboBox).DropDownWidth = 324
        Me.cmbPfCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPfCustName.GridLineHorizontal = True
        Me.cmbPfCustName.GridLineVertical = True
        Me.cmbPfCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbPfCustName.Location = New System.Drawing.Point(698, 69)
        Me.cmbPfCustName.ManagingFastMouseMoving = True
        Me.cmbPfCustName.ManagingFastMouseMovingInterval = 30
        Me.cmbPfCustName.Name = "cmbPfCustName"
        Me.cmbPfCustName.Size = New System.Drawing.Size(287, 21)
        Me.cmbPfCustName.TabIndex = 14
        Me.ToolTipOrderEntry.SetToolTip(Me.cmbPfCustName, "Customer Name")
        '
        'lblPCustName
        '
        Me.lblPCustName.Location = New System.Drawing.Point(619, 71)
        Me.lblPCustName.Name = "lblPCustName"
        Me.lblPCustName.Size = New System.Drawing.Size(57, 15)
        Me.lblPCustName.TabIndex = 29
        Me.lblPCustName.Text = "Customer Name"
        '
        'lblChqNo
        '
        Me.lblChqNo.AutoSize = True
        Me.lblChqNo.Location = New System.Drawing.Point(861, 19)
        Me.lblChqNo.Name = "lblChqNo"
        Me.lblChqNo.Size = New System.Drawing.Size(46, 13)
        Me.lblChqNo.TabIndex = 28
        Me.lblChqNo.Text = "Chq. No"
        Me.lblChqNo.Visible = False
        '
        'TxtChqNo
        '
        Me.TxtChqNo.BackColor = System.Drawing.Color.White
        Me.TxtChqNo.Location = New System.Drawing.Point(915, 16)
        Me.TxtChqNo.MaxLength = 200
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(72, 20)
        Me.TxtChqNo.TabIndex = 5
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipOrderEntry.SetToolTip(Me.TxtChqNo, "Reference No")
        Me.TxtChqNo.Visible = False
        '
        'CmbTaxForm
        '
        DirectCast(Me.CmbTaxForm, System.Windows.Forms.ComboBox).BackColor = System.Drawing.SystemColors.Window
        Me.CmbTaxForm.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.CmbTaxForm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbTaxForm.ColumnNum = 4
        Me.CmbTaxForm.ColumnWidth = "88;100;0;0"
        DirectCast(Me.CmbTaxForm, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.CmbTaxForm, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTaxForm.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbTaxForm.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbTaxForm.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.CmbTaxForm, System.Windows.Forms.ComboBox).DropDownWidth = 88
        Me.CmbTaxForm.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbTaxForm.GridLineHorizontal = True
        Me.CmbTaxForm.GridLineVertical = True
        Me.CmbTaxForm.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.CmbTaxForm.Location = New System.Drawing.Point(98, 68)
        Me.CmbTaxForm.ManagingFastMouseMoving = True
        Me.CmbTaxForm.ManagingFastMouseMovingInterval = 30
        Me.CmbTaxForm.Name = "CmbTaxForm"
        Me.CmbTaxForm.Size = New System.Drawing.Size(112, 21)
        Me.CmbTaxForm.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Tax Form"
        '
        'CmbProdCategory
        '
        Me.CmbProdCategory.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.CmbProdCategory.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProdCategory.ColumnNum = 4
        Me.CmbProdCategory.ColumnWidth = "128;0;0;0"
        DirectCast(Me.CmbProdCategory, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.CmbProdCategory, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProdCategory.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProdCategory.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProdCategory.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.CmbProdCategory, System.Windows.Forms.ComboBox).DropDownWidth = 128
        Me.CmbProdCategory.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProdCategory.GridLineHorizontal = False
        Me.CmbProdCategory.GridLineVertical = False
        Me.CmbProdCategory.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.CmbProdCategory.Location = New System.Drawing.Point(698, 41)
        Me.CmbProdCategory.ManagingFastMouseMoving = True
        Me.CmbProdCategory.ManagingFastMouseMovingInterval = 30
        Me.CmbProdCategory.Name = "CmbProdCategory"
        Me.CmbProdCategory.Size = New System.Drawing.Size(160, 21)
        Me.CmbProdCategory.TabIndex = 9
        Me.ToolTipOrderEntry.SetToolTip(Me.CmbProdCategory, "Product Category")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(621, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Order Status"
        '
        'CmbStatus
        '
        Me.CmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStatus.Items.AddRange(New Object() {"Pending", "Partly Executed", "Executed", "Cancelled"})
        Me.CmbStatus.Location = New System.Drawing.Point(698, 15)
        Me.CmbStatus.Name = "CmbStatus"
        Me.CmbStatus.Size = New System.Drawing.Size(160, 21)
        Me.CmbStatus.TabIndex = 10
        Me.ToolTipOrderEntry.SetToolTip(Me.CmbStatus, "Status")
        '
        'CmdGetProducts
        '
        Me.CmdGetProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGetProducts.Location = New System.Drawing.Point(880, 41)
        Me.CmdGetProducts.Name = "CmdGetProducts"
        Me.CmdGetProducts.Size = New System.Drawing.Size(105, 20)
        Me.CmdGetProducts.TabIndex = 10
        Me.CmdGetProducts.Text = "&Get Products"
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdGetProducts, "Get Products")
        '
        'chkSpecialPrice
        '
        Me.chkSpecialPrice.Location = New System.Drawing.Point(520, 41)
        Me.chkSpecialPrice.Name = "chkSpecialPrice"
        Me.chkSpecialPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSpecialPrice.Size = New System.Drawing.Size(98, 21)
        Me.chkSpecialPrice.TabIndex = 8
        Me.chkSpecialPrice.Text = "Special Price"
        Me.ToolTipOrderEntry.SetToolTip(Me.chkSpecialPrice, "Special Price")
        '
        'chkOctroi
        '
        Me.chkOctroi.Location = New System.Drawing.Point(438, 41)
        Me.chkOctroi.Name = "chkOctroi"
        Me.chkOctroi.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOctroi.Size = New System.Drawing.Size(79, 20)
        Me.chkOctroi.TabIndex = 7
        Me.chkOctroi.Text = "Octroi  (%) "
        Me.chkOctroi.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipOrderEntry.SetToolTip(Me.chkOctroi, "Octroi")
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(621, 44)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(74, 13)
        Me.ibisProdCategory.TabIndex = 16
        Me.ibisProdCategory.Text = "Prod Category"
        '
        'CmbCustName
        '
        DirectCast(Me.CmbCustName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 5
        Me.CmbCustName.ColumnWidth = "250;100;0;0;0"
        DirectCast(Me.CmbCustName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.CmbCustName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.CmbCustName, System.Windows.Forms.ComboBox).DropDownWidth = 370
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.CmbCustName.Location = New System.Drawing.Point(213, 39)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(218, 21)
        Me.CmbCustName.TabIndex = 6
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(6, 44)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(89, 13)
        Me.lblDestination.TabIndex = 8
        Me.lblDestination.Text = "Cust Code/Name"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpRefDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(520, 13)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 3
        Me.ToolTipOrderEntry.SetToolTip(Me.DtpRefDate, "Reference Date")
        '
        'DtpOrderDate
        '
        Me.DtpOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOrderDate.Location = New System.Drawing.Point(213, 13)
        Me.DtpOrderDate.Name = "DtpOrderDate"
        Me.DtpOrderDate.ShowCheckBox = True
        Me.DtpOrderDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpOrderDate.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.DtpOrderDate, "Document Date")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(351, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Ref No / Date"
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.White
        Me.txtRefNo.Location = New System.Drawing.Point(435, 13)
        Me.txtRefNo.MaxLength = 200
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(82, 20)
        Me.txtRefNo.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.txtRefNo, "Reference No")
        '
        'txtOrderNo
        '
        Me.txtOrderNo.BackColor = System.Drawing.Color.Bisque
        Me.txtOrderNo.Location = New System.Drawing.Point(98, 13)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Size = New System.Drawing.Size(112, 20)
        Me.txtOrderNo.TabIndex = 0
        Me.ToolTipOrderEntry.SetToolTip(Me.txtOrderNo, "Document No")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Doc No / Date"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxFind)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1004, 551)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        '
        'flxFind
        '
        Me.flxFind.Location = New System.Drawing.Point(7, 5)
        Me.flxFind.Name = "flxFind"
        Me.flxFind.OcxState = CType(resources.GetObject("flxFind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxFind.Size = New System.Drawing.Size(995, 539)
        Me.flxFind.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.flxFind, "List Of Order Entries")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblNoOfProducts)
        Me.GroupBox2.Controls.Add(Me.CmdDOSPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 589)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'lblNoOfProducts
        '
        Me.lblNoOfProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoOfProducts.Location = New System.Drawing.Point(647, 18)
        Me.lblNoOfProducts.Name = "lblNoOfProducts"
        Me.lblNoOfProducts.Size = New System.Drawing.Size(155, 18)
        Me.lblNoOfProducts.TabIndex = 26
        Me.lblNoOfProducts.Text = "No. Of Products :"
        '
        'CmdDOSPrint
        '
        Me.CmdDOSPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDOSPrint.Image = CType(resources.GetObject("CmdDOSPrint.Image"), System.Drawing.Image)
        Me.CmdDOSPrint.Location = New System.Drawing.Point(983, 13)
        Me.CmdDOSPrint.Name = "CmdDOSPrint"
        Me.CmdDOSPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDOSPrint.TabIndex = 25
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdDOSPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(957, 13)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(933, 13)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(909, 13)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(885, 13)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(861, 13)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(835, 13)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(810, 13)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipOrderEntry.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(633, 20)
        Me.txtInformation.TabIndex = 0
        Me.txtInformation.Text = "Order Entry"
        Me.ToolTipOrderEntry.SetToolTip(Me.txtInformation, "Information Status")
        '
        'cmbDoctorList
        '
        DirectCast(Me.cmbDoctorList, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbDoctorList.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoNormale
        Me.cmbDoctorList.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbDoctorList.ColumnNum = 4
        Me.cmbDoctorList.ColumnWidth = "300;0;0;0"
        DirectCast(Me.cmbDoctorList, System.Windows.Forms.ListControl).DisplayMember = "Text"
        DirectCast(Me.cmbDoctorList, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDoctorList.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbDoctorList.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbDoctorList.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        DirectCast(Me.cmbDoctorList, System.Windows.Forms.ComboBox).DropDownWidth = 320
        Me.cmbDoctorList.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbDoctorList.GridLineHorizontal = True
        Me.cmbDoctorList.GridLineVertical = True
        Me.cmbDoctorList.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList_
        Me.cmbDoctorList.Location = New System.Drawing.Point(549, 230)
        Me.cmbDoctorList.ManagingFastMouseMoving = True
        Me.cmbDoctorList.ManagingFastMouseMovingInterval = 30
        Me.cmbDoctorList.Name = "cmbDoctorList"
        Me.cmbDoctorList.Size = New System.Drawing.Size(124, 21)
        Me.cmbDoctorList.TabIndex = 9
        Me.ToolTipOrderEntry.SetToolTip(Me.cmbDoctorList, "Product Code / Name")
        Me.cmbDoctorList.Visible = False
        '
        'FrmOrderEntry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1012, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.sstabMain)
        Me.KeyPreview = True
        Me.Name = "FrmOrderEntry"
        Me.Text = "-"
        Me.ToolTipOrderEntry.SetToolTip(Me, "Order Entry Details")
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.sstabDetails.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
