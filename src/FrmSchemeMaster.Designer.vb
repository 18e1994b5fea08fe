Partial Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSchemeMaster))
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblSearchCriteriaCust = New System.Windows.Forms.Label
        Me.lblSearchCust = New System.Windows.Forms.Label
        Me.lblSearchCriteriaLoc = New System.Windows.Forms.Label
        Me.lblSearchLoc = New System.Windows.Forms.Label
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.chkSelectAllCustTypes = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.FlxCustType = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.FlxCustomer = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.FlxLocation = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.FlxProduct = New AxMSFlexGridLib.AxMSFlexGrid
        Me.chkSelectAllCustomers = New System.Windows.Forms.CheckBox
        Me.chkSelectAllLocations = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkOrderBased = New System.Windows.Forms.CheckBox
        Me.chkIsExclusive = New System.Windows.Forms.CheckBox
        Me.lblFreeValue = New System.Windows.Forms.Label
        Me.txtFreeValue = New System.Windows.Forms.TextBox
        Me.txtBaseValue = New System.Windows.Forms.TextBox
        Me.lblBaseValue = New System.Windows.Forms.Label
        Me.lblToSlab = New System.Windows.Forms.Label
        Me.txtUptoSlab = New System.Windows.Forms.TextBox
        Me.txtFromSlab = New System.Windows.Forms.TextBox
        Me.lblFromSlab = New System.Windows.Forms.Label
        Me.dtpupto_dt = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpfrom_dt = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbscheme_type = New IBISComboBox.IBISComboBox
        Me.lblSchemeType = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.icmbstatus = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.mskDeactivated = New System.Windows.Forms.DateTimePicker
        Me.LstDetails = New System.Windows.Forms.ListView
        Me.chkBox = New System.Windows.Forms.ColumnHeader
        Me.Scheme_No = New System.Windows.Forms.ColumnHeader
        Me.Scheme_typeid = New System.Windows.Forms.ColumnHeader
        Me.Scheme_Type = New System.Windows.Forms.ColumnHeader
        Me.From_Dt = New System.Windows.Forms.ColumnHeader
        Me.Upto_Dt = New System.Windows.Forms.ColumnHeader
        Me.PROD_ID = New System.Windows.Forms.ColumnHeader
        Me.PROD_CODE = New System.Windows.Forms.ColumnHeader
        Me.PROD_NAME = New System.Windows.Forms.ColumnHeader
        Me.FROM_SLAB = New System.Windows.Forms.ColumnHeader
        Me.UPTO_SLAB = New System.Windows.Forms.ColumnHeader
        Me.DISC_RATE = New System.Windows.Forms.ColumnHeader
        Me.FREE_QTY = New System.Windows.Forms.ColumnHeader
        Me.LOC_ID = New System.Windows.Forms.ColumnHeader
        Me.LOC_NAME = New System.Windows.Forms.ColumnHeader
        Me.Cust_code = New System.Windows.Forms.ColumnHeader
        Me.CUST_NAME = New System.Windows.Forms.ColumnHeader
        Me.Cust_type = New System.Windows.Forms.ColumnHeader
        Me.Description = New System.Windows.Forms.ColumnHeader
        Me.Status = New System.Windows.Forms.ColumnHeader
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.icmbLocation = New IBISComboBox.IBISComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.icmbProduct = New IBISComboBox.IBISComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.icmbSchemeType = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpUptoDate = New System.Windows.Forms.DateTimePicker
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.CmbLobCode = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.FlxCustType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.FlxCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.FlxLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.FlxProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblSearchCriteriaCust)
        Me.TabPage1.Controls.Add(Me.lblSearchCust)
        Me.TabPage1.Controls.Add(Me.lblSearchCriteriaLoc)
        Me.TabPage1.Controls.Add(Me.lblSearchLoc)
        Me.TabPage1.Controls.Add(Me.lblSearchCriteria)
        Me.TabPage1.Controls.Add(Me.lblSearch)
        Me.TabPage1.Controls.Add(Me.chkSelectAllCustTypes)
        Me.TabPage1.Controls.Add(Me.cmdCancel)
        Me.TabPage1.Controls.Add(Me.cmdSave)
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.chkSelectAllCustomers)
        Me.TabPage1.Controls.Add(Me.chkSelectAllLocations)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1005, 626)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblSearchCriteriaCust
        '
        Me.lblSearchCriteriaCust.AutoSize = True
        Me.lblSearchCriteriaCust.Location = New System.Drawing.Point(705, 334)
        Me.lblSearchCriteriaCust.Name = "lblSearchCriteriaCust"
        Me.lblSearchCriteriaCust.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteriaCust.TabIndex = 18
        Me.lblSearchCriteriaCust.Visible = False
        '
        'lblSearchCust
        '
        Me.lblSearchCust.AutoSize = True
        Me.lblSearchCust.Location = New System.Drawing.Point(622, 334)
        Me.lblSearchCust.Name = "lblSearchCust"
        Me.lblSearchCust.Size = New System.Drawing.Size(79, 13)
        Me.lblSearchCust.TabIndex = 17
        Me.lblSearchCust.Text = "Searching For :"
        Me.lblSearchCust.Visible = False
        '
        'lblSearchCriteriaLoc
        '
        Me.lblSearchCriteriaLoc.AutoSize = True
        Me.lblSearchCriteriaLoc.Location = New System.Drawing.Point(210, 334)
        Me.lblSearchCriteriaLoc.Name = "lblSearchCriteriaLoc"
        Me.lblSearchCriteriaLoc.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteriaLoc.TabIndex = 16
        Me.lblSearchCriteriaLoc.Visible = False
        '
        'lblSearchLoc
        '
        Me.lblSearchLoc.AutoSize = True
        Me.lblSearchLoc.Location = New System.Drawing.Point(125, 334)
        Me.lblSearchLoc.Name = "lblSearchLoc"
        Me.lblSearchLoc.Size = New System.Drawing.Size(79, 13)
        Me.lblSearchLoc.TabIndex = 15
        Me.lblSearchLoc.Text = "Searching For :"
        Me.lblSearchLoc.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(95, 77)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 12
        Me.lblSearchCriteria.Visible = False
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(10, 77)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 14
        Me.lblSearch.Text = "Searching For :"
        Me.lblSearch.Visible = False
        '
        'chkSelectAllCustTypes
        '
        Me.chkSelectAllCustTypes.AutoSize = True
        Me.chkSelectAllCustTypes.Checked = True
        Me.chkSelectAllCustTypes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAllCustTypes.Location = New System.Drawing.Point(664, 75)
        Me.chkSelectAllCustTypes.Name = "chkSelectAllCustTypes"
        Me.chkSelectAllCustTypes.Size = New System.Drawing.Size(149, 17)
        Me.chkSelectAllCustTypes.TabIndex = 11
        Me.chkSelectAllCustTypes.Text = "Select All Customer Types"
        Me.chkSelectAllCustTypes.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(496, 583)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 24)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(423, 583)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(70, 24)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.FlxCustType)
        Me.Panel5.Location = New System.Drawing.Point(664, 94)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(335, 237)
        Me.Panel5.TabIndex = 10
        '
        'FlxCustType
        '
        Me.FlxCustType.Location = New System.Drawing.Point(4, 6)
        Me.FlxCustType.Name = "FlxCustType"
        Me.FlxCustType.OcxState = CType(resources.GetObject("FlxCustType.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxCustType.Size = New System.Drawing.Size(326, 225)
        Me.FlxCustType.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.FlxCustomer)
        Me.Panel4.Location = New System.Drawing.Point(496, 353)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(502, 225)
        Me.Panel4.TabIndex = 8
        '
        'FlxCustomer
        '
        Me.FlxCustomer.Location = New System.Drawing.Point(5, 6)
        Me.FlxCustomer.Name = "FlxCustomer"
        Me.FlxCustomer.OcxState = CType(resources.GetObject("FlxCustomer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxCustomer.Size = New System.Drawing.Size(492, 213)
        Me.FlxCustomer.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.FlxLocation)
        Me.Panel3.Location = New System.Drawing.Point(6, 353)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(484, 225)
        Me.Panel3.TabIndex = 7
        '
        'FlxLocation
        '
        Me.FlxLocation.Location = New System.Drawing.Point(5, 5)
        Me.FlxLocation.Name = "FlxLocation"
        Me.FlxLocation.OcxState = CType(resources.GetObject("FlxLocation.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxLocation.Size = New System.Drawing.Size(472, 214)
        Me.FlxLocation.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.FlxProduct)
        Me.Panel2.Location = New System.Drawing.Point(6, 94)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(652, 237)
        Me.Panel2.TabIndex = 2
        '
        'FlxProduct
        '
        Me.FlxProduct.Location = New System.Drawing.Point(3, 5)
        Me.FlxProduct.Name = "FlxProduct"
        Me.FlxProduct.OcxState = CType(resources.GetObject("FlxProduct.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxProduct.Size = New System.Drawing.Size(643, 226)
        Me.FlxProduct.TabIndex = 0
        '
        'chkSelectAllCustomers
        '
        Me.chkSelectAllCustomers.AutoSize = True
        Me.chkSelectAllCustomers.Checked = True
        Me.chkSelectAllCustomers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAllCustomers.Location = New System.Drawing.Point(498, 336)
        Me.chkSelectAllCustomers.Name = "chkSelectAllCustomers"
        Me.chkSelectAllCustomers.Size = New System.Drawing.Size(122, 17)
        Me.chkSelectAllCustomers.TabIndex = 9
        Me.chkSelectAllCustomers.Text = "Select All Customers"
        Me.chkSelectAllCustomers.UseVisualStyleBackColor = True
        '
        'chkSelectAllLocations
        '
        Me.chkSelectAllLocations.AutoSize = True
        Me.chkSelectAllLocations.Checked = True
        Me.chkSelectAllLocations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAllLocations.Location = New System.Drawing.Point(7, 336)
        Me.chkSelectAllLocations.Name = "chkSelectAllLocations"
        Me.chkSelectAllLocations.Size = New System.Drawing.Size(119, 17)
        Me.chkSelectAllLocations.TabIndex = 6
        Me.chkSelectAllLocations.Text = "Select All Locations"
        Me.chkSelectAllLocations.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CmbLobCode)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.chkOrderBased)
        Me.Panel1.Controls.Add(Me.chkIsExclusive)
        Me.Panel1.Controls.Add(Me.lblFreeValue)
        Me.Panel1.Controls.Add(Me.txtFreeValue)
        Me.Panel1.Controls.Add(Me.txtBaseValue)
        Me.Panel1.Controls.Add(Me.lblBaseValue)
        Me.Panel1.Controls.Add(Me.lblToSlab)
        Me.Panel1.Controls.Add(Me.txtUptoSlab)
        Me.Panel1.Controls.Add(Me.txtFromSlab)
        Me.Panel1.Controls.Add(Me.lblFromSlab)
        Me.Panel1.Controls.Add(Me.dtpupto_dt)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.dtpfrom_dt)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmbscheme_type)
        Me.Panel1.Controls.Add(Me.lblSchemeType)
        Me.Panel1.Location = New System.Drawing.Point(6, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(993, 64)
        Me.Panel1.TabIndex = 1
        '
        'chkOrderBased
        '
        Me.chkOrderBased.Location = New System.Drawing.Point(707, 38)
        Me.chkOrderBased.Name = "chkOrderBased"
        Me.chkOrderBased.Size = New System.Drawing.Size(104, 16)
        Me.chkOrderBased.TabIndex = 71
        Me.chkOrderBased.Text = "For Inst Only"
        '
        'chkIsExclusive
        '
        Me.chkIsExclusive.Location = New System.Drawing.Point(707, 10)
        Me.chkIsExclusive.Name = "chkIsExclusive"
        Me.chkIsExclusive.Size = New System.Drawing.Size(104, 16)
        Me.chkIsExclusive.TabIndex = 70
        Me.chkIsExclusive.Text = "IsExclusive"
        '
        'lblFreeValue
        '
        Me.lblFreeValue.AutoSize = True
        Me.lblFreeValue.Location = New System.Drawing.Point(528, 38)
        Me.lblFreeValue.Name = "lblFreeValue"
        Me.lblFreeValue.Size = New System.Drawing.Size(64, 13)
        Me.lblFreeValue.TabIndex = 69
        Me.lblFreeValue.Text = "Free Value :"
        '
        'txtFreeValue
        '
        Me.txtFreeValue.Location = New System.Drawing.Point(594, 36)
        Me.txtFreeValue.MaxLength = 7
        Me.txtFreeValue.Name = "txtFreeValue"
        Me.txtFreeValue.Size = New System.Drawing.Size(96, 20)
        Me.txtFreeValue.TabIndex = 68
        Me.txtFreeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBaseValue
        '
        Me.txtBaseValue.Location = New System.Drawing.Point(421, 36)
        Me.txtBaseValue.MaxLength = 7
        Me.txtBaseValue.Name = "txtBaseValue"
        Me.txtBaseValue.Size = New System.Drawing.Size(97, 20)
        Me.txtBaseValue.TabIndex = 67
        Me.txtBaseValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBaseValue
        '
        Me.lblBaseValue.AutoSize = True
        Me.lblBaseValue.Location = New System.Drawing.Point(346, 38)
        Me.lblBaseValue.Name = "lblBaseValue"
        Me.lblBaseValue.Size = New System.Drawing.Size(67, 13)
        Me.lblBaseValue.TabIndex = 66
        Me.lblBaseValue.Text = "Base Value :"
        '
        'lblToSlab
        '
        Me.lblToSlab.AutoSize = True
        Me.lblToSlab.Location = New System.Drawing.Point(191, 38)
        Me.lblToSlab.Name = "lblToSlab"
        Me.lblToSlab.Size = New System.Drawing.Size(50, 13)
        Me.lblToSlab.TabIndex = 65
        Me.lblToSlab.Text = "To Slab :"
        '
        'txtUptoSlab
        '
        Me.txtUptoSlab.Location = New System.Drawing.Point(244, 36)
        Me.txtUptoSlab.MaxLength = 7
        Me.txtUptoSlab.Name = "txtUptoSlab"
        Me.txtUptoSlab.Size = New System.Drawing.Size(96, 20)
        Me.txtUptoSlab.TabIndex = 64
        Me.txtUptoSlab.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFromSlab
        '
        Me.txtFromSlab.Location = New System.Drawing.Point(89, 35)
        Me.txtFromSlab.MaxLength = 7
        Me.txtFromSlab.Name = "txtFromSlab"
        Me.txtFromSlab.Size = New System.Drawing.Size(97, 20)
        Me.txtFromSlab.TabIndex = 63
        Me.txtFromSlab.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFromSlab
        '
        Me.lblFromSlab.AutoSize = True
        Me.lblFromSlab.Location = New System.Drawing.Point(9, 38)
        Me.lblFromSlab.Name = "lblFromSlab"
        Me.lblFromSlab.Size = New System.Drawing.Size(60, 13)
        Me.lblFromSlab.TabIndex = 62
        Me.lblFromSlab.Text = "From Slab :"
        '
        'dtpupto_dt
        '
        Me.dtpupto_dt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpupto_dt.Location = New System.Drawing.Point(594, 8)
        Me.dtpupto_dt.Name = "dtpupto_dt"
        Me.dtpupto_dt.ShowCheckBox = True
        Me.dtpupto_dt.Size = New System.Drawing.Size(96, 20)
        Me.dtpupto_dt.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(528, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "To Date :"
        '
        'dtpfrom_dt
        '
        Me.dtpfrom_dt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfrom_dt.Location = New System.Drawing.Point(421, 8)
        Me.dtpfrom_dt.Name = "dtpfrom_dt"
        Me.dtpfrom_dt.ShowCheckBox = True
        Me.dtpfrom_dt.Size = New System.Drawing.Size(96, 20)
        Me.dtpfrom_dt.TabIndex = 58
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(346, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "From Date :"
        '
        'cmbscheme_type
        '
        Me.cmbscheme_type.BackColor = System.Drawing.Color.Bisque
        Me.cmbscheme_type.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fissi
        Me.cmbscheme_type.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbscheme_type.ColumnNum = 4
        Me.cmbscheme_type.ColumnWidth = "128;0;0;0"
        Me.cmbscheme_type.DisplayMember = "Text"
        Me.cmbscheme_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbscheme_type.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbscheme_type.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbscheme_type.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Valori_Da_ListaVisibile
        Me.cmbscheme_type.DropDownWidth = 128
        Me.cmbscheme_type.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbscheme_type.GridLineHorizontal = False
        Me.cmbscheme_type.GridLineVertical = False
        Me.cmbscheme_type.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Nessuno
        Me.cmbscheme_type.Location = New System.Drawing.Point(90, 7)
        Me.cmbscheme_type.ManagingFastMouseMoving = True
        Me.cmbscheme_type.ManagingFastMouseMovingInterval = 30
        Me.cmbscheme_type.Name = "cmbscheme_type"
        Me.cmbscheme_type.Size = New System.Drawing.Size(250, 21)
        Me.cmbscheme_type.TabIndex = 2
        '
        'lblSchemeType
        '
        Me.lblSchemeType.AutoSize = True
        Me.lblSchemeType.Location = New System.Drawing.Point(9, 11)
        Me.lblSchemeType.Name = "lblSchemeType"
        Me.lblSchemeType.Size = New System.Drawing.Size(79, 13)
        Me.lblSchemeType.TabIndex = 0
        Me.lblSchemeType.Text = "Scheme Type :"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1013, 652)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.icmbstatus)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.mskDeactivated)
        Me.TabPage2.Controls.Add(Me.LstDetails)
        Me.TabPage2.Controls.Add(Me.cmdUpdate)
        Me.TabPage2.Controls.Add(Me.icmbLocation)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.icmbProduct)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.icmbSchemeType)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.cmdView)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.dtpUptoDate)
        Me.TabPage2.Controls.Add(Me.dtpFromDate)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1005, 626)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "List"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'icmbstatus
        '
        Me.icmbstatus.FormattingEnabled = True
        Me.icmbstatus.Items.AddRange(New Object() {"ACTIVE", "DEACTIVE"})
        Me.icmbstatus.Location = New System.Drawing.Point(721, 38)
        Me.icmbstatus.Name = "icmbstatus"
        Me.icmbstatus.Size = New System.Drawing.Size(80, 21)
        Me.icmbstatus.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(676, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Status :"
        '
        'mskDeactivated
        '
        Me.mskDeactivated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.mskDeactivated.Location = New System.Drawing.Point(704, 5)
        Me.mskDeactivated.Name = "mskDeactivated"
        Me.mskDeactivated.Size = New System.Drawing.Size(89, 20)
        Me.mskDeactivated.TabIndex = 15
        Me.mskDeactivated.Visible = False
        '
        'LstDetails
        '
        Me.LstDetails.CheckBoxes = True
        Me.LstDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chkBox, Me.Scheme_No, Me.Scheme_typeid, Me.Scheme_Type, Me.From_Dt, Me.Upto_Dt, Me.PROD_ID, Me.PROD_CODE, Me.PROD_NAME, Me.FROM_SLAB, Me.UPTO_SLAB, Me.DISC_RATE, Me.FREE_QTY, Me.LOC_ID, Me.LOC_NAME, Me.Cust_code, Me.CUST_NAME, Me.Cust_type, Me.Description, Me.Status})
        Me.LstDetails.GridLines = True
        Me.LstDetails.Location = New System.Drawing.Point(0, 71)
        Me.LstDetails.Name = "LstDetails"
        Me.LstDetails.Size = New System.Drawing.Size(997, 510)
        Me.LstDetails.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstDetails.TabIndex = 14
        Me.LstDetails.UseCompatibleStateImageBehavior = False
        Me.LstDetails.View = System.Windows.Forms.View.Details
        '
        'chkBox
        '
        Me.chkBox.Text = ""
        Me.chkBox.Width = 20
        '
        'Scheme_No
        '
        Me.Scheme_No.Text = "Scheme No."
        Me.Scheme_No.Width = 74
        '
        'Scheme_typeid
        '
        Me.Scheme_typeid.Text = "Scheme_Typeid"
        Me.Scheme_typeid.Width = 0
        '
        'Scheme_Type
        '
        Me.Scheme_Type.Text = "Scheme Type"
        Me.Scheme_Type.Width = 89
        '
        'From_Dt
        '
        Me.From_Dt.Text = "From Date"
        Me.From_Dt.Width = 73
        '
        'Upto_Dt
        '
        Me.Upto_Dt.Text = "Upto Date"
        Me.Upto_Dt.Width = 74
        '
        'PROD_ID
        '
        Me.PROD_ID.Text = "Prod id"
        Me.PROD_ID.Width = 0
        '
        'PROD_CODE
        '
        Me.PROD_CODE.Text = "Product Code"
        Me.PROD_CODE.Width = 79
        '
        'PROD_NAME
        '
        Me.PROD_NAME.Text = "Product Name"
        Me.PROD_NAME.Width = 165
        '
        'FROM_SLAB
        '
        Me.FROM_SLAB.Text = "From Slab"
        '
        'UPTO_SLAB
        '
        Me.UPTO_SLAB.Text = "Upto Slab"
        '
        'DISC_RATE
        '
        Me.DISC_RATE.Text = "Disc Rate / Base Value"
        '
        'FREE_QTY
        '
        Me.FREE_QTY.Text = "Free Qty"
        '
        'LOC_ID
        '
        Me.LOC_ID.Text = "Loc Code"
        '
        'LOC_NAME
        '
        Me.LOC_NAME.Text = "Location"
        Me.LOC_NAME.Width = 120
        '
        'Cust_code
        '
        Me.Cust_code.Text = "Cust Code"
        Me.Cust_code.Width = 90
        '
        'CUST_NAME
        '
        Me.CUST_NAME.Text = "Cust Name"
        Me.CUST_NAME.Width = 150
        '
        'Cust_type
        '
        Me.Cust_type.Text = "Cust Type"
        Me.Cust_type.Width = 100
        '
        'Description
        '
        Me.Description.Text = "Description"
        Me.Description.Width = 90
        '
        'Status
        '
        Me.Status.Text = "Status"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(896, 37)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(76, 23)
        Me.cmdUpdate.TabIndex = 15
        Me.cmdUpdate.Text = "&Deactivate"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'icmbLocation
        '
        Me.icmbLocation.BackColor = System.Drawing.Color.White
        Me.icmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fissi
        Me.icmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbLocation.ColumnNum = 4
        Me.icmbLocation.ColumnWidth = "128;0;0;0"
        Me.icmbLocation.DisplayMember = "Text"
        Me.icmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Valori_Da_ListaVisibile
        Me.icmbLocation.DropDownWidth = 128
        Me.icmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbLocation.GridLineHorizontal = False
        Me.icmbLocation.GridLineVertical = False
        Me.icmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Nessuno
        Me.icmbLocation.Location = New System.Drawing.Point(424, 37)
        Me.icmbLocation.ManagingFastMouseMoving = True
        Me.icmbLocation.ManagingFastMouseMovingInterval = 30
        Me.icmbLocation.Name = "icmbLocation"
        Me.icmbLocation.Size = New System.Drawing.Size(249, 21)
        Me.icmbLocation.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(343, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Location :"
        '
        'icmbProduct
        '
        Me.icmbProduct.BackColor = System.Drawing.Color.White
        Me.icmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fissi
        Me.icmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbProduct.ColumnNum = 4
        Me.icmbProduct.ColumnWidth = "128;0;0;0"
        Me.icmbProduct.DisplayMember = "Text"
        Me.icmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Valori_Da_ListaVisibile
        Me.icmbProduct.DropDownWidth = 128
        Me.icmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbProduct.GridLineHorizontal = False
        Me.icmbProduct.GridLineVertical = False
        Me.icmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Nessuno
        Me.icmbProduct.Location = New System.Drawing.Point(88, 37)
        Me.icmbProduct.ManagingFastMouseMoving = True
        Me.icmbProduct.ManagingFastMouseMovingInterval = 30
        Me.icmbProduct.Name = "icmbProduct"
        Me.icmbProduct.Size = New System.Drawing.Size(249, 21)
        Me.icmbProduct.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Product :"
        '
        'icmbSchemeType
        '
        Me.icmbSchemeType.BackColor = System.Drawing.Color.White
        Me.icmbSchemeType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fissi
        Me.icmbSchemeType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbSchemeType.ColumnNum = 4
        Me.icmbSchemeType.ColumnWidth = "128;0;0;0"
        Me.icmbSchemeType.DisplayMember = "Text"
        Me.icmbSchemeType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbSchemeType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbSchemeType.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbSchemeType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Valori_Da_ListaVisibile
        Me.icmbSchemeType.DropDownWidth = 128
        Me.icmbSchemeType.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbSchemeType.GridLineHorizontal = False
        Me.icmbSchemeType.GridLineVertical = False
        Me.icmbSchemeType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Nessuno
        Me.icmbSchemeType.Location = New System.Drawing.Point(88, 9)
        Me.icmbSchemeType.ManagingFastMouseMoving = True
        Me.icmbSchemeType.ManagingFastMouseMovingInterval = 30
        Me.icmbSchemeType.Name = "icmbSchemeType"
        Me.icmbSchemeType.Size = New System.Drawing.Size(249, 21)
        Me.icmbSchemeType.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Scheme Type :"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(815, 37)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 23)
        Me.cmdView.TabIndex = 14
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(516, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Upto Date :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(343, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "From Date :"
        '
        'dtpUptoDate
        '
        Me.dtpUptoDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpUptoDate.Location = New System.Drawing.Point(583, 10)
        Me.dtpUptoDate.Name = "dtpUptoDate"
        Me.dtpUptoDate.Size = New System.Drawing.Size(89, 20)
        Me.dtpUptoDate.TabIndex = 2
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(425, 10)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(87, 20)
        Me.dtpFromDate.TabIndex = 1
        '
        'CmbLobCode
        '
        Me.CmbLobCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbLobCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLobCode.FormattingEnabled = True
        Me.CmbLobCode.Location = New System.Drawing.Point(857, 8)
        Me.CmbLobCode.Name = "CmbLobCode"
        Me.CmbLobCode.Size = New System.Drawing.Size(127, 21)
        Me.CmbLobCode.TabIndex = 83
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(807, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 82
        Me.Label10.Text = "Division"
        '
        'FrmSchemeMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 685)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.Name = "FrmSchemeMaster"
        Me.Tag = ""
        Me.Text = "Scheme Entry"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.FlxCustType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.FlxCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.FlxLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.FlxProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
