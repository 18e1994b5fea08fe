Partial Class frmBatchMaster
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchMaster))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.cmdLocations = New System.Windows.Forms.Button
        Me.lstState = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.lvwLocation = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.txtrate2 = New System.Windows.Forms.TextBox
        Me.txtrate1 = New System.Windows.Forms.TextBox
        Me.txtrate = New System.Windows.Forms.TextBox
        Me.txttrf = New System.Windows.Forms.TextBox
        Me.icmbmanuf_type = New IBISComboBox.IBISComboBox
        Me.txtnrp = New System.Windows.Forms.TextBox
        Me.txtued = New System.Windows.Forms.TextBox
        Me.medexp_date = New System.Windows.Forms.DateTimePicker
        Me.medmfg_date = New System.Windows.Forms.DateTimePicker
        Me.icmbmanuf_name = New IBISComboBox.IBISComboBox
        Me.txtmrp = New System.Windows.Forms.TextBox
        Me.txtbatch_id = New System.Windows.Forms.TextBox
        Me.txtprod_name = New System.Windows.Forms.TextBox
        Me.cmdView = New System.Windows.Forms.Button
        Me.icmbprod_name = New IBISComboBox.IBISComboBox
        Me.IbisLocation = New IBISComboBox.IBISComboBox
        Me.TxtRefNo = New System.Windows.Forms.TextBox
        Me.tabTransporter = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.icmbState = New System.Windows.Forms.ComboBox
        Me.cmbProdCode = New System.Windows.Forms.ComboBox
        Me.txtSearchBatch_No = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChkProdUCP = New System.Windows.Forms.CheckBox
        Me.Lbl1 = New System.Windows.Forms.Label
        Me.LblSearch = New System.Windows.Forms.Label
        Me.fraEntry = New System.Windows.Forms.GroupBox
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblRate8 = New System.Windows.Forms.Label
        Me.txtrate8 = New System.Windows.Forms.TextBox
        Me.lblRate5 = New System.Windows.Forms.Label
        Me.txtrate5 = New System.Windows.Forms.TextBox
        Me.chkTaxPaid = New System.Windows.Forms.CheckBox
        Me.lblRate7 = New System.Windows.Forms.Label
        Me.txtrate7 = New System.Windows.Forms.TextBox
        Me.lblRate6 = New System.Windows.Forms.Label
        Me.txtrate6 = New System.Windows.Forms.TextBox
        Me.lblRate4 = New System.Windows.Forms.Label
        Me.txtrate4 = New System.Windows.Forms.TextBox
        Me.lblRate3 = New System.Windows.Forms.Label
        Me.txtrate3 = New System.Windows.Forms.TextBox
        Me.lblRate2 = New System.Windows.Forms.Label
        Me.lblRate1 = New System.Windows.Forms.Label
        Me.lblRate = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblNRP = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblBatch = New System.Windows.Forms.Label
        Me.lblProduct = New System.Windows.Forms.Label
        Me.txtmfg_name = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fgrBatch = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.grpBatch = New System.Windows.Forms.GroupBox
        Me.CmdClear = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.dgvBatch = New System.Windows.Forms.DataGridView
        Me.tabTransporter.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.fraEntry.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.fgrBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.grpBatch.SuspendLayout()
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(960, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(936, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(28, 24)
        Me.CmdSave.TabIndex = 13
        Me.ToolTip.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(912, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.CmdAdd, "Add")
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(224, 208)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(160, 24)
        Me.cmdSelectAll.TabIndex = 44
        Me.cmdSelectAll.Text = "&All States"
        Me.ToolTip.SetToolTip(Me.cmdSelectAll, "Click here to select / deselect all the States")
        '
        'cmdLocations
        '
        Me.cmdLocations.Location = New System.Drawing.Point(21, 208)
        Me.cmdLocations.Name = "cmdLocations"
        Me.cmdLocations.Size = New System.Drawing.Size(168, 24)
        Me.cmdLocations.TabIndex = 43
        Me.cmdLocations.Text = "Select All &Locations"
        Me.ToolTip.SetToolTip(Me.cmdLocations, "Click here to select / deselect all the locations")
        '
        'lstState
        '
        Me.lstState.CheckBoxes = True
        Me.lstState.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader11})
        Me.lstState.FullRowSelect = True
        Me.lstState.GridLines = True
        Me.lstState.Location = New System.Drawing.Point(210, 16)
        Me.lstState.MultiSelect = False
        Me.lstState.Name = "lstState"
        Me.lstState.Size = New System.Drawing.Size(185, 184)
        Me.lstState.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstState.TabIndex = 42
        Me.ToolTip.SetToolTip(Me.lstState, "States")
        Me.lstState.UseCompatibleStateImageBehavior = False
        Me.lstState.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "State Name"
        Me.ColumnHeader9.Width = 200
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "STATE ID"
        Me.ColumnHeader11.Width = 0
        '
        'lvwLocation
        '
        Me.lvwLocation.CheckBoxes = True
        Me.lvwLocation.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvwLocation.FullRowSelect = True
        Me.lvwLocation.GridLines = True
        Me.lvwLocation.Location = New System.Drawing.Point(10, 16)
        Me.lvwLocation.MultiSelect = False
        Me.lvwLocation.Name = "lvwLocation"
        Me.lvwLocation.Size = New System.Drawing.Size(192, 184)
        Me.lvwLocation.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwLocation.TabIndex = 18
        Me.ToolTip.SetToolTip(Me.lvwLocation, "Distribution Location")
        Me.lvwLocation.UseCompatibleStateImageBehavior = False
        Me.lvwLocation.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Location Name"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Location Id"
        Me.ColumnHeader2.Width = 200
        '
        'txtrate2
        '
        Me.txtrate2.BackColor = System.Drawing.Color.Bisque
        Me.txtrate2.Location = New System.Drawing.Point(275, 143)
        Me.txtrate2.Name = "txtrate2"
        Me.txtrate2.Size = New System.Drawing.Size(113, 20)
        Me.txtrate2.TabIndex = 11
        Me.ToolTip.SetToolTip(Me.txtrate2, "IW Price")
        '
        'txtrate1
        '
        Me.txtrate1.BackColor = System.Drawing.Color.Bisque
        Me.txtrate1.Location = New System.Drawing.Point(65, 143)
        Me.txtrate1.Name = "txtrate1"
        Me.txtrate1.Size = New System.Drawing.Size(120, 20)
        Me.txtrate1.TabIndex = 10
        Me.ToolTip.SetToolTip(Me.txtrate1, "Instituitional Price")
        '
        'txtrate
        '
        Me.txtrate.BackColor = System.Drawing.Color.Bisque
        Me.txtrate.Location = New System.Drawing.Point(65, 119)
        Me.txtrate.Name = "txtrate"
        Me.txtrate.Size = New System.Drawing.Size(120, 20)
        Me.txtrate.TabIndex = 8
        Me.ToolTip.SetToolTip(Me.txtrate, "Trade Price")
        '
        'txttrf
        '
        Me.txttrf.BackColor = System.Drawing.Color.Bisque
        Me.txttrf.Location = New System.Drawing.Point(65, 95)
        Me.txttrf.Name = "txttrf"
        Me.txttrf.Size = New System.Drawing.Size(120, 20)
        Me.txttrf.TabIndex = 6
        Me.ToolTip.SetToolTip(Me.txttrf, " TransferRate")
        '
        'icmbmanuf_type
        '
        Me.icmbmanuf_type.BackColor = System.Drawing.SystemColors.Window
        Me.icmbmanuf_type.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.icmbmanuf_type.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbmanuf_type.ColumnNum = 4
        Me.icmbmanuf_type.ColumnWidth = "220;0;0;0"
        Me.icmbmanuf_type.DisplayMember = "Text"
        Me.icmbmanuf_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbmanuf_type.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbmanuf_type.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbmanuf_type.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.AutoComplete
        Me.icmbmanuf_type.DropDownWidth = 270
        Me.icmbmanuf_type.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbmanuf_type.GridLineHorizontal = True
        Me.icmbmanuf_type.GridLineVertical = True
        Me.icmbmanuf_type.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.icmbmanuf_type.Location = New System.Drawing.Point(275, 119)
        Me.icmbmanuf_type.ManagingFastMouseMoving = True
        Me.icmbmanuf_type.ManagingFastMouseMovingInterval = 30
        Me.icmbmanuf_type.Name = "icmbmanuf_type"
        Me.icmbmanuf_type.Size = New System.Drawing.Size(285, 21)
        Me.icmbmanuf_type.TabIndex = 9
        Me.icmbmanuf_type.Tag = "SndTransporter.LOC_ID"
        Me.ToolTip.SetToolTip(Me.icmbmanuf_type, "Manufacturer Type")
        '
        'txtnrp
        '
        Me.txtnrp.BackColor = System.Drawing.Color.Bisque
        Me.txtnrp.Location = New System.Drawing.Point(453, 71)
        Me.txtnrp.Name = "txtnrp"
        Me.txtnrp.Size = New System.Drawing.Size(107, 20)
        Me.txtnrp.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.txtnrp, " Net Realizable Price")
        '
        'txtued
        '
        Me.txtued.BackColor = System.Drawing.Color.Bisque
        Me.txtued.Location = New System.Drawing.Point(275, 71)
        Me.txtued.Name = "txtued"
        Me.txtued.Size = New System.Drawing.Size(109, 20)
        Me.txtued.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.txtued, " Unit Excise Duty")
        '
        'medexp_date
        '
        Me.medexp_date.CustomFormat = "MM/yyyy"
        Me.medexp_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.medexp_date.Location = New System.Drawing.Point(453, 47)
        Me.medexp_date.Name = "medexp_date"
        Me.medexp_date.ShowCheckBox = True
        Me.medexp_date.Size = New System.Drawing.Size(107, 20)
        Me.medexp_date.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.medexp_date, "Expiry Date")
        '
        'medmfg_date
        '
        Me.medmfg_date.CustomFormat = "MM/yyyy"
        Me.medmfg_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.medmfg_date.Location = New System.Drawing.Point(275, 47)
        Me.medmfg_date.Name = "medmfg_date"
        Me.medmfg_date.ShowCheckBox = True
        Me.medmfg_date.Size = New System.Drawing.Size(109, 20)
        Me.medmfg_date.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.medmfg_date, "Manufacturing Date")
        '
        'icmbmanuf_name
        '
        Me.icmbmanuf_name.BackColor = System.Drawing.SystemColors.Window
        Me.icmbmanuf_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.icmbmanuf_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbmanuf_name.ColumnNum = 4
        Me.icmbmanuf_name.ColumnWidth = "220;0;0;0"
        Me.icmbmanuf_name.DisplayMember = "Text"
        Me.icmbmanuf_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbmanuf_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbmanuf_name.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbmanuf_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.AutoComplete
        Me.icmbmanuf_name.DropDownWidth = 260
        Me.icmbmanuf_name.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbmanuf_name.GridLineHorizontal = True
        Me.icmbmanuf_name.GridLineVertical = True
        Me.icmbmanuf_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.icmbmanuf_name.Location = New System.Drawing.Point(275, 95)
        Me.icmbmanuf_name.ManagingFastMouseMoving = True
        Me.icmbmanuf_name.ManagingFastMouseMovingInterval = 30
        Me.icmbmanuf_name.Name = "icmbmanuf_name"
        Me.icmbmanuf_name.Size = New System.Drawing.Size(285, 21)
        Me.icmbmanuf_name.TabIndex = 7
        Me.icmbmanuf_name.Tag = "SndTransporter.LOC_ID"
        Me.ToolTip.SetToolTip(Me.icmbmanuf_name, "Manufacturer Name")
        '
        'txtmrp
        '
        Me.txtmrp.BackColor = System.Drawing.Color.Bisque
        Me.txtmrp.Location = New System.Drawing.Point(65, 71)
        Me.txtmrp.Name = "txtmrp"
        Me.txtmrp.Size = New System.Drawing.Size(120, 20)
        Me.txtmrp.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.txtmrp, " Maximum Retail Price")
        '
        'txtbatch_id
        '
        Me.txtbatch_id.BackColor = System.Drawing.Color.Bisque
        Me.txtbatch_id.Location = New System.Drawing.Point(65, 47)
        Me.txtbatch_id.MaxLength = 20
        Me.txtbatch_id.Name = "txtbatch_id"
        Me.txtbatch_id.Size = New System.Drawing.Size(120, 20)
        Me.txtbatch_id.TabIndex = 0
        Me.ToolTip.SetToolTip(Me.txtbatch_id, "Batch ID")
        '
        'txtprod_name
        '
        Me.txtprod_name.Location = New System.Drawing.Point(65, 21)
        Me.txtprod_name.Name = "txtprod_name"
        Me.txtprod_name.Size = New System.Drawing.Size(211, 20)
        Me.txtprod_name.TabIndex = 13
        Me.ToolTip.SetToolTip(Me.txtprod_name, "Product Name")
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(914, 14)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 23)
        Me.cmdView.TabIndex = 7
        Me.cmdView.Text = "&View"
        Me.ToolTip.SetToolTip(Me.cmdView, "View Batch Details")
        '
        'icmbprod_name
        '
        Me.icmbprod_name.BackColor = System.Drawing.SystemColors.Window
        Me.icmbprod_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.icmbprod_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbprod_name.ColumnNum = 5
        Me.icmbprod_name.ColumnWidth = "300;0;100;0;0"
        Me.icmbprod_name.DisplayMember = "Text"
        Me.icmbprod_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbprod_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbprod_name.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbprod_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.AutoComplete
        Me.icmbprod_name.DropDownWidth = 400
        Me.icmbprod_name.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbprod_name.GridLineHorizontal = True
        Me.icmbprod_name.GridLineVertical = True
        Me.icmbprod_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.icmbprod_name.Location = New System.Drawing.Point(239, 16)
        Me.icmbprod_name.ManagingFastMouseMoving = True
        Me.icmbprod_name.ManagingFastMouseMovingInterval = 30
        Me.icmbprod_name.Name = "icmbprod_name"
        Me.icmbprod_name.Size = New System.Drawing.Size(219, 21)
        Me.icmbprod_name.TabIndex = 2
        Me.icmbprod_name.Tag = ""
        Me.ToolTip.SetToolTip(Me.icmbprod_name, "Product Code/NAme")
        '
        'IbisLocation
        '
        Me.IbisLocation.BackColor = System.Drawing.SystemColors.Window
        Me.IbisLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.IbisLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.IbisLocation.ColumnNum = 4
        Me.IbisLocation.ColumnWidth = "330;1;0;0"
        Me.IbisLocation.DisplayMember = "Text"
        Me.IbisLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IbisLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IbisLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.IbisLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.AutoComplete
        Me.IbisLocation.DropDownWidth = 300
        Me.IbisLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.IbisLocation.GridLineHorizontal = True
        Me.IbisLocation.GridLineVertical = True
        Me.IbisLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.IbisLocation.Location = New System.Drawing.Point(556, 16)
        Me.IbisLocation.ManagingFastMouseMoving = True
        Me.IbisLocation.ManagingFastMouseMovingInterval = 30
        Me.IbisLocation.Name = "IbisLocation"
        Me.IbisLocation.Size = New System.Drawing.Size(348, 21)
        Me.IbisLocation.TabIndex = 3
        Me.IbisLocation.Tag = ""
        Me.ToolTip.SetToolTip(Me.IbisLocation, "Location")
        '
        'TxtRefNo
        '
        Me.TxtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.TxtRefNo.Location = New System.Drawing.Point(353, 21)
        Me.TxtRefNo.MaxLength = 50
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtRefNo.TabIndex = 62
        Me.ToolTip.SetToolTip(Me.TxtRefNo, "Ref No")
        '
        'tabTransporter
        '
        Me.tabTransporter.Controls.Add(Me.sstabDetails)
        Me.tabTransporter.Location = New System.Drawing.Point(6, 8)
        Me.tabTransporter.Name = "tabTransporter"
        Me.tabTransporter.SelectedIndex = 0
        Me.tabTransporter.Size = New System.Drawing.Size(1010, 584)
        Me.tabTransporter.TabIndex = 5
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1002, 558)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.icmbState)
        Me.GrpMain.Controls.Add(Me.cmbProdCode)
        Me.GrpMain.Controls.Add(Me.txtSearchBatch_No)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.ChkProdUCP)
        Me.GrpMain.Controls.Add(Me.Lbl1)
        Me.GrpMain.Controls.Add(Me.LblSearch)
        Me.GrpMain.Controls.Add(Me.fraEntry)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.cmdView)
        Me.GrpMain.Controls.Add(Me.fgrBatch)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.icmbprod_name)
        Me.GrpMain.Controls.Add(Me.IbisLocation)
        Me.GrpMain.Location = New System.Drawing.Point(5, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 552)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(679, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Search State :"
        '
        'icmbState
        '
        Me.icmbState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.icmbState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.icmbState.FormattingEnabled = True
        Me.icmbState.Location = New System.Drawing.Point(755, 41)
        Me.icmbState.Name = "icmbState"
        Me.icmbState.Size = New System.Drawing.Size(149, 21)
        Me.icmbState.TabIndex = 5
        '
        'cmbProdCode
        '
        Me.cmbProdCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProdCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProdCode.FormattingEnabled = True
        Me.cmbProdCode.Location = New System.Drawing.Point(125, 16)
        Me.cmbProdCode.Name = "cmbProdCode"
        Me.cmbProdCode.Size = New System.Drawing.Size(105, 21)
        Me.cmbProdCode.TabIndex = 34
        '
        'txtSearchBatch_No
        '
        Me.txtSearchBatch_No.Location = New System.Drawing.Point(556, 40)
        Me.txtSearchBatch_No.Name = "txtSearchBatch_No"
        Me.txtSearchBatch_No.Size = New System.Drawing.Size(119, 20)
        Me.txtSearchBatch_No.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(462, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Search Batch ID :"
        '
        'ChkProdUCP
        '
        Me.ChkProdUCP.Checked = True
        Me.ChkProdUCP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkProdUCP.Location = New System.Drawing.Point(917, 43)
        Me.ChkProdUCP.Name = "ChkProdUCP"
        Me.ChkProdUCP.Size = New System.Drawing.Size(48, 16)
        Me.ChkProdUCP.TabIndex = 6
        Me.ChkProdUCP.Text = "UCP"
        '
        'Lbl1
        '
        Me.Lbl1.Location = New System.Drawing.Point(70, 40)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.Size = New System.Drawing.Size(296, 24)
        Me.Lbl1.TabIndex = 31
        '
        'LblSearch
        '
        Me.LblSearch.Location = New System.Drawing.Point(4, 40)
        Me.LblSearch.Name = "LblSearch"
        Me.LblSearch.Size = New System.Drawing.Size(66, 16)
        Me.LblSearch.TabIndex = 30
        Me.LblSearch.Text = "Search For :"
        '
        'fraEntry
        '
        Me.fraEntry.Controls.Add(Me.grpBatch)
        Me.fraEntry.Controls.Add(Me.TxtRefNo)
        Me.fraEntry.Controls.Add(Me.DtpRefDate)
        Me.fraEntry.Controls.Add(Me.Label9)
        Me.fraEntry.Controls.Add(Me.GroupBox3)
        Me.fraEntry.Controls.Add(Me.lblRate8)
        Me.fraEntry.Controls.Add(Me.txtrate8)
        Me.fraEntry.Controls.Add(Me.lblRate5)
        Me.fraEntry.Controls.Add(Me.txtrate5)
        Me.fraEntry.Controls.Add(Me.chkTaxPaid)
        Me.fraEntry.Controls.Add(Me.lblRate7)
        Me.fraEntry.Controls.Add(Me.txtrate7)
        Me.fraEntry.Controls.Add(Me.lblRate6)
        Me.fraEntry.Controls.Add(Me.txtrate6)
        Me.fraEntry.Controls.Add(Me.lblRate4)
        Me.fraEntry.Controls.Add(Me.txtrate4)
        Me.fraEntry.Controls.Add(Me.lblRate3)
        Me.fraEntry.Controls.Add(Me.txtrate3)
        Me.fraEntry.Controls.Add(Me.lblRate2)
        Me.fraEntry.Controls.Add(Me.txtrate2)
        Me.fraEntry.Controls.Add(Me.lblRate1)
        Me.fraEntry.Controls.Add(Me.txtrate1)
        Me.fraEntry.Controls.Add(Me.lblRate)
        Me.fraEntry.Controls.Add(Me.txtrate)
        Me.fraEntry.Controls.Add(Me.Label12)
        Me.fraEntry.Controls.Add(Me.txttrf)
        Me.fraEntry.Controls.Add(Me.Label11)
        Me.fraEntry.Controls.Add(Me.Label10)
        Me.fraEntry.Controls.Add(Me.icmbmanuf_type)
        Me.fraEntry.Controls.Add(Me.lblNRP)
        Me.fraEntry.Controls.Add(Me.txtnrp)
        Me.fraEntry.Controls.Add(Me.Label8)
        Me.fraEntry.Controls.Add(Me.txtued)
        Me.fraEntry.Controls.Add(Me.Label7)
        Me.fraEntry.Controls.Add(Me.medexp_date)
        Me.fraEntry.Controls.Add(Me.Label6)
        Me.fraEntry.Controls.Add(Me.medmfg_date)
        Me.fraEntry.Controls.Add(Me.Label5)
        Me.fraEntry.Controls.Add(Me.lblBatch)
        Me.fraEntry.Controls.Add(Me.lblProduct)
        Me.fraEntry.Controls.Add(Me.icmbmanuf_name)
        Me.fraEntry.Controls.Add(Me.txtmrp)
        Me.fraEntry.Controls.Add(Me.txtbatch_id)
        Me.fraEntry.Controls.Add(Me.txtprod_name)
        Me.fraEntry.Controls.Add(Me.txtmfg_name)
        Me.fraEntry.Location = New System.Drawing.Point(8, 295)
        Me.fraEntry.Name = "fraEntry"
        Me.fraEntry.Size = New System.Drawing.Size(976, 248)
        Me.fraEntry.TabIndex = 29
        Me.fraEntry.TabStop = False
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(461, 21)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 61
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(278, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 17)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Ref No / Date"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdSelectAll)
        Me.GroupBox3.Controls.Add(Me.cmdLocations)
        Me.GroupBox3.Controls.Add(Me.lstState)
        Me.GroupBox3.Controls.Add(Me.lvwLocation)
        Me.GroupBox3.Location = New System.Drawing.Point(571, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(405, 248)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        '
        'lblRate8
        '
        Me.lblRate8.Location = New System.Drawing.Point(400, 191)
        Me.lblRate8.Name = "lblRate8"
        Me.lblRate8.Size = New System.Drawing.Size(56, 19)
        Me.lblRate8.TabIndex = 55
        Me.lblRate8.Text = "Rate1"
        Me.lblRate8.Visible = False
        '
        'txtrate8
        '
        Me.txtrate8.BackColor = System.Drawing.Color.Bisque
        Me.txtrate8.Location = New System.Drawing.Point(459, 191)
        Me.txtrate8.Name = "txtrate8"
        Me.txtrate8.Size = New System.Drawing.Size(101, 20)
        Me.txtrate8.TabIndex = 54
        Me.txtrate8.Visible = False
        '
        'lblRate5
        '
        Me.lblRate5.Location = New System.Drawing.Point(400, 167)
        Me.lblRate5.Name = "lblRate5"
        Me.lblRate5.Size = New System.Drawing.Size(56, 16)
        Me.lblRate5.TabIndex = 53
        Me.lblRate5.Text = "Rate1"
        '
        'txtrate5
        '
        Me.txtrate5.BackColor = System.Drawing.Color.Bisque
        Me.txtrate5.Location = New System.Drawing.Point(459, 167)
        Me.txtrate5.Name = "txtrate5"
        Me.txtrate5.Size = New System.Drawing.Size(101, 20)
        Me.txtrate5.TabIndex = 15
        '
        'chkTaxPaid
        '
        Me.chkTaxPaid.Location = New System.Drawing.Point(400, 143)
        Me.chkTaxPaid.Name = "chkTaxPaid"
        Me.chkTaxPaid.Size = New System.Drawing.Size(88, 16)
        Me.chkTaxPaid.TabIndex = 12
        Me.chkTaxPaid.Text = "Tax Paid"
        Me.chkTaxPaid.Visible = False
        '
        'lblRate7
        '
        Me.lblRate7.Location = New System.Drawing.Point(200, 191)
        Me.lblRate7.Name = "lblRate7"
        Me.lblRate7.Size = New System.Drawing.Size(64, 16)
        Me.lblRate7.TabIndex = 50
        Me.lblRate7.Text = "Rate1"
        '
        'txtrate7
        '
        Me.txtrate7.BackColor = System.Drawing.Color.Bisque
        Me.txtrate7.Location = New System.Drawing.Point(275, 191)
        Me.txtrate7.Name = "txtrate7"
        Me.txtrate7.Size = New System.Drawing.Size(113, 20)
        Me.txtrate7.TabIndex = 17
        '
        'lblRate6
        '
        Me.lblRate6.Location = New System.Drawing.Point(9, 191)
        Me.lblRate6.Name = "lblRate6"
        Me.lblRate6.Size = New System.Drawing.Size(52, 16)
        Me.lblRate6.TabIndex = 48
        Me.lblRate6.Text = "Rate1"
        '
        'txtrate6
        '
        Me.txtrate6.BackColor = System.Drawing.Color.Bisque
        Me.txtrate6.Location = New System.Drawing.Point(65, 191)
        Me.txtrate6.Name = "txtrate6"
        Me.txtrate6.Size = New System.Drawing.Size(120, 20)
        Me.txtrate6.TabIndex = 16
        '
        'lblRate4
        '
        Me.lblRate4.Location = New System.Drawing.Point(200, 170)
        Me.lblRate4.Name = "lblRate4"
        Me.lblRate4.Size = New System.Drawing.Size(64, 16)
        Me.lblRate4.TabIndex = 46
        Me.lblRate4.Text = "Rate1"
        '
        'txtrate4
        '
        Me.txtrate4.BackColor = System.Drawing.Color.Bisque
        Me.txtrate4.Location = New System.Drawing.Point(275, 167)
        Me.txtrate4.Name = "txtrate4"
        Me.txtrate4.Size = New System.Drawing.Size(113, 20)
        Me.txtrate4.TabIndex = 14
        '
        'lblRate3
        '
        Me.lblRate3.Location = New System.Drawing.Point(9, 167)
        Me.lblRate3.Name = "lblRate3"
        Me.lblRate3.Size = New System.Drawing.Size(52, 16)
        Me.lblRate3.TabIndex = 44
        Me.lblRate3.Text = "Rate1"
        '
        'txtrate3
        '
        Me.txtrate3.BackColor = System.Drawing.Color.Bisque
        Me.txtrate3.Location = New System.Drawing.Point(65, 167)
        Me.txtrate3.Name = "txtrate3"
        Me.txtrate3.Size = New System.Drawing.Size(120, 20)
        Me.txtrate3.TabIndex = 13
        '
        'lblRate2
        '
        Me.lblRate2.Location = New System.Drawing.Point(200, 146)
        Me.lblRate2.Name = "lblRate2"
        Me.lblRate2.Size = New System.Drawing.Size(64, 16)
        Me.lblRate2.TabIndex = 42
        Me.lblRate2.Text = "Rate1"
        '
        'lblRate1
        '
        Me.lblRate1.Location = New System.Drawing.Point(9, 143)
        Me.lblRate1.Name = "lblRate1"
        Me.lblRate1.Size = New System.Drawing.Size(52, 16)
        Me.lblRate1.TabIndex = 40
        Me.lblRate1.Text = "Rate1"
        Me.lblRate1.UseMnemonic = False
        '
        'lblRate
        '
        Me.lblRate.Location = New System.Drawing.Point(9, 119)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(52, 16)
        Me.lblRate.TabIndex = 38
        Me.lblRate.Text = "Rate1"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(9, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 16)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Sup Price"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(200, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Mfg Type"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(200, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Mfg Name"
        '
        'lblNRP
        '
        Me.lblNRP.Location = New System.Drawing.Point(392, 71)
        Me.lblNRP.Name = "lblNRP"
        Me.lblNRP.Size = New System.Drawing.Size(55, 16)
        Me.lblNRP.TabIndex = 31
        Me.lblNRP.Text = "NRP"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(200, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "UED"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 16)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "MRP"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(392, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Exp Date"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(200, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Mfg Date"
        '
        'lblBatch
        '
        Me.lblBatch.Location = New System.Drawing.Point(9, 49)
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Size = New System.Drawing.Size(52, 16)
        Me.lblBatch.TabIndex = 22
        Me.lblBatch.Text = "Batch ID"
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(9, 22)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(54, 16)
        Me.lblProduct.TabIndex = 21
        Me.lblProduct.Text = "Product"
        '
        'txtmfg_name
        '
        Me.txtmfg_name.Location = New System.Drawing.Point(288, 96)
        Me.txtmfg_name.Name = "txtmfg_name"
        Me.txtmfg_name.Size = New System.Drawing.Size(272, 20)
        Me.txtmfg_name.TabIndex = 57
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(461, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Location"
        '
        'fgrBatch
        '
        Me.fgrBatch.Location = New System.Drawing.Point(8, 64)
        Me.fgrBatch.Name = "fgrBatch"
        Me.fgrBatch.OcxState = CType(resources.GetObject("fgrBatch.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgrBatch.Size = New System.Drawing.Size(976, 216)
        Me.fgrBatch.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Product Code / Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 592)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(888, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Batch Rate"
        '
        'grpBatch
        '
        Me.grpBatch.Controls.Add(Me.CmdClear)
        Me.grpBatch.Controls.Add(Me.cmdOk)
        Me.grpBatch.Controls.Add(Me.dgvBatch)
        Me.grpBatch.Location = New System.Drawing.Point(11, 68)
        Me.grpBatch.Name = "grpBatch"
        Me.grpBatch.Size = New System.Drawing.Size(433, 159)
        Me.grpBatch.TabIndex = 64
        Me.grpBatch.TabStop = False
        Me.grpBatch.Text = "Batch Details"
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(211, 130)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(75, 23)
        Me.CmdClear.TabIndex = 1
        Me.CmdClear.Text = "Cancel"
        Me.CmdClear.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(108, 130)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'dgvBatch
        '
        Me.dgvBatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBatch.Location = New System.Drawing.Point(6, 16)
        Me.dgvBatch.Name = "dgvBatch"
        Me.dgvBatch.Size = New System.Drawing.Size(421, 111)
        Me.dgvBatch.TabIndex = 0
        '
        'frmBatchMaster
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1012, 685)
        Me.Controls.Add(Me.tabTransporter)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "frmBatchMaster"
        Me.Text = "Batch Rate"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabTransporter.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.fraEntry.ResumeLayout(False)
        Me.fraEntry.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.fgrBatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpBatch.ResumeLayout(False)
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
