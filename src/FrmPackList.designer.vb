Partial Class FrmPackList
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPackList))
        Me.sstab = New System.Windows.Forms.TabControl
        Me.OrderPackList = New System.Windows.Forms.TabPage
        Me.CmdPacklistValue = New System.Windows.Forms.Button
        Me.lblChqAmt = New System.Windows.Forms.Label
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.flxOrd = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmbTransport = New IBISComboBox.IBISComboBox
        Me.CmdRefresh = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdAllocate = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.GrpOrderPackList = New System.Windows.Forms.GroupBox
        Me.cmbOrdCustCode = New IBISComboBox.IBISComboBox
        Me.CmbOrderNo = New IBISComboBox.IBISComboBox
        Me.CmbOrdCustName = New IBISComboBox.IBISComboBox
        Me.cmdViewOrder = New System.Windows.Forms.Button
        Me.LblOrderNo = New System.Windows.Forms.Label
        Me.LbLName = New System.Windows.Forms.Label
        Me.PackListInvoice = New System.Windows.Forms.TabPage
        Me.CmdPackPrint = New System.Windows.Forms.Button
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.cmbPklCustcode = New IBISComboBox.IBISComboBox
        Me.CmbPklNo = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPklCustName = New IBISComboBox.IBISComboBox
        Me.CmdViewPkl = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmdCancelPkL = New System.Windows.Forms.Button
        Me.CmdInvoice = New System.Windows.Forms.Button
        Me.LblValue = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.flxPendingOrders = New AxMSFlexGridLib.AxMSFlexGrid
        Me.ToolTipPackList = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkBilltoAgency = New System.Windows.Forms.CheckBox
        Me.sstab.SuspendLayout()
        Me.OrderPackList.SuspendLayout()
        CType(Me.flxOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOrderPackList.SuspendLayout()
        Me.PackListInvoice.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        CType(Me.flxPendingOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sstab
        '
        Me.sstab.Controls.Add(Me.OrderPackList)
        Me.sstab.Controls.Add(Me.PackListInvoice)
        Me.sstab.ItemSize = New System.Drawing.Size(500, 18)
        Me.sstab.Location = New System.Drawing.Point(6, 7)
        Me.sstab.Name = "sstab"
        Me.sstab.SelectedIndex = 0
        Me.sstab.Size = New System.Drawing.Size(1012, 608)
        Me.sstab.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.sstab.TabIndex = 1
        '
        'OrderPackList
        '
        Me.OrderPackList.Controls.Add(Me.CmdPacklistValue)
        Me.OrderPackList.Controls.Add(Me.lblChqAmt)
        Me.OrderPackList.Controls.Add(Me.TxtValue)
        Me.OrderPackList.Controls.Add(Me.flxOrd)
        Me.OrderPackList.Controls.Add(Me.CmdPrint)
        Me.OrderPackList.Controls.Add(Me.CmbTransport)
        Me.OrderPackList.Controls.Add(Me.CmdRefresh)
        Me.OrderPackList.Controls.Add(Me.CmdCancel)
        Me.OrderPackList.Controls.Add(Me.CmdAllocate)
        Me.OrderPackList.Controls.Add(Me.Label9)
        Me.OrderPackList.Controls.Add(Me.GrpOrderPackList)
        Me.OrderPackList.Location = New System.Drawing.Point(4, 22)
        Me.OrderPackList.Name = "OrderPackList"
        Me.OrderPackList.Size = New System.Drawing.Size(1004, 582)
        Me.OrderPackList.TabIndex = 0
        Me.OrderPackList.Text = "Order - PackList"
        '
        'CmdPacklistValue
        '
        Me.CmdPacklistValue.Location = New System.Drawing.Point(345, 549)
        Me.CmdPacklistValue.Name = "CmdPacklistValue"
        Me.CmdPacklistValue.Size = New System.Drawing.Size(96, 24)
        Me.CmdPacklistValue.TabIndex = 17
        Me.CmdPacklistValue.Text = "&PacklistValue"
        Me.ToolTipPackList.SetToolTip(Me.CmdPacklistValue, "Refresh")
        Me.CmdPacklistValue.Visible = False
        '
        'lblChqAmt
        '
        Me.lblChqAmt.Location = New System.Drawing.Point(341, 550)
        Me.lblChqAmt.Name = "lblChqAmt"
        Me.lblChqAmt.Size = New System.Drawing.Size(64, 16)
        Me.lblChqAmt.TabIndex = 16
        Me.lblChqAmt.Visible = False
        '
        'TxtValue
        '
        Me.TxtValue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TxtValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValue.Location = New System.Drawing.Point(863, 86)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(55, 20)
        Me.TxtValue.TabIndex = 1
        Me.TxtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipPackList.SetToolTip(Me.TxtValue, "Allocate Qty")
        Me.TxtValue.Visible = False
        '
        'flxOrd
        '
        Me.flxOrd.Location = New System.Drawing.Point(6, 64)
        Me.flxOrd.Name = "flxOrd"
        Me.flxOrd.OcxState = CType(resources.GetObject("flxOrd.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxOrd.Size = New System.Drawing.Size(993, 472)
        Me.flxOrd.TabIndex = 15
        Me.ToolTipPackList.SetToolTip(Me.flxOrd, "Order Entry Details")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(952, 552)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 14
        Me.ToolTipPackList.SetToolTip(Me.CmdPrint, "Print")
        '
        'CmbTransport
        '
        Me.CmbTransport.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.CmbTransport.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbTransport.ColumnNum = 2
        Me.CmbTransport.ColumnWidth = "300;0"
        Me.CmbTransport.DisplayMember = "Text"
        Me.CmbTransport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTransport.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbTransport.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbTransport.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbTransport.DropDownWidth = 272
        Me.CmbTransport.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbTransport.GridLineHorizontal = True
        Me.CmbTransport.GridLineVertical = True
        Me.CmbTransport.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbTransport.Location = New System.Drawing.Point(536, 552)
        Me.CmbTransport.ManagingFastMouseMoving = True
        Me.CmbTransport.ManagingFastMouseMovingInterval = 30
        Me.CmbTransport.Name = "CmbTransport"
        Me.CmbTransport.Size = New System.Drawing.Size(272, 21)
        Me.CmbTransport.TabIndex = 4
        '
        'CmdRefresh
        '
        Me.CmdRefresh.Location = New System.Drawing.Point(813, 552)
        Me.CmdRefresh.Name = "CmdRefresh"
        Me.CmdRefresh.Size = New System.Drawing.Size(72, 24)
        Me.CmdRefresh.TabIndex = 5
        Me.CmdRefresh.Text = "&Refresh"
        Me.ToolTipPackList.SetToolTip(Me.CmdRefresh, "Refresh")
        Me.CmdRefresh.Visible = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(216, 549)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(96, 24)
        Me.CmdCancel.TabIndex = 7
        Me.CmdCancel.Text = "Cancel &Orders"
        Me.ToolTipPackList.SetToolTip(Me.CmdCancel, "Cancel Orders")
        Me.CmdCancel.Visible = False
        '
        'CmdAllocate
        '
        Me.CmdAllocate.Location = New System.Drawing.Point(888, 552)
        Me.CmdAllocate.Name = "CmdAllocate"
        Me.CmdAllocate.Size = New System.Drawing.Size(64, 24)
        Me.CmdAllocate.TabIndex = 6
        Me.CmdAllocate.Text = "A&llocate"
        Me.ToolTipPackList.SetToolTip(Me.CmdAllocate, "Allocate")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(472, 551)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Transporter"
        '
        'GrpOrderPackList
        '
        Me.GrpOrderPackList.Controls.Add(Me.cmbOrdCustCode)
        Me.GrpOrderPackList.Controls.Add(Me.CmbOrderNo)
        Me.GrpOrderPackList.Controls.Add(Me.CmbOrdCustName)
        Me.GrpOrderPackList.Controls.Add(Me.cmdViewOrder)
        Me.GrpOrderPackList.Controls.Add(Me.LblOrderNo)
        Me.GrpOrderPackList.Controls.Add(Me.LbLName)
        Me.GrpOrderPackList.Controls.Add(Me.chkBilltoAgency)
        Me.GrpOrderPackList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GrpOrderPackList.Location = New System.Drawing.Point(9, 5)
        Me.GrpOrderPackList.Name = "GrpOrderPackList"
        Me.GrpOrderPackList.Size = New System.Drawing.Size(991, 49)
        Me.GrpOrderPackList.TabIndex = 12
        Me.GrpOrderPackList.TabStop = False
        '
        'cmbOrdCustCode
        '
        Me.cmbOrdCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbOrdCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbOrdCustCode.ColumnNum = 4
        Me.cmbOrdCustCode.ColumnWidth = "100;0;0;0"
        Me.cmbOrdCustCode.DisplayMember = "Text"
        Me.cmbOrdCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOrdCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbOrdCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbOrdCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbOrdCustCode.DropDownWidth = 144
        Me.cmbOrdCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbOrdCustCode.GridLineHorizontal = True
        Me.cmbOrdCustCode.GridLineVertical = True
        Me.cmbOrdCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbOrdCustCode.Location = New System.Drawing.Point(142, 20)
        Me.cmbOrdCustCode.ManagingFastMouseMoving = True
        Me.cmbOrdCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbOrdCustCode.Name = "cmbOrdCustCode"
        Me.cmbOrdCustCode.Size = New System.Drawing.Size(144, 21)
        Me.cmbOrdCustCode.TabIndex = 0
        '
        'CmbOrderNo
        '
        Me.CmbOrderNo.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.CmbOrderNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbOrderNo.ColumnNum = 4
        Me.CmbOrderNo.ColumnWidth = "50;50;0;0"
        Me.CmbOrderNo.DisplayMember = "Text"
        Me.CmbOrderNo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOrderNo.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbOrderNo.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbOrderNo.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbOrderNo.DropDownWidth = 50
        Me.CmbOrderNo.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbOrderNo.GridLineHorizontal = True
        Me.CmbOrderNo.GridLineVertical = True
        Me.CmbOrderNo.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbOrderNo.Location = New System.Drawing.Point(706, 20)
        Me.CmbOrderNo.ManagingFastMouseMoving = True
        Me.CmbOrderNo.ManagingFastMouseMovingInterval = 30
        Me.CmbOrderNo.Name = "CmbOrderNo"
        Me.CmbOrderNo.Size = New System.Drawing.Size(192, 21)
        Me.CmbOrderNo.TabIndex = 2
        Me.ToolTipPackList.SetToolTip(Me.CmbOrderNo, "Order No / Date")
        '
        'CmbOrdCustName
        '
        Me.CmbOrdCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.CmbOrdCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbOrdCustName.ColumnNum = 4
        Me.CmbOrdCustName.ColumnWidth = "300;0;0;0"
        Me.CmbOrdCustName.DisplayMember = "Text"
        Me.CmbOrdCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOrdCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbOrdCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbOrdCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbOrdCustName.DropDownWidth = 300
        Me.CmbOrdCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbOrdCustName.GridLineHorizontal = True
        Me.CmbOrdCustName.GridLineVertical = True
        Me.CmbOrdCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbOrdCustName.Location = New System.Drawing.Point(292, 20)
        Me.CmbOrdCustName.ManagingFastMouseMoving = True
        Me.CmbOrdCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbOrdCustName.Name = "CmbOrdCustName"
        Me.CmbOrdCustName.Size = New System.Drawing.Size(308, 21)
        Me.CmbOrdCustName.TabIndex = 1
        '
        'cmdViewOrder
        '
        Me.cmdViewOrder.Location = New System.Drawing.Point(906, 19)
        Me.cmdViewOrder.Name = "cmdViewOrder"
        Me.cmdViewOrder.Size = New System.Drawing.Size(76, 24)
        Me.cmdViewOrder.TabIndex = 3
        Me.cmdViewOrder.Text = "&View Order"
        Me.ToolTipPackList.SetToolTip(Me.cmdViewOrder, "View Order")
        '
        'LblOrderNo
        '
        Me.LblOrderNo.Location = New System.Drawing.Point(610, 24)
        Me.LblOrderNo.Name = "LblOrderNo"
        Me.LblOrderNo.Size = New System.Drawing.Size(91, 16)
        Me.LblOrderNo.TabIndex = 6
        Me.LblOrderNo.Text = "Order No / Date"
        '
        'LbLName
        '
        Me.LbLName.Location = New System.Drawing.Point(8, 22)
        Me.LbLName.Name = "LbLName"
        Me.LbLName.Size = New System.Drawing.Size(132, 18)
        Me.LbLName.TabIndex = 5
        Me.LbLName.Text = "Location"
        '
        'PackListInvoice
        '
        Me.PackListInvoice.Controls.Add(Me.CmdPackPrint)
        Me.PackListInvoice.Controls.Add(Me.GrpMain)
        Me.PackListInvoice.Controls.Add(Me.CmdCancelPkL)
        Me.PackListInvoice.Controls.Add(Me.CmdInvoice)
        Me.PackListInvoice.Controls.Add(Me.LblValue)
        Me.PackListInvoice.Controls.Add(Me.Label10)
        Me.PackListInvoice.Controls.Add(Me.flxPendingOrders)
        Me.PackListInvoice.Location = New System.Drawing.Point(4, 22)
        Me.PackListInvoice.Name = "PackListInvoice"
        Me.PackListInvoice.Size = New System.Drawing.Size(1004, 582)
        Me.PackListInvoice.TabIndex = 2
        Me.PackListInvoice.Text = "Pack List - Invoice"
        '
        'CmdPackPrint
        '
        Me.CmdPackPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPackPrint.Image = CType(resources.GetObject("CmdPackPrint.Image"), System.Drawing.Image)
        Me.CmdPackPrint.Location = New System.Drawing.Point(966, 544)
        Me.CmdPackPrint.Name = "CmdPackPrint"
        Me.CmdPackPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPackPrint.TabIndex = 7
        Me.ToolTipPackList.SetToolTip(Me.CmdPackPrint, "Print")
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.cmbPklCustcode)
        Me.GrpMain.Controls.Add(Me.CmbPklNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.cmbPklCustName)
        Me.GrpMain.Controls.Add(Me.CmdViewPkl)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Location = New System.Drawing.Point(9, 5)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(991, 49)
        Me.GrpMain.TabIndex = 16
        Me.GrpMain.TabStop = False
        '
        'cmbPklCustcode
        '
        Me.cmbPklCustcode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbPklCustcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPklCustcode.ColumnNum = 4
        Me.cmbPklCustcode.ColumnWidth = "100;0;0;0"
        Me.cmbPklCustcode.DisplayMember = "Text"
        Me.cmbPklCustcode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPklCustcode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPklCustcode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPklCustcode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbPklCustcode.DropDownWidth = 144
        Me.cmbPklCustcode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPklCustcode.GridLineHorizontal = True
        Me.cmbPklCustcode.GridLineVertical = True
        Me.cmbPklCustcode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPklCustcode.Location = New System.Drawing.Point(135, 19)
        Me.cmbPklCustcode.ManagingFastMouseMoving = True
        Me.cmbPklCustcode.ManagingFastMouseMovingInterval = 30
        Me.cmbPklCustcode.Name = "cmbPklCustcode"
        Me.cmbPklCustcode.Size = New System.Drawing.Size(144, 21)
        Me.cmbPklCustcode.TabIndex = 1
        '
        'CmbPklNo
        '
        Me.CmbPklNo.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.CmbPklNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbPklNo.ColumnNum = 4
        Me.CmbPklNo.ColumnWidth = "144;100;0;0"
        Me.CmbPklNo.DisplayMember = "Text"
        Me.CmbPklNo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbPklNo.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbPklNo.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbPklNo.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbPklNo.DropDownWidth = 144
        Me.CmbPklNo.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbPklNo.GridLineHorizontal = False
        Me.CmbPklNo.GridLineVertical = False
        Me.CmbPklNo.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbPklNo.Location = New System.Drawing.Point(681, 20)
        Me.CmbPklNo.ManagingFastMouseMoving = True
        Me.CmbPklNo.ManagingFastMouseMovingInterval = 30
        Me.CmbPklNo.Name = "CmbPklNo"
        Me.CmbPklNo.Size = New System.Drawing.Size(219, 21)
        Me.CmbPklNo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Customer Code / Name"
        '
        'cmbPklCustName
        '
        Me.cmbPklCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbPklCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPklCustName.ColumnNum = 4
        Me.cmbPklCustName.ColumnWidth = "320;0;0;0"
        Me.cmbPklCustName.DisplayMember = "Text"
        Me.cmbPklCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPklCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPklCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPklCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbPklCustName.DropDownWidth = 320
        Me.cmbPklCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPklCustName.GridLineHorizontal = True
        Me.cmbPklCustName.GridLineVertical = True
        Me.cmbPklCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPklCustName.Location = New System.Drawing.Point(285, 19)
        Me.cmbPklCustName.ManagingFastMouseMoving = True
        Me.cmbPklCustName.ManagingFastMouseMovingInterval = 30
        Me.cmbPklCustName.Name = "cmbPklCustName"
        Me.cmbPklCustName.Size = New System.Drawing.Size(309, 21)
        Me.cmbPklCustName.TabIndex = 2
        '
        'CmdViewPkl
        '
        Me.CmdViewPkl.Location = New System.Drawing.Point(909, 18)
        Me.CmdViewPkl.Name = "CmdViewPkl"
        Me.CmdViewPkl.Size = New System.Drawing.Size(72, 24)
        Me.CmdViewPkl.TabIndex = 4
        Me.CmdViewPkl.Text = "View"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(604, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "PackList No"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(-192, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 16)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Customer Name / Code"
        '
        'CmdCancelPkL
        '
        Me.CmdCancelPkL.Location = New System.Drawing.Point(851, 544)
        Me.CmdCancelPkL.Name = "CmdCancelPkL"
        Me.CmdCancelPkL.Size = New System.Drawing.Size(112, 24)
        Me.CmdCancelPkL.TabIndex = 6
        Me.CmdCancelPkL.Text = "Reverse PackList"
        '
        'CmdInvoice
        '
        Me.CmdInvoice.Location = New System.Drawing.Point(776, 544)
        Me.CmdInvoice.Name = "CmdInvoice"
        Me.CmdInvoice.Size = New System.Drawing.Size(72, 24)
        Me.CmdInvoice.TabIndex = 5
        Me.CmdInvoice.Text = "Invoice"
        '
        'LblValue
        '
        Me.LblValue.AutoSize = True
        Me.LblValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblValue.Location = New System.Drawing.Point(106, 544)
        Me.LblValue.Name = "LblValue"
        Me.LblValue.Size = New System.Drawing.Size(2, 15)
        Me.LblValue.TabIndex = 2
        Me.LblValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 545)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "PackList Value :"
        '
        'flxPendingOrders
        '
        Me.flxPendingOrders.Location = New System.Drawing.Point(7, 59)
        Me.flxPendingOrders.Name = "flxPendingOrders"
        Me.flxPendingOrders.OcxState = CType(resources.GetObject("flxPendingOrders.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxPendingOrders.Size = New System.Drawing.Size(993, 477)
        Me.flxPendingOrders.TabIndex = 15
        '
        'chkBilltoAgency
        '
        Me.chkBilltoAgency.AutoSize = True
        Me.chkBilltoAgency.Location = New System.Drawing.Point(892, 21)
        Me.chkBilltoAgency.Name = "chkBilltoAgency"
        Me.chkBilltoAgency.Size = New System.Drawing.Size(90, 17)
        Me.chkBilltoAgency.TabIndex = 42
        Me.chkBilltoAgency.Text = "Bill to Agency"
        Me.chkBilltoAgency.UseVisualStyleBackColor = True
        Me.chkBilltoAgency.Visible = False
        '
        'FrmPackList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.sstab)
        Me.Name = "FrmPackList"
        Me.Text = "Pack List"
        Me.ToolTipPackList.SetToolTip(Me, "Pack List Details")
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sstab.ResumeLayout(False)
        Me.OrderPackList.ResumeLayout(False)
        Me.OrderPackList.PerformLayout()
        CType(Me.flxOrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOrderPackList.ResumeLayout(False)
        Me.PackListInvoice.ResumeLayout(False)
        Me.PackListInvoice.PerformLayout()
        Me.GrpMain.ResumeLayout(False)
        CType(Me.flxPendingOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
