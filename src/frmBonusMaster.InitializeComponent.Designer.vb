Partial Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBonusMaster))
        Me.ToolTipBankReceipt = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbFreeProdName = New IBISComboBox.IBISComboBox
        Me.cmbprod_short_name = New IBISComboBox.IBISComboBox
        Me.cmbloc_id = New IBISComboBox.IBISComboBox
        Me.txtscheme_desc = New System.Windows.Forms.TextBox
        Me.cmbscheme_type = New IBISComboBox.IBISComboBox
        Me.txtscheme_no = New System.Windows.Forms.TextBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.cmbcust_type_id = New IBISComboBox.IBISComboBox
        Me.cmbacc_Name = New IBISComboBox.IBISComboBox
        Me.cmbTaxBase = New IBISComboBox.IBISComboBox
        Me.txtFreeValue = New System.Windows.Forms.TextBox
        Me.txtBaseValue = New System.Windows.Forms.TextBox
        Me.txtUptoSlab = New System.Windows.Forms.TextBox
        Me.txtFromslab = New System.Windows.Forms.TextBox
        Me.txtGrace_period = New System.Windows.Forms.TextBox
        Me.flxList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CmbDoctor = New IBISComboBox.IBISComboBox
        Me.tabBonus = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.chkScheme_Multiple = New System.Windows.Forms.CheckBox
        Me.txtDiscPrice = New System.Windows.Forms.TextBox
        Me.txtDiscRate = New System.Windows.Forms.TextBox
        Me.chkprod_id = New System.Windows.Forms.CheckBox
        Me.fgrslab = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.ChkUEDDisc = New System.Windows.Forms.CheckBox
        Me.CmbLobCode = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtInvValue = New System.Windows.Forms.TextBox
        Me.lblInvValue = New System.Windows.Forms.Label
        Me.CmbIsActive = New System.Windows.Forms.ComboBox
        Me.frascheme_base_dt = New System.Windows.Forms.GroupBox
        Me.optOrderDate = New System.Windows.Forms.RadioButton
        Me.optDespatchDate = New System.Windows.Forms.RadioButton
        Me.chkacc_id = New System.Windows.Forms.CheckBox
        Me.mskDeactivated = New System.Windows.Forms.DateTimePicker
        Me.lblDeactivate = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblDoctor = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkOrderBased = New System.Windows.Forms.CheckBox
        Me.chkIsExclusive = New System.Windows.Forms.CheckBox
        Me.medupto_dt = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.medfrom_dt = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblChequeNoDate = New System.Windows.Forms.Label
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblBonus = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBonus.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        CType(Me.fgrslab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        Me.GrpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbFreeProdName
        '
        Me.cmbFreeProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbFreeProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbFreeProdName.ColumnNum = 4
        Me.cmbFreeProdName.ColumnWidth = "300;100;0;0"
        Me.cmbFreeProdName.DisplayMember = "Text"
        Me.cmbFreeProdName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFreeProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbFreeProdName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbFreeProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbFreeProdName.DropDownWidth = 400
        Me.cmbFreeProdName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbFreeProdName.GridLineHorizontal = True
        Me.cmbFreeProdName.GridLineVertical = True
        Me.cmbFreeProdName.Items.AddRange(New Object() {"-"})
        Me.cmbFreeProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbFreeProdName.Location = New System.Drawing.Point(591, 64)
        Me.cmbFreeProdName.ManagingFastMouseMoving = True
        Me.cmbFreeProdName.ManagingFastMouseMovingInterval = 30
        Me.cmbFreeProdName.Name = "cmbFreeProdName"
        Me.cmbFreeProdName.Size = New System.Drawing.Size(370, 21)
        Me.cmbFreeProdName.TabIndex = 10
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbFreeProdName, "Free Product")
        '
        'cmbprod_short_name
        '
        Me.cmbprod_short_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbprod_short_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbprod_short_name.ColumnNum = 4
        Me.cmbprod_short_name.ColumnWidth = "300;100;0;0"
        Me.cmbprod_short_name.DisplayMember = "Text"
        Me.cmbprod_short_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbprod_short_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbprod_short_name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbprod_short_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbprod_short_name.DropDownWidth = 400
        Me.cmbprod_short_name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbprod_short_name.GridLineHorizontal = True
        Me.cmbprod_short_name.GridLineVertical = True
        Me.cmbprod_short_name.Items.AddRange(New Object() {"-"})
        Me.cmbprod_short_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbprod_short_name.Location = New System.Drawing.Point(96, 66)
        Me.cmbprod_short_name.ManagingFastMouseMoving = True
        Me.cmbprod_short_name.ManagingFastMouseMovingInterval = 30
        Me.cmbprod_short_name.Name = "cmbprod_short_name"
        Me.cmbprod_short_name.Size = New System.Drawing.Size(400, 21)
        Me.cmbprod_short_name.TabIndex = 9
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbprod_short_name, "Product Name")
        '
        'cmbloc_id
        '
        Me.cmbloc_id.BackColor = System.Drawing.SystemColors.Window
        Me.cmbloc_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbloc_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbloc_id.ColumnNum = 4
        Me.cmbloc_id.ColumnWidth = "300;0;0;0"
        Me.cmbloc_id.DisplayMember = "Text"
        Me.cmbloc_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbloc_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbloc_id.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbloc_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbloc_id.DropDownWidth = 300
        Me.cmbloc_id.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbloc_id.GridLineHorizontal = False
        Me.cmbloc_id.GridLineVertical = False
        Me.cmbloc_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbloc_id.Location = New System.Drawing.Point(96, 93)
        Me.cmbloc_id.ManagingFastMouseMoving = True
        Me.cmbloc_id.ManagingFastMouseMovingInterval = 30
        Me.cmbloc_id.Name = "cmbloc_id"
        Me.cmbloc_id.Size = New System.Drawing.Size(400, 21)
        Me.cmbloc_id.TabIndex = 11
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbloc_id, "Location Name")
        '
        'txtscheme_desc
        '
        Me.txtscheme_desc.BackColor = System.Drawing.SystemColors.Window
        Me.txtscheme_desc.Location = New System.Drawing.Point(591, 16)
        Me.txtscheme_desc.Name = "txtscheme_desc"
        Me.txtscheme_desc.Size = New System.Drawing.Size(370, 20)
        Me.txtscheme_desc.TabIndex = 3
        Me.ToolTipBankReceipt.SetToolTip(Me.txtscheme_desc, "Description")
        '
        'cmbscheme_type
        '
        Me.cmbscheme_type.BackColor = System.Drawing.Color.Bisque
        Me.cmbscheme_type.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbscheme_type.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbscheme_type.ColumnNum = 4
        Me.cmbscheme_type.ColumnWidth = "128;0;0;0"
        Me.cmbscheme_type.DisplayMember = "Text"
        Me.cmbscheme_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbscheme_type.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbscheme_type.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbscheme_type.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbscheme_type.DropDownWidth = 128
        Me.cmbscheme_type.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbscheme_type.GridLineHorizontal = False
        Me.cmbscheme_type.GridLineVertical = False
        Me.cmbscheme_type.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbscheme_type.Location = New System.Drawing.Point(312, 16)
        Me.cmbscheme_type.ManagingFastMouseMoving = True
        Me.cmbscheme_type.ManagingFastMouseMovingInterval = 30
        Me.cmbscheme_type.Name = "cmbscheme_type"
        Me.cmbscheme_type.Size = New System.Drawing.Size(184, 21)
        Me.cmbscheme_type.TabIndex = 1
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbscheme_type, "Scheme Type")
        '
        'txtscheme_no
        '
        Me.txtscheme_no.Location = New System.Drawing.Point(96, 16)
        Me.txtscheme_no.Name = "txtscheme_no"
        Me.txtscheme_no.Size = New System.Drawing.Size(118, 20)
        Me.txtscheme_no.TabIndex = 0
        Me.ToolTipBankReceipt.SetToolTip(Me.txtscheme_no, "Scheme  No")
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(960, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 30
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(936, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 29
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(912, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 28
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(888, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 27
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(864, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 20
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(840, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 25
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(815, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 24
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(790, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 23
        Me.ToolTipBankReceipt.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(776, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Scheme Master"
        Me.ToolTipBankReceipt.SetToolTip(Me.txtInformation, "Information Status")
        '
        'cmbcust_type_id
        '
        Me.cmbcust_type_id.BackColor = System.Drawing.SystemColors.Window
        Me.cmbcust_type_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbcust_type_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbcust_type_id.ColumnNum = 4
        Me.cmbcust_type_id.ColumnWidth = "128;0;0;0"
        Me.cmbcust_type_id.DisplayMember = "Text"
        Me.cmbcust_type_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbcust_type_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbcust_type_id.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbcust_type_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbcust_type_id.DropDownWidth = 128
        Me.cmbcust_type_id.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbcust_type_id.GridLineHorizontal = False
        Me.cmbcust_type_id.GridLineVertical = False
        Me.cmbcust_type_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbcust_type_id.Location = New System.Drawing.Point(591, 91)
        Me.cmbcust_type_id.ManagingFastMouseMoving = True
        Me.cmbcust_type_id.ManagingFastMouseMovingInterval = 30
        Me.cmbcust_type_id.Name = "cmbcust_type_id"
        Me.cmbcust_type_id.Size = New System.Drawing.Size(153, 21)
        Me.cmbcust_type_id.TabIndex = 12
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbcust_type_id, "Customer Type ")
        '
        'cmbacc_Name
        '
        Me.cmbacc_Name.BackColor = System.Drawing.SystemColors.Window
        Me.cmbacc_Name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbacc_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbacc_Name.ColumnNum = 4
        Me.cmbacc_Name.ColumnWidth = "300;100;0;0"
        Me.cmbacc_Name.DisplayMember = "Text"
        Me.cmbacc_Name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbacc_Name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbacc_Name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbacc_Name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbacc_Name.DropDownWidth = 400
        Me.cmbacc_Name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbacc_Name.GridLineHorizontal = True
        Me.cmbacc_Name.GridLineVertical = True
        Me.cmbacc_Name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbacc_Name.Location = New System.Drawing.Point(96, 120)
        Me.cmbacc_Name.ManagingFastMouseMoving = True
        Me.cmbacc_Name.ManagingFastMouseMovingInterval = 30
        Me.cmbacc_Name.Name = "cmbacc_Name"
        Me.cmbacc_Name.Size = New System.Drawing.Size(400, 21)
        Me.cmbacc_Name.TabIndex = 14
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbacc_Name, "Customer Name")
        '
        'cmbTaxBase
        '
        Me.cmbTaxBase.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTaxBase.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.cmbTaxBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbTaxBase.ColumnNum = 4
        Me.cmbTaxBase.ColumnWidth = "128;0;0;0"
        Me.cmbTaxBase.DisplayMember = "Text"
        Me.cmbTaxBase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTaxBase.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbTaxBase.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbTaxBase.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbTaxBase.DropDownWidth = 128
        Me.cmbTaxBase.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbTaxBase.GridLineHorizontal = False
        Me.cmbTaxBase.GridLineVertical = False
        Me.cmbTaxBase.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbTaxBase.Location = New System.Drawing.Point(807, 92)
        Me.cmbTaxBase.ManagingFastMouseMoving = True
        Me.cmbTaxBase.ManagingFastMouseMovingInterval = 30
        Me.cmbTaxBase.Name = "cmbTaxBase"
        Me.cmbTaxBase.Size = New System.Drawing.Size(154, 21)
        Me.cmbTaxBase.TabIndex = 13
        Me.ToolTipBankReceipt.SetToolTip(Me.cmbTaxBase, "Tax Base")
        '
        'txtFreeValue
        '
        Me.txtFreeValue.Location = New System.Drawing.Point(240, 256)
        Me.txtFreeValue.MaxLength = 7
        Me.txtFreeValue.Name = "txtFreeValue"
        Me.txtFreeValue.Size = New System.Drawing.Size(56, 20)
        Me.txtFreeValue.TabIndex = 19
        Me.txtFreeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtFreeValue, "Enter Free Value")
        Me.txtFreeValue.Visible = False
        '
        'txtBaseValue
        '
        Me.txtBaseValue.Location = New System.Drawing.Point(168, 256)
        Me.txtBaseValue.MaxLength = 7
        Me.txtBaseValue.Name = "txtBaseValue"
        Me.txtBaseValue.Size = New System.Drawing.Size(56, 20)
        Me.txtBaseValue.TabIndex = 18
        Me.txtBaseValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtBaseValue, "Enter Base Value")
        Me.txtBaseValue.Visible = False
        '
        'txtUptoSlab
        '
        Me.txtUptoSlab.Location = New System.Drawing.Point(96, 256)
        Me.txtUptoSlab.MaxLength = 7
        Me.txtUptoSlab.Name = "txtUptoSlab"
        Me.txtUptoSlab.Size = New System.Drawing.Size(56, 20)
        Me.txtUptoSlab.TabIndex = 17
        Me.txtUptoSlab.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtUptoSlab, "Enter Upto slab Value")
        Me.txtUptoSlab.Visible = False
        '
        'txtFromslab
        '
        Me.txtFromslab.Location = New System.Drawing.Point(24, 256)
        Me.txtFromslab.MaxLength = 7
        Me.txtFromslab.Name = "txtFromslab"
        Me.txtFromslab.Size = New System.Drawing.Size(56, 20)
        Me.txtFromslab.TabIndex = 16
        Me.txtFromslab.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtFromslab, "Enter From Slab Value")
        Me.txtFromslab.Visible = False
        '
        'txtGrace_period
        '
        Me.txtGrace_period.Location = New System.Drawing.Point(144, 296)
        Me.txtGrace_period.MaxLength = 15
        Me.txtGrace_period.Name = "txtGrace_period"
        Me.txtGrace_period.Size = New System.Drawing.Size(64, 20)
        Me.txtGrace_period.TabIndex = 22
        Me.txtGrace_period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipBankReceipt.SetToolTip(Me.txtGrace_period, "Grace Period")
        Me.txtGrace_period.Visible = False
        '
        'flxList
        '
        Me.flxList.Location = New System.Drawing.Point(4, 8)
        Me.flxList.Name = "flxList"
        Me.flxList.OcxState = CType(resources.GetObject("flxList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxList.Size = New System.Drawing.Size(980, 544)
        Me.flxList.TabIndex = 2
        Me.ToolTipBankReceipt.SetToolTip(Me.flxList, "Scheme Details")
        '
        'CmbDoctor
        '
        Me.CmbDoctor.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDoctor.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BS_FIXED_SINGLE
        Me.CmbDoctor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbDoctor.ColumnNum = 4
        Me.CmbDoctor.ColumnWidth = "300;0;0;0"
        Me.CmbDoctor.DisplayMember = "Text"
        Me.CmbDoctor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbDoctor.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbDoctor.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbDoctor.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbDoctor.DropDownWidth = 300
        Me.CmbDoctor.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbDoctor.GridLineHorizontal = False
        Me.CmbDoctor.GridLineVertical = False
        Me.CmbDoctor.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbDoctor.Location = New System.Drawing.Point(591, 119)
        Me.CmbDoctor.ManagingFastMouseMoving = True
        Me.CmbDoctor.ManagingFastMouseMovingInterval = 30
        Me.CmbDoctor.Name = "CmbDoctor"
        Me.CmbDoctor.Size = New System.Drawing.Size(370, 21)
        Me.CmbDoctor.TabIndex = 15
        '
        'tabBonus
        '
        Me.tabBonus.Controls.Add(Me.sstabDetails)
        Me.tabBonus.Controls.Add(Me.sstabList)
        Me.tabBonus.Location = New System.Drawing.Point(14, 8)
        Me.tabBonus.Name = "tabBonus"
        Me.tabBonus.SelectedIndex = 0
        Me.tabBonus.Size = New System.Drawing.Size(995, 584)
        Me.tabBonus.TabIndex = 22
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.chkScheme_Multiple)
        Me.sstabDetails.Controls.Add(Me.txtDiscPrice)
        Me.sstabDetails.Controls.Add(Me.txtDiscRate)
        Me.sstabDetails.Controls.Add(Me.txtFreeValue)
        Me.sstabDetails.Controls.Add(Me.txtBaseValue)
        Me.sstabDetails.Controls.Add(Me.txtUptoSlab)
        Me.sstabDetails.Controls.Add(Me.txtFromslab)
        Me.sstabDetails.Controls.Add(Me.chkprod_id)
        Me.sstabDetails.Controls.Add(Me.txtGrace_period)
        Me.sstabDetails.Controls.Add(Me.fgrslab)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Controls.Add(Me.lblBonus)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(987, 558)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'chkScheme_Multiple
        '
        Me.chkScheme_Multiple.Location = New System.Drawing.Point(288, 312)
        Me.chkScheme_Multiple.Name = "chkScheme_Multiple"
        Me.chkScheme_Multiple.Size = New System.Drawing.Size(112, 16)
        Me.chkScheme_Multiple.TabIndex = 28
        Me.chkScheme_Multiple.Text = "Scheme Multiple"
        Me.chkScheme_Multiple.Visible = False
        '
        'txtDiscPrice
        '
        Me.txtDiscPrice.Location = New System.Drawing.Point(392, 256)
        Me.txtDiscPrice.MaxLength = 15
        Me.txtDiscPrice.Name = "txtDiscPrice"
        Me.txtDiscPrice.Size = New System.Drawing.Size(64, 20)
        Me.txtDiscPrice.TabIndex = 21
        Me.txtDiscPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscPrice.Visible = False
        '
        'txtDiscRate
        '
        Me.txtDiscRate.Location = New System.Drawing.Point(312, 256)
        Me.txtDiscRate.MaxLength = 15
        Me.txtDiscRate.Name = "txtDiscRate"
        Me.txtDiscRate.Size = New System.Drawing.Size(64, 20)
        Me.txtDiscRate.TabIndex = 20
        Me.txtDiscRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiscRate.Visible = False
        '
        'chkprod_id
        '
        Me.chkprod_id.Location = New System.Drawing.Point(288, 280)
        Me.chkprod_id.Name = "chkprod_id"
        Me.chkprod_id.Size = New System.Drawing.Size(96, 16)
        Me.chkprod_id.TabIndex = 21
        Me.chkprod_id.Text = "Prod Name/ID"
        Me.chkprod_id.Visible = False
        '
        'fgrslab
        '
        Me.fgrslab.Location = New System.Drawing.Point(6, 192)
        Me.fgrslab.Name = "fgrslab"
        Me.fgrslab.OcxState = CType(resources.GetObject("fgrslab.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgrslab.Size = New System.Drawing.Size(974, 360)
        Me.fgrslab.TabIndex = 19
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.ChkUEDDisc)
        Me.GrpMain.Controls.Add(Me.CmbLobCode)
        Me.GrpMain.Controls.Add(Me.Label10)
        Me.GrpMain.Controls.Add(Me.txtInvValue)
        Me.GrpMain.Controls.Add(Me.lblInvValue)
        Me.GrpMain.Controls.Add(Me.CmbIsActive)
        Me.GrpMain.Controls.Add(Me.frascheme_base_dt)
        Me.GrpMain.Controls.Add(Me.optOrderDate)
        Me.GrpMain.Controls.Add(Me.optDespatchDate)
        Me.GrpMain.Controls.Add(Me.chkacc_id)
        Me.GrpMain.Controls.Add(Me.mskDeactivated)
        Me.GrpMain.Controls.Add(Me.lblDeactivate)
        Me.GrpMain.Controls.Add(Me.Label11)
        Me.GrpMain.Controls.Add(Me.lblDoctor)
        Me.GrpMain.Controls.Add(Me.CmbDoctor)
        Me.GrpMain.Controls.Add(Me.Label9)
        Me.GrpMain.Controls.Add(Me.cmbacc_Name)
        Me.GrpMain.Controls.Add(Me.cmbTaxBase)
        Me.GrpMain.Controls.Add(Me.Label8)
        Me.GrpMain.Controls.Add(Me.cmbcust_type_id)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.chkOrderBased)
        Me.GrpMain.Controls.Add(Me.chkIsExclusive)
        Me.GrpMain.Controls.Add(Me.medupto_dt)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.medfrom_dt)
        Me.GrpMain.Controls.Add(Me.cmbFreeProdName)
        Me.GrpMain.Controls.Add(Me.cmbprod_short_name)
        Me.GrpMain.Controls.Add(Me.cmbloc_id)
        Me.GrpMain.Controls.Add(Me.Label7)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.txtscheme_desc)
        Me.GrpMain.Controls.Add(Me.lblChequeNoDate)
        Me.GrpMain.Controls.Add(Me.cmbscheme_type)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.txtscheme_no)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(6, 2)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(977, 182)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'ChkUEDDisc
        '
        Me.ChkUEDDisc.Location = New System.Drawing.Point(414, 45)
        Me.ChkUEDDisc.Name = "ChkUEDDisc"
        Me.ChkUEDDisc.Size = New System.Drawing.Size(95, 17)
        Me.ChkUEDDisc.TabIndex = 82
        Me.ChkUEDDisc.Text = "UED Disc"
        '
        'CmbLobCode
        '
        Me.CmbLobCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLobCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLobCode.FormattingEnabled = True
        Me.CmbLobCode.Location = New System.Drawing.Point(809, 40)
        Me.CmbLobCode.Name = "CmbLobCode"
        Me.CmbLobCode.Size = New System.Drawing.Size(151, 21)
        Me.CmbLobCode.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(752, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 80
        Me.Label10.Text = "Division"
        '
        'txtInvValue
        '
        Me.txtInvValue.Location = New System.Drawing.Point(591, 147)
        Me.txtInvValue.Name = "txtInvValue"
        Me.txtInvValue.Size = New System.Drawing.Size(84, 20)
        Me.txtInvValue.TabIndex = 18
        Me.txtInvValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInvValue.Visible = False
        '
        'lblInvValue
        '
        Me.lblInvValue.AutoSize = True
        Me.lblInvValue.Location = New System.Drawing.Point(511, 148)
        Me.lblInvValue.Name = "lblInvValue"
        Me.lblInvValue.Size = New System.Drawing.Size(72, 13)
        Me.lblInvValue.TabIndex = 78
        Me.lblInvValue.Text = "Invoice Value"
        Me.lblInvValue.Visible = False
        '
        'CmbIsActive
        '
        Me.CmbIsActive.BackColor = System.Drawing.SystemColors.Window
        Me.CmbIsActive.Location = New System.Drawing.Point(96, 149)
        Me.CmbIsActive.Name = "CmbIsActive"
        Me.CmbIsActive.Size = New System.Drawing.Size(112, 21)
        Me.CmbIsActive.TabIndex = 16
        '
        'frascheme_base_dt
        '
        Me.frascheme_base_dt.Location = New System.Drawing.Point(432, 144)
        Me.frascheme_base_dt.Name = "frascheme_base_dt"
        Me.frascheme_base_dt.Size = New System.Drawing.Size(80, 24)
        Me.frascheme_base_dt.TabIndex = 77
        Me.frascheme_base_dt.TabStop = False
        Me.frascheme_base_dt.Visible = False
        '
        'optOrderDate
        '
        Me.optOrderDate.Location = New System.Drawing.Point(832, 152)
        Me.optOrderDate.Name = "optOrderDate"
        Me.optOrderDate.Size = New System.Drawing.Size(128, 24)
        Me.optOrderDate.TabIndex = 76
        Me.optOrderDate.Text = "Order Date "
        Me.optOrderDate.Visible = False
        '
        'optDespatchDate
        '
        Me.optDespatchDate.Location = New System.Drawing.Point(696, 152)
        Me.optDespatchDate.Name = "optDespatchDate"
        Me.optDespatchDate.Size = New System.Drawing.Size(112, 16)
        Me.optDespatchDate.TabIndex = 75
        Me.optDespatchDate.Text = "Despatch Date"
        Me.optDespatchDate.Visible = False
        '
        'chkacc_id
        '
        Me.chkacc_id.Location = New System.Drawing.Point(584, 152)
        Me.chkacc_id.Name = "chkacc_id"
        Me.chkacc_id.Size = New System.Drawing.Size(96, 24)
        Me.chkacc_id.TabIndex = 74
        Me.chkacc_id.Text = "Cust ID"
        Me.chkacc_id.Visible = False
        '
        'mskDeactivated
        '
        Me.mskDeactivated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.mskDeactivated.Location = New System.Drawing.Point(312, 149)
        Me.mskDeactivated.Name = "mskDeactivated"
        Me.mskDeactivated.Size = New System.Drawing.Size(88, 20)
        Me.mskDeactivated.TabIndex = 17
        Me.mskDeactivated.Visible = False
        '
        'lblDeactivate
        '
        Me.lblDeactivate.AutoSize = True
        Me.lblDeactivate.Location = New System.Drawing.Point(224, 152)
        Me.lblDeactivate.Name = "lblDeactivate"
        Me.lblDeactivate.Size = New System.Drawing.Size(83, 13)
        Me.lblDeactivate.TabIndex = 72
        Me.lblDeactivate.Text = "DeActivated On"
        Me.lblDeactivate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "Scheme Active"
        '
        'lblDoctor
        '
        Me.lblDoctor.AutoSize = True
        Me.lblDoctor.Location = New System.Drawing.Point(511, 120)
        Me.lblDoctor.Name = "lblDoctor"
        Me.lblDoctor.Size = New System.Drawing.Size(39, 13)
        Me.lblDoctor.TabIndex = 69
        Me.lblDoctor.Text = "Doctor"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Customer"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(747, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Tax  Base"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(511, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Customer Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Location"
        '
        'chkOrderBased
        '
        Me.chkOrderBased.Location = New System.Drawing.Point(627, 43)
        Me.chkOrderBased.Name = "chkOrderBased"
        Me.chkOrderBased.Size = New System.Drawing.Size(104, 16)
        Me.chkOrderBased.TabIndex = 7
        Me.chkOrderBased.Text = "For Inst Only"
        '
        'chkIsExclusive
        '
        Me.chkIsExclusive.Location = New System.Drawing.Point(516, 43)
        Me.chkIsExclusive.Name = "chkIsExclusive"
        Me.chkIsExclusive.Size = New System.Drawing.Size(104, 16)
        Me.chkIsExclusive.TabIndex = 6
        Me.chkIsExclusive.Text = "IsExclusive"
        '
        'medupto_dt
        '
        Me.medupto_dt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.medupto_dt.Location = New System.Drawing.Point(312, 43)
        Me.medupto_dt.Name = "medupto_dt"
        Me.medupto_dt.ShowCheckBox = True
        Me.medupto_dt.Size = New System.Drawing.Size(96, 20)
        Me.medupto_dt.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(232, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "To Date"
        '
        'medfrom_dt
        '
        Me.medfrom_dt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.medfrom_dt.Location = New System.Drawing.Point(96, 42)
        Me.medfrom_dt.Name = "medfrom_dt"
        Me.medfrom_dt.ShowCheckBox = True
        Me.medfrom_dt.Size = New System.Drawing.Size(96, 20)
        Me.medfrom_dt.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(511, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Free Product"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Product"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "From Date"
        '
        'lblChequeNoDate
        '
        Me.lblChequeNoDate.AutoSize = True
        Me.lblChequeNoDate.Location = New System.Drawing.Point(511, 16)
        Me.lblChequeNoDate.Name = "lblChequeNoDate"
        Me.lblChequeNoDate.Size = New System.Drawing.Size(60, 13)
        Me.lblChequeNoDate.TabIndex = 25
        Me.lblChequeNoDate.Text = "Description"
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(232, 16)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(73, 13)
        Me.ibisProdCategory.TabIndex = 16
        Me.ibisProdCategory.Text = "Scheme Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Scheme No"
        '
        'lblBonus
        '
        Me.lblBonus.Location = New System.Drawing.Point(56, 328)
        Me.lblBonus.Name = "lblBonus"
        Me.lblBonus.Size = New System.Drawing.Size(144, 16)
        Me.lblBonus.TabIndex = 29
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.lblSearchCriteria)
        Me.sstabList.Controls.Add(Me.lblSearch)
        Me.sstabList.Controls.Add(Me.flxList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(987, 558)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.Location = New System.Drawing.Point(104, 16)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(16, 16)
        Me.lblSearchCriteria.TabIndex = 4
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(16, 16)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(88, 16)
        Me.lblSearch.TabIndex = 3
        Me.lblSearch.Text = "Searching For :"
        '
        'GrpButtons
        '
        Me.GrpButtons.Controls.Add(Me.CmdDosPrint)
        Me.GrpButtons.Controls.Add(Me.CmdCancel)
        Me.GrpButtons.Controls.Add(Me.CmdPrint)
        Me.GrpButtons.Controls.Add(Me.CmdFind)
        Me.GrpButtons.Controls.Add(Me.CmdSave)
        Me.GrpButtons.Controls.Add(Me.CmdDelete)
        Me.GrpButtons.Controls.Add(Me.CmdEdit)
        Me.GrpButtons.Controls.Add(Me.CmdAdd)
        Me.GrpButtons.Controls.Add(Me.txtInformation)
        Me.GrpButtons.Location = New System.Drawing.Point(13, 592)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(995, 48)
        Me.GrpButtons.TabIndex = 23
        Me.GrpButtons.TabStop = False
        '
        'frmBonusMaster
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1012, 685)
        Me.Controls.Add(Me.GrpButtons)
        Me.Controls.Add(Me.tabBonus)
        Me.KeyPreview = True
        Me.Name = "frmBonusMaster"
        Me.Text = "Product Scheme"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBonus.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.sstabDetails.PerformLayout()
        CType(Me.fgrslab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        Me.GrpButtons.ResumeLayout(False)
        Me.GrpButtons.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
