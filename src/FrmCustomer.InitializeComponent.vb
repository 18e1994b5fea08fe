Imports BL = BusinessLogic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    ' The Windows Form Designer requires the following procedure
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCustomer))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTipCustomer = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.TxtCustCode = New System.Windows.Forms.TextBox()
        Me.txtacc_name = New System.Windows.Forms.TextBox()
        Me.icmbloc_id = New IBISComboBox.IBISComboBox()
        Me.icmbTeam = New IBISComboBox.IBISComboBox()
        Me.icmb3cust_type_id = New IBISComboBox.IBISComboBox()
        Me.txtDepositPeriod = New System.Windows.Forms.TextBox()
        Me.txtcust_credit_days = New System.Windows.Forms.TextBox()
        Me.txtcust_credit_limit = New System.Windows.Forms.TextBox()
        Me.txtClearancePeriod = New System.Windows.Forms.TextBox()
        Me.txtcust_max_inv_limit = New System.Windows.Forms.TextBox()
        Me.icmbcust_mkth_anal_id = New IBISComboBox.IBISComboBox()
        Me.icmb3TransporterID = New IBISComboBox.IBISComboBox()
        Me.txtcust_min_desp_limit = New System.Windows.Forms.TextBox()
        Me.icmbbstate_id = New IBISComboBox.IBISComboBox()
        Me.icmbdstate_id = New IBISComboBox.IBISComboBox()
        Me.icmbtax_base = New IBISComboBox.IBISComboBox()
        Me.cmbMandatory = New IBISComboBox.IBISComboBox()
        Me.TxtInterest = New System.Windows.Forms.TextBox()
        Me.txtBranchName = New System.Windows.Forms.TextBox()
        Me.txtBankName = New System.Windows.Forms.TextBox()
        Me.txtAccountNo = New System.Windows.Forms.TextBox()
        Me.txtacc_id = New System.Windows.Forms.TextBox()
        Me.icmbfgrSmanPool = New IBISComboBox.IBISComboBox()
        Me.txtfgrSmanPool = New System.Windows.Forms.TextBox()
        Me.txtOctroi = New System.Windows.Forms.TextBox()
        Me.txtdurl = New System.Windows.Forms.TextBox()
        Me.txtdfax_no = New System.Windows.Forms.TextBox()
        Me.txtdemail_id = New System.Windows.Forms.TextBox()
        Me.txtdpin = New System.Windows.Forms.TextBox()
        Me.txtdtel_no = New System.Windows.Forms.TextBox()
        Me.txtdcity = New System.Windows.Forms.TextBox()
        Me.txtdadd2 = New System.Windows.Forms.TextBox()
        Me.txtdadd1 = New System.Windows.Forms.TextBox()
        Me.txtdperson = New System.Windows.Forms.TextBox()
        Me.txtburl = New System.Windows.Forms.TextBox()
        Me.txtbfax_no = New System.Windows.Forms.TextBox()
        Me.txtbemail_id = New System.Windows.Forms.TextBox()
        Me.txtbpin = New System.Windows.Forms.TextBox()
        Me.txtbtel_no = New System.Windows.Forms.TextBox()
        Me.txtbcity = New System.Windows.Forms.TextBox()
        Me.txtbadd2 = New System.Windows.Forms.TextBox()
        Me.txtbadd1 = New System.Windows.Forms.TextBox()
        Me.txtbperson = New System.Windows.Forms.TextBox()
        Me.txtpan_no = New System.Windows.Forms.TextBox()
        Me.txtcst = New System.Windows.Forms.TextBox()
        Me.txtlst = New System.Windows.Forms.TextBox()
        Me.txtTradeDisc = New System.Windows.Forms.TextBox()
        Me.txtCashDisc = New System.Windows.Forms.TextBox()
        Me.icmbBankBook = New IBISComboBox.IBISComboBox()
        Me.txtSplDiscPer = New System.Windows.Forms.TextBox()
        Me.icmbCustSubType = New IBISComboBox.IBISComboBox()
        Me.flxCustomerList = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.icmbCust_STax = New IBISComboBox.IBISComboBox()
        Me.txtbGSTNo = New System.Windows.Forms.TextBox()
        Me.txtdGSTNo = New System.Windows.Forms.TextBox()
        Me.txtMTMargin = New System.Windows.Forms.TextBox()
        Me.txtStckMargin = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.sstabMain = New System.Windows.Forms.TabControl()
        Me.sstabDetails = New System.Windows.Forms.TabPage()
        Me.GrpDetails = New System.Windows.Forms.GroupBox()
        Me.tabCustomerDet = New System.Windows.Forms.TabControl()
        Me.General = New System.Windows.Forms.TabPage()
        Me.GrpGen2 = New System.Windows.Forms.GroupBox()
        Me.lblMTMargin = New System.Windows.Forms.Label()
        Me.lblStckMargin = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblTaxOn = New System.Windows.Forms.Label()
        Me.fraBankDetails = New System.Windows.Forms.GroupBox()
        Me.flxBankDetails = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.lblBankBook = New System.Windows.Forms.Label()
        Me.lblCustomerType = New System.Windows.Forms.Label()
        Me.lblSplDisc = New System.Windows.Forms.Label()
        Me.lblCashDisc = New System.Windows.Forms.Label()
        Me.chkTaxDiscount = New System.Windows.Forms.CheckBox()
        Me.lblTradeDisc = New System.Windows.Forms.Label()
        Me.lblTransporter = New System.Windows.Forms.Label()
        Me.lblMaxInvValue = New System.Windows.Forms.Label()
        Me.lblMinInvValue = New System.Windows.Forms.Label()
        Me.lblDepositLeadTime = New System.Windows.Forms.Label()
        Me.lblClearancePeriod = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GrpGen1 = New System.Windows.Forms.GroupBox()
        Me.fraFieldOfficerDetails = New System.Windows.Forms.GroupBox()
        Me.fgrSmanPool = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.lblInterest = New System.Windows.Forms.Label()
        Me.LblOverDueInterest = New System.Windows.Forms.Label()
        Me.lblMkthAtrb = New System.Windows.Forms.Label()
        Me.LblOctroi = New System.Windows.Forms.Label()
        Me.ChkIsActive = New System.Windows.Forms.CheckBox()
        Me.cmdTeamDataView = New System.Windows.Forms.Button()
        Me.lblteam = New System.Windows.Forms.Label()
        Me.LblChequeMandatory = New System.Windows.Forms.Label()
        Me.lblCreditLimit = New System.Windows.Forms.Label()
        Me.lblCreditPeriod = New System.Windows.Forms.Label()
        Me.Address = New System.Windows.Forms.TabPage()
        Me.GrpDelivery = New System.Windows.Forms.GroupBox()
        Me.CmbdGSTType = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbldCMSCity = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbdCity = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.LblState2 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lbldcity = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.chkBillToDestination = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GrpBusiness = New System.Windows.Forms.GroupBox()
        Me.CmbbGSTType = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblbCMSCity = New System.Windows.Forms.Label()
        Me.cmbbCity = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LblState1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkBillToBusiness = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Registration = New System.Windows.Forms.TabPage()
        Me.GrpTaxDetails = New System.Windows.Forms.GroupBox()
        Me.chkTaxonFree = New System.Windows.Forms.CheckBox()
        Me.ChkTaxOnMRP = New System.Windows.Forms.CheckBox()
        Me.RdbOther = New System.Windows.Forms.RadioButton()
        Me.RdbTaxOnMaster = New System.Windows.Forms.RadioButton()
        Me.GrpRegistration = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpDln3validDate = New System.Windows.Forms.DateTimePicker()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.DtpDln2validDate = New System.Windows.Forms.DateTimePicker()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.DtpDln1validDate = New System.Windows.Forms.DateTimePicker()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.DtpCstValidDate = New System.Windows.Forms.DateTimePicker()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.DtpLstValidDate = New System.Windows.Forms.DateTimePicker()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtrange = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtce_division = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtce_no = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtdln2 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.LblTaxBase = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtDln1 = New System.Windows.Forms.TextBox()
        Me.txtdln = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.tpLegal = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgrdDetails = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TXTEMAILID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TXTTEL_NO2 = New System.Windows.Forms.TextBox()
        Me.TXTTEL_NO1 = New System.Windows.Forms.TextBox()
        Me.TXTADDRESS2 = New System.Windows.Forms.TextBox()
        Me.TXTADDRESS1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXTCUTOMERNAME = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CMBCUSTOMERTYPE = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdLegalAddtolist = New System.Windows.Forms.Button()
        Me.tpHierarchy = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgrvCustHierarchy = New System.Windows.Forms.DataGridView()
        Me.tpMTMargin = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.dgrdMTMargin = New System.Windows.Forms.DataGridView()
        Me.GrpMain = New System.Windows.Forms.GroupBox()
        Me.DtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCustCode = New System.Windows.Forms.Label()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.sstabList = New System.Windows.Forms.TabPage()
        Me.lblSearchCriteria = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtbDistance = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtdDistance = New System.Windows.Forms.TextBox()
        CType(Me.flxCustomerList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpDetails.SuspendLayout()
        Me.tabCustomerDet.SuspendLayout()
        Me.General.SuspendLayout()
        Me.GrpGen2.SuspendLayout()
        Me.fraBankDetails.SuspendLayout()
        CType(Me.flxBankDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpGen1.SuspendLayout()
        Me.fraFieldOfficerDetails.SuspendLayout()
        CType(Me.fgrSmanPool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Address.SuspendLayout()
        Me.GrpDelivery.SuspendLayout()
        Me.GrpBusiness.SuspendLayout()
        Me.Registration.SuspendLayout()
        Me.GrpTaxDetails.SuspendLayout()
        Me.GrpRegistration.SuspendLayout()
        Me.tpLegal.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgrdDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpHierarchy.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgrvCustHierarchy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMTMargin.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgrdMTMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(976, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipCustomer.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(952, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipCustomer.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(928, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 5
        Me.ToolTipCustomer.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(904, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipCustomer.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(880, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipCustomer.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(856, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipCustomer.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(832, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipCustomer.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(808, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Customer Master Entry"
        Me.ToolTipCustomer.SetToolTip(Me.txtInformation, "Information Status")
        '
        'TxtCustCode
        '
        Me.TxtCustCode.BackColor = System.Drawing.Color.Bisque
        Me.TxtCustCode.Location = New System.Drawing.Point(511, 15)
        Me.TxtCustCode.MaxLength = 10
        Me.TxtCustCode.Name = "TxtCustCode"
        Me.TxtCustCode.Size = New System.Drawing.Size(106, 20)
        Me.TxtCustCode.TabIndex = 3
        Me.ToolTipCustomer.SetToolTip(Me.TxtCustCode, "Customer Code")
        '
        'txtacc_name
        '
        Me.txtacc_name.BackColor = System.Drawing.Color.Bisque
        Me.txtacc_name.Location = New System.Drawing.Point(621, 15)
        Me.txtacc_name.MaxLength = 40
        Me.txtacc_name.Name = "txtacc_name"
        Me.txtacc_name.Size = New System.Drawing.Size(340, 20)
        Me.txtacc_name.TabIndex = 4
        Me.ToolTipCustomer.SetToolTip(Me.txtacc_name, "Customer Name")
        '
        'icmbloc_id
        '
        Me.icmbloc_id.BackColor = System.Drawing.Color.Bisque
        Me.icmbloc_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbloc_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbloc_id.ColumnNum = 4
        Me.icmbloc_id.ColumnWidth = "259;100;0;0"
        Me.icmbloc_id.DisplayMember = "Text"
        Me.icmbloc_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbloc_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbloc_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbloc_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbloc_id.DropDownWidth = 350
        Me.icmbloc_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbloc_id.GridLineHorizontal = True
        Me.icmbloc_id.GridLineVertical = True
        Me.icmbloc_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbloc_id.Location = New System.Drawing.Point(58, 14)
        Me.icmbloc_id.ManagingFastMouseMoving = True
        Me.icmbloc_id.ManagingFastMouseMovingInterval = 30
        Me.icmbloc_id.Name = "icmbloc_id"
        Me.icmbloc_id.Size = New System.Drawing.Size(325, 21)
        Me.icmbloc_id.TabIndex = 1
        Me.ToolTipCustomer.SetToolTip(Me.icmbloc_id, "Location")
        '
        'icmbTeam
        '
        Me.icmbTeam.BackColor = System.Drawing.Color.Bisque
        Me.icmbTeam.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbTeam.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbTeam.ColumnNum = 4
        Me.icmbTeam.ColumnWidth = "128;0;0;0"
        Me.icmbTeam.DisplayMember = "Text"
        Me.icmbTeam.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbTeam.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbTeam.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbTeam.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbTeam.DropDownWidth = 148
        Me.icmbTeam.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbTeam.GridLineHorizontal = True
        Me.icmbTeam.GridLineVertical = True
        Me.icmbTeam.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbTeam.Location = New System.Drawing.Point(156, 23)
        Me.icmbTeam.ManagingFastMouseMoving = True
        Me.icmbTeam.ManagingFastMouseMovingInterval = 30
        Me.icmbTeam.Name = "icmbTeam"
        Me.icmbTeam.Size = New System.Drawing.Size(150, 21)
        Me.icmbTeam.TabIndex = 1
        Me.ToolTipCustomer.SetToolTip(Me.icmbTeam, "Team")
        '
        'icmb3cust_type_id
        '
        Me.icmb3cust_type_id.BackColor = System.Drawing.Color.Bisque
        Me.icmb3cust_type_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmb3cust_type_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmb3cust_type_id.ColumnNum = 4
        Me.icmb3cust_type_id.ColumnWidth = "128;0;0;0"
        Me.icmb3cust_type_id.DisplayMember = "Text"
        Me.icmb3cust_type_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmb3cust_type_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmb3cust_type_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmb3cust_type_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmb3cust_type_id.DropDownWidth = 148
        Me.icmb3cust_type_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmb3cust_type_id.GridLineHorizontal = True
        Me.icmb3cust_type_id.GridLineVertical = True
        Me.icmb3cust_type_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmb3cust_type_id.Location = New System.Drawing.Point(158, 12)
        Me.icmb3cust_type_id.ManagingFastMouseMoving = True
        Me.icmb3cust_type_id.ManagingFastMouseMovingInterval = 30
        Me.icmb3cust_type_id.Name = "icmb3cust_type_id"
        Me.icmb3cust_type_id.Size = New System.Drawing.Size(150, 21)
        Me.icmb3cust_type_id.TabIndex = 1
        Me.ToolTipCustomer.SetToolTip(Me.icmb3cust_type_id, "Customer Type")
        '
        'txtDepositPeriod
        '
        Me.txtDepositPeriod.Location = New System.Drawing.Point(158, 39)
        Me.txtDepositPeriod.MaxLength = 2
        Me.txtDepositPeriod.Name = "txtDepositPeriod"
        Me.txtDepositPeriod.Size = New System.Drawing.Size(150, 20)
        Me.txtDepositPeriod.TabIndex = 5
        Me.txtDepositPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtDepositPeriod, "Deposit Lead Time")
        '
        'txtcust_credit_days
        '
        Me.txtcust_credit_days.Location = New System.Drawing.Point(156, 134)
        Me.txtcust_credit_days.MaxLength = 3
        Me.txtcust_credit_days.Name = "txtcust_credit_days"
        Me.txtcust_credit_days.Size = New System.Drawing.Size(150, 20)
        Me.txtcust_credit_days.TabIndex = 12
        Me.txtcust_credit_days.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtcust_credit_days, "Credit Period")
        '
        'txtcust_credit_limit
        '
        Me.txtcust_credit_limit.BackColor = System.Drawing.Color.Bisque
        Me.txtcust_credit_limit.Location = New System.Drawing.Point(156, 107)
        Me.txtcust_credit_limit.MaxLength = 9
        Me.txtcust_credit_limit.Name = "txtcust_credit_limit"
        Me.txtcust_credit_limit.Size = New System.Drawing.Size(150, 20)
        Me.txtcust_credit_limit.TabIndex = 10
        Me.txtcust_credit_limit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtcust_credit_limit, "Credit Limit")
        '
        'txtClearancePeriod
        '
        Me.txtClearancePeriod.Location = New System.Drawing.Point(158, 65)
        Me.txtClearancePeriod.MaxLength = 2
        Me.txtClearancePeriod.Name = "txtClearancePeriod"
        Me.txtClearancePeriod.Size = New System.Drawing.Size(150, 20)
        Me.txtClearancePeriod.TabIndex = 9
        Me.txtClearancePeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtClearancePeriod, "Clearance Period")
        '
        'txtcust_max_inv_limit
        '
        Me.txtcust_max_inv_limit.Location = New System.Drawing.Point(158, 115)
        Me.txtcust_max_inv_limit.MaxLength = 9
        Me.txtcust_max_inv_limit.Name = "txtcust_max_inv_limit"
        Me.txtcust_max_inv_limit.Size = New System.Drawing.Size(150, 20)
        Me.txtcust_max_inv_limit.TabIndex = 17
        Me.txtcust_max_inv_limit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtcust_max_inv_limit, "Max Dispatch Limit ")
        '
        'icmbcust_mkth_anal_id
        '
        Me.icmbcust_mkth_anal_id.BackColor = System.Drawing.Color.Bisque
        Me.icmbcust_mkth_anal_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbcust_mkth_anal_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbcust_mkth_anal_id.ColumnNum = 4
        Me.icmbcust_mkth_anal_id.ColumnWidth = "260;0;0;0"
        Me.icmbcust_mkth_anal_id.DisplayMember = "Text"
        Me.icmbcust_mkth_anal_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbcust_mkth_anal_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbcust_mkth_anal_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbcust_mkth_anal_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbcust_mkth_anal_id.DropDownWidth = 250
        Me.icmbcust_mkth_anal_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbcust_mkth_anal_id.GridLineHorizontal = True
        Me.icmbcust_mkth_anal_id.GridLineVertical = True
        Me.icmbcust_mkth_anal_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbcust_mkth_anal_id.Location = New System.Drawing.Point(156, 79)
        Me.icmbcust_mkth_anal_id.ManagingFastMouseMoving = True
        Me.icmbcust_mkth_anal_id.ManagingFastMouseMovingInterval = 30
        Me.icmbcust_mkth_anal_id.Name = "icmbcust_mkth_anal_id"
        Me.icmbcust_mkth_anal_id.Size = New System.Drawing.Size(150, 21)
        Me.icmbcust_mkth_anal_id.TabIndex = 8
        Me.ToolTipCustomer.SetToolTip(Me.icmbcust_mkth_anal_id, "Territory")
        '
        'icmb3TransporterID
        '
        Me.icmb3TransporterID.BackColor = System.Drawing.SystemColors.Window
        Me.icmb3TransporterID.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmb3TransporterID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmb3TransporterID.ColumnNum = 4
        Me.icmb3TransporterID.ColumnWidth = "300;0;0;0"
        Me.icmb3TransporterID.DisplayMember = "Text"
        Me.icmb3TransporterID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmb3TransporterID.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmb3TransporterID.DropDownForeColor = System.Drawing.Color.Black
        Me.icmb3TransporterID.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmb3TransporterID.DropDownWidth = 320
        Me.icmb3TransporterID.GridLineColor = System.Drawing.Color.LightGray
        Me.icmb3TransporterID.GridLineHorizontal = True
        Me.icmb3TransporterID.GridLineVertical = True
        Me.icmb3TransporterID.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmb3TransporterID.Location = New System.Drawing.Point(158, 140)
        Me.icmb3TransporterID.ManagingFastMouseMoving = True
        Me.icmb3TransporterID.ManagingFastMouseMovingInterval = 30
        Me.icmb3TransporterID.Name = "icmb3TransporterID"
        Me.icmb3TransporterID.Size = New System.Drawing.Size(150, 21)
        Me.icmb3TransporterID.TabIndex = 21
        Me.ToolTipCustomer.SetToolTip(Me.icmb3TransporterID, "Transporter")
        '
        'txtcust_min_desp_limit
        '
        Me.txtcust_min_desp_limit.Location = New System.Drawing.Point(158, 91)
        Me.txtcust_min_desp_limit.MaxLength = 9
        Me.txtcust_min_desp_limit.Name = "txtcust_min_desp_limit"
        Me.txtcust_min_desp_limit.Size = New System.Drawing.Size(150, 20)
        Me.txtcust_min_desp_limit.TabIndex = 13
        Me.txtcust_min_desp_limit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtcust_min_desp_limit, "Min Dispatch Limit ")
        '
        'icmbbstate_id
        '
        Me.icmbbstate_id.BackColor = System.Drawing.Color.Bisque
        Me.icmbbstate_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbbstate_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbbstate_id.ColumnNum = 4
        Me.icmbbstate_id.ColumnWidth = "180;0;0;0"
        Me.icmbbstate_id.DisplayMember = "Text"
        Me.icmbbstate_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbbstate_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbbstate_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbbstate_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbbstate_id.DropDownWidth = 200
        Me.icmbbstate_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbbstate_id.GridLineHorizontal = False
        Me.icmbbstate_id.GridLineVertical = False
        Me.icmbbstate_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbbstate_id.Location = New System.Drawing.Point(98, 112)
        Me.icmbbstate_id.ManagingFastMouseMoving = True
        Me.icmbbstate_id.ManagingFastMouseMovingInterval = 30
        Me.icmbbstate_id.Name = "icmbbstate_id"
        Me.icmbbstate_id.Size = New System.Drawing.Size(180, 21)
        Me.icmbbstate_id.TabIndex = 23
        Me.ToolTipCustomer.SetToolTip(Me.icmbbstate_id, "State")
        '
        'icmbdstate_id
        '
        Me.icmbdstate_id.BackColor = System.Drawing.Color.Bisque
        Me.icmbdstate_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbdstate_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbdstate_id.ColumnNum = 4
        Me.icmbdstate_id.ColumnWidth = "180;0;0;0"
        Me.icmbdstate_id.DisplayMember = "Text"
        Me.icmbdstate_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbdstate_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbdstate_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbdstate_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbdstate_id.DropDownWidth = 200
        Me.icmbdstate_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbdstate_id.GridLineHorizontal = False
        Me.icmbdstate_id.GridLineVertical = False
        Me.icmbdstate_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbdstate_id.Location = New System.Drawing.Point(98, 112)
        Me.icmbdstate_id.ManagingFastMouseMoving = True
        Me.icmbdstate_id.ManagingFastMouseMovingInterval = 30
        Me.icmbdstate_id.Name = "icmbdstate_id"
        Me.icmbdstate_id.Size = New System.Drawing.Size(180, 21)
        Me.icmbdstate_id.TabIndex = 37
        Me.ToolTipCustomer.SetToolTip(Me.icmbdstate_id, "State")
        '
        'icmbtax_base
        '
        Me.icmbtax_base.BackColor = System.Drawing.Color.Bisque
        Me.icmbtax_base.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbtax_base.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbtax_base.ColumnNum = 4
        Me.icmbtax_base.ColumnWidth = "128;0;0;0"
        Me.icmbtax_base.DisplayMember = "Text"
        Me.icmbtax_base.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbtax_base.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbtax_base.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbtax_base.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbtax_base.DropDownWidth = 148
        Me.icmbtax_base.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbtax_base.GridLineHorizontal = False
        Me.icmbtax_base.GridLineVertical = False
        Me.icmbtax_base.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbtax_base.Location = New System.Drawing.Point(98, 137)
        Me.icmbtax_base.ManagingFastMouseMoving = True
        Me.icmbtax_base.ManagingFastMouseMovingInterval = 30
        Me.icmbtax_base.Name = "icmbtax_base"
        Me.icmbtax_base.Size = New System.Drawing.Size(187, 21)
        Me.icmbtax_base.TabIndex = 49
        Me.ToolTipCustomer.SetToolTip(Me.icmbtax_base, "Tax Base")
        '
        'cmbMandatory
        '
        Me.cmbMandatory.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbMandatory.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbMandatory.ColumnNum = 4
        Me.cmbMandatory.ColumnWidth = "128;0;0;0"
        Me.cmbMandatory.DisplayMember = "Text"
        Me.cmbMandatory.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbMandatory.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbMandatory.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbMandatory.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbMandatory.DropDownWidth = 148
        Me.cmbMandatory.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbMandatory.GridLineHorizontal = False
        Me.cmbMandatory.GridLineVertical = False
        Me.cmbMandatory.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbMandatory.Location = New System.Drawing.Point(156, 51)
        Me.cmbMandatory.ManagingFastMouseMoving = True
        Me.cmbMandatory.ManagingFastMouseMovingInterval = 30
        Me.cmbMandatory.Name = "cmbMandatory"
        Me.cmbMandatory.Size = New System.Drawing.Size(150, 21)
        Me.cmbMandatory.TabIndex = 5
        Me.ToolTipCustomer.SetToolTip(Me.cmbMandatory, "Payment Mode")
        '
        'TxtInterest
        '
        Me.TxtInterest.Location = New System.Drawing.Point(156, 161)
        Me.TxtInterest.Name = "TxtInterest"
        Me.TxtInterest.Size = New System.Drawing.Size(150, 20)
        Me.TxtInterest.TabIndex = 14
        Me.TxtInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.TxtInterest, "Interest Percentage")
        '
        'txtBranchName
        '
        Me.txtBranchName.BackColor = System.Drawing.Color.Bisque
        Me.txtBranchName.Location = New System.Drawing.Point(276, 63)
        Me.txtBranchName.MaxLength = 40
        Me.txtBranchName.Name = "txtBranchName"
        Me.txtBranchName.Size = New System.Drawing.Size(94, 20)
        Me.txtBranchName.TabIndex = 3
        Me.ToolTipCustomer.SetToolTip(Me.txtBranchName, "Branch Name")
        '
        'txtBankName
        '
        Me.txtBankName.BackColor = System.Drawing.Color.Bisque
        Me.txtBankName.Location = New System.Drawing.Point(161, 67)
        Me.txtBankName.MaxLength = 40
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(94, 20)
        Me.txtBankName.TabIndex = 2
        Me.ToolTipCustomer.SetToolTip(Me.txtBankName, "Bank Name")
        '
        'txtAccountNo
        '
        Me.txtAccountNo.BackColor = System.Drawing.Color.Bisque
        Me.txtAccountNo.Location = New System.Drawing.Point(44, 69)
        Me.txtAccountNo.MaxLength = 40
        Me.txtAccountNo.Name = "txtAccountNo"
        Me.txtAccountNo.Size = New System.Drawing.Size(94, 20)
        Me.txtAccountNo.TabIndex = 4
        Me.ToolTipCustomer.SetToolTip(Me.txtAccountNo, "Account No")
        '
        'txtacc_id
        '
        Me.txtacc_id.BackColor = System.Drawing.Color.Bisque
        Me.txtacc_id.Location = New System.Drawing.Point(942, 10)
        Me.txtacc_id.Name = "txtacc_id"
        Me.txtacc_id.Size = New System.Drawing.Size(32, 20)
        Me.txtacc_id.TabIndex = 5
        Me.ToolTipCustomer.SetToolTip(Me.txtacc_id, "Document No")
        Me.txtacc_id.Visible = False
        '
        'icmbfgrSmanPool
        '
        Me.icmbfgrSmanPool.BackColor = System.Drawing.Color.Bisque
        Me.icmbfgrSmanPool.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbfgrSmanPool.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbfgrSmanPool.ColumnNum = 4
        Me.icmbfgrSmanPool.ColumnWidth = "128;0;0;0"
        Me.icmbfgrSmanPool.DisplayMember = "Text"
        Me.icmbfgrSmanPool.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbfgrSmanPool.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbfgrSmanPool.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbfgrSmanPool.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbfgrSmanPool.DropDownWidth = 148
        Me.icmbfgrSmanPool.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbfgrSmanPool.GridLineHorizontal = True
        Me.icmbfgrSmanPool.GridLineVertical = True
        Me.icmbfgrSmanPool.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbfgrSmanPool.Location = New System.Drawing.Point(16, 80)
        Me.icmbfgrSmanPool.ManagingFastMouseMoving = True
        Me.icmbfgrSmanPool.ManagingFastMouseMovingInterval = 30
        Me.icmbfgrSmanPool.Name = "icmbfgrSmanPool"
        Me.icmbfgrSmanPool.Size = New System.Drawing.Size(144, 21)
        Me.icmbfgrSmanPool.TabIndex = 1
        Me.ToolTipCustomer.SetToolTip(Me.icmbfgrSmanPool, "SalesMan Name")
        '
        'txtfgrSmanPool
        '
        Me.txtfgrSmanPool.BackColor = System.Drawing.Color.Bisque
        Me.txtfgrSmanPool.Location = New System.Drawing.Point(196, 84)
        Me.txtfgrSmanPool.MaxLength = 5
        Me.txtfgrSmanPool.Name = "txtfgrSmanPool"
        Me.txtfgrSmanPool.Size = New System.Drawing.Size(94, 20)
        Me.txtfgrSmanPool.TabIndex = 2
        Me.txtfgrSmanPool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtfgrSmanPool, "Ratio")
        '
        'txtOctroi
        '
        Me.txtOctroi.Location = New System.Drawing.Point(156, 188)
        Me.txtOctroi.Name = "txtOctroi"
        Me.txtOctroi.Size = New System.Drawing.Size(150, 20)
        Me.txtOctroi.TabIndex = 16
        Me.ToolTipCustomer.SetToolTip(Me.txtOctroi, "Document No")
        Me.txtOctroi.Visible = False
        '
        'txtdurl
        '
        Me.txtdurl.Location = New System.Drawing.Point(378, 164)
        Me.txtdurl.MaxLength = 90
        Me.txtdurl.Name = "txtdurl"
        Me.txtdurl.Size = New System.Drawing.Size(294, 20)
        Me.txtdurl.TabIndex = 42
        Me.ToolTipCustomer.SetToolTip(Me.txtdurl, "URL")
        '
        'txtdfax_no
        '
        Me.txtdfax_no.Location = New System.Drawing.Point(378, 140)
        Me.txtdfax_no.MaxLength = 90
        Me.txtdfax_no.Name = "txtdfax_no"
        Me.txtdfax_no.Size = New System.Drawing.Size(180, 20)
        Me.txtdfax_no.TabIndex = 40
        Me.ToolTipCustomer.SetToolTip(Me.txtdfax_no, "Fax No ")
        '
        'txtdemail_id
        '
        Me.txtdemail_id.Location = New System.Drawing.Point(98, 162)
        Me.txtdemail_id.MaxLength = 90
        Me.txtdemail_id.Name = "txtdemail_id"
        Me.txtdemail_id.Size = New System.Drawing.Size(180, 20)
        Me.txtdemail_id.TabIndex = 41
        Me.ToolTipCustomer.SetToolTip(Me.txtdemail_id, "Email")
        '
        'txtdpin
        '
        Me.txtdpin.BackColor = System.Drawing.Color.Bisque
        Me.txtdpin.Location = New System.Drawing.Point(378, 88)
        Me.txtdpin.MaxLength = 8
        Me.txtdpin.Name = "txtdpin"
        Me.txtdpin.Size = New System.Drawing.Size(88, 20)
        Me.txtdpin.TabIndex = 36
        Me.ToolTipCustomer.SetToolTip(Me.txtdpin, "Pin")
        '
        'txtdtel_no
        '
        Me.txtdtel_no.Location = New System.Drawing.Point(98, 138)
        Me.txtdtel_no.MaxLength = 90
        Me.txtdtel_no.Name = "txtdtel_no"
        Me.txtdtel_no.Size = New System.Drawing.Size(180, 20)
        Me.txtdtel_no.TabIndex = 39
        Me.ToolTipCustomer.SetToolTip(Me.txtdtel_no, "Tel No")
        '
        'txtdcity
        '
        Me.txtdcity.Location = New System.Drawing.Point(98, 87)
        Me.txtdcity.MaxLength = 90
        Me.txtdcity.Name = "txtdcity"
        Me.txtdcity.Size = New System.Drawing.Size(181, 20)
        Me.txtdcity.TabIndex = 35
        Me.ToolTipCustomer.SetToolTip(Me.txtdcity, "City")
        '
        'txtdadd2
        '
        Me.txtdadd2.Location = New System.Drawing.Point(98, 63)
        Me.txtdadd2.MaxLength = 90
        Me.txtdadd2.Name = "txtdadd2"
        Me.txtdadd2.Size = New System.Drawing.Size(366, 20)
        Me.txtdadd2.TabIndex = 34
        Me.ToolTipCustomer.SetToolTip(Me.txtdadd2, "Address")
        '
        'txtdadd1
        '
        Me.txtdadd1.Location = New System.Drawing.Point(98, 39)
        Me.txtdadd1.MaxLength = 90
        Me.txtdadd1.Name = "txtdadd1"
        Me.txtdadd1.Size = New System.Drawing.Size(366, 20)
        Me.txtdadd1.TabIndex = 33
        Me.ToolTipCustomer.SetToolTip(Me.txtdadd1, "Address")
        '
        'txtdperson
        '
        Me.txtdperson.Location = New System.Drawing.Point(98, 16)
        Me.txtdperson.MaxLength = 90
        Me.txtdperson.Name = "txtdperson"
        Me.txtdperson.Size = New System.Drawing.Size(366, 20)
        Me.txtdperson.TabIndex = 31
        Me.ToolTipCustomer.SetToolTip(Me.txtdperson, "Contact Person")
        '
        'txtburl
        '
        Me.txtburl.Location = New System.Drawing.Point(378, 164)
        Me.txtburl.MaxLength = 90
        Me.txtburl.Name = "txtburl"
        Me.txtburl.Size = New System.Drawing.Size(294, 20)
        Me.txtburl.TabIndex = 28
        Me.ToolTipCustomer.SetToolTip(Me.txtburl, "URL")
        '
        'txtbfax_no
        '
        Me.txtbfax_no.Location = New System.Drawing.Point(378, 140)
        Me.txtbfax_no.MaxLength = 90
        Me.txtbfax_no.Name = "txtbfax_no"
        Me.txtbfax_no.Size = New System.Drawing.Size(180, 20)
        Me.txtbfax_no.TabIndex = 26
        Me.ToolTipCustomer.SetToolTip(Me.txtbfax_no, "Fax No")
        '
        'txtbemail_id
        '
        Me.txtbemail_id.Location = New System.Drawing.Point(98, 162)
        Me.txtbemail_id.MaxLength = 90
        Me.txtbemail_id.Name = "txtbemail_id"
        Me.txtbemail_id.Size = New System.Drawing.Size(180, 20)
        Me.txtbemail_id.TabIndex = 27
        Me.ToolTipCustomer.SetToolTip(Me.txtbemail_id, "Email")
        '
        'txtbpin
        '
        Me.txtbpin.BackColor = System.Drawing.Color.Bisque
        Me.txtbpin.Location = New System.Drawing.Point(378, 88)
        Me.txtbpin.MaxLength = 8
        Me.txtbpin.Name = "txtbpin"
        Me.txtbpin.Size = New System.Drawing.Size(88, 20)
        Me.txtbpin.TabIndex = 22
        Me.ToolTipCustomer.SetToolTip(Me.txtbpin, "Pin")
        '
        'txtbtel_no
        '
        Me.txtbtel_no.Location = New System.Drawing.Point(98, 138)
        Me.txtbtel_no.MaxLength = 90
        Me.txtbtel_no.Name = "txtbtel_no"
        Me.txtbtel_no.Size = New System.Drawing.Size(180, 20)
        Me.txtbtel_no.TabIndex = 25
        Me.ToolTipCustomer.SetToolTip(Me.txtbtel_no, "Tel No")
        '
        'txtbcity
        '
        Me.txtbcity.Location = New System.Drawing.Point(98, 87)
        Me.txtbcity.MaxLength = 90
        Me.txtbcity.Name = "txtbcity"
        Me.txtbcity.Size = New System.Drawing.Size(181, 20)
        Me.txtbcity.TabIndex = 21
        Me.ToolTipCustomer.SetToolTip(Me.txtbcity, "City")
        '
        'txtbadd2
        '
        Me.txtbadd2.Location = New System.Drawing.Point(98, 63)
        Me.txtbadd2.MaxLength = 100
        Me.txtbadd2.Name = "txtbadd2"
        Me.txtbadd2.Size = New System.Drawing.Size(366, 20)
        Me.txtbadd2.TabIndex = 20
        Me.ToolTipCustomer.SetToolTip(Me.txtbadd2, "Address")
        '
        'txtbadd1
        '
        Me.txtbadd1.Location = New System.Drawing.Point(98, 39)
        Me.txtbadd1.MaxLength = 90
        Me.txtbadd1.Name = "txtbadd1"
        Me.txtbadd1.Size = New System.Drawing.Size(366, 20)
        Me.txtbadd1.TabIndex = 19
        Me.ToolTipCustomer.SetToolTip(Me.txtbadd1, "Address")
        '
        'txtbperson
        '
        Me.txtbperson.Location = New System.Drawing.Point(98, 16)
        Me.txtbperson.MaxLength = 90
        Me.txtbperson.Name = "txtbperson"
        Me.txtbperson.Size = New System.Drawing.Size(366, 20)
        Me.txtbperson.TabIndex = 17
        Me.ToolTipCustomer.SetToolTip(Me.txtbperson, "Contact Person")
        '
        'txtpan_no
        '
        Me.txtpan_no.Location = New System.Drawing.Point(98, 163)
        Me.txtpan_no.MaxLength = 20
        Me.txtpan_no.Name = "txtpan_no"
        Me.txtpan_no.Size = New System.Drawing.Size(296, 20)
        Me.txtpan_no.TabIndex = 51
        Me.ToolTipCustomer.SetToolTip(Me.txtpan_no, "PAN No")
        '
        'txtcst
        '
        Me.txtcst.BackColor = System.Drawing.Color.Bisque
        Me.txtcst.Location = New System.Drawing.Point(98, 39)
        Me.txtcst.MaxLength = 90
        Me.txtcst.Name = "txtcst"
        Me.txtcst.Size = New System.Drawing.Size(366, 20)
        Me.txtcst.TabIndex = 41
        Me.ToolTipCustomer.SetToolTip(Me.txtcst, "CST")
        '
        'txtlst
        '
        Me.txtlst.BackColor = System.Drawing.Color.Bisque
        Me.txtlst.Location = New System.Drawing.Point(98, 16)
        Me.txtlst.MaxLength = 90
        Me.txtlst.Name = "txtlst"
        Me.txtlst.Size = New System.Drawing.Size(366, 20)
        Me.txtlst.TabIndex = 39
        Me.ToolTipCustomer.SetToolTip(Me.txtlst, "LST")
        '
        'txtTradeDisc
        '
        Me.txtTradeDisc.Location = New System.Drawing.Point(407, 63)
        Me.txtTradeDisc.MaxLength = 9
        Me.txtTradeDisc.Name = "txtTradeDisc"
        Me.txtTradeDisc.Size = New System.Drawing.Size(123, 20)
        Me.txtTradeDisc.TabIndex = 11
        Me.txtTradeDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtTradeDisc, "   ")
        '
        'txtCashDisc
        '
        Me.txtCashDisc.Location = New System.Drawing.Point(407, 38)
        Me.txtCashDisc.MaxLength = 9
        Me.txtCashDisc.Name = "txtCashDisc"
        Me.txtCashDisc.Size = New System.Drawing.Size(123, 20)
        Me.txtCashDisc.TabIndex = 7
        Me.txtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtCashDisc, "Max Dispatch Limit ")
        '
        'icmbBankBook
        '
        Me.icmbBankBook.BackColor = System.Drawing.Color.Bisque
        Me.icmbBankBook.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbBankBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBankBook.ColumnNum = 4
        Me.icmbBankBook.ColumnWidth = "128;0;0;0"
        Me.icmbBankBook.DisplayMember = "Text"
        Me.icmbBankBook.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBankBook.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBankBook.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBankBook.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBankBook.DropDownWidth = 148
        Me.icmbBankBook.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBankBook.GridLineHorizontal = True
        Me.icmbBankBook.GridLineVertical = True
        Me.icmbBankBook.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbBankBook.Location = New System.Drawing.Point(227, -1)
        Me.icmbBankBook.ManagingFastMouseMoving = True
        Me.icmbBankBook.ManagingFastMouseMovingInterval = 30
        Me.icmbBankBook.Name = "icmbBankBook"
        Me.icmbBankBook.Size = New System.Drawing.Size(139, 21)
        Me.icmbBankBook.TabIndex = 5
        Me.ToolTipCustomer.SetToolTip(Me.icmbBankBook, "Bank Book")
        Me.icmbBankBook.Visible = False
        '
        'txtSplDiscPer
        '
        Me.txtSplDiscPer.Location = New System.Drawing.Point(407, 140)
        Me.txtSplDiscPer.MaxLength = 9
        Me.txtSplDiscPer.Name = "txtSplDiscPer"
        Me.txtSplDiscPer.Size = New System.Drawing.Size(123, 20)
        Me.txtSplDiscPer.TabIndex = 23
        Me.txtSplDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtSplDiscPer, "Max Dispatch Limit ")
        '
        'icmbCustSubType
        '
        Me.icmbCustSubType.BackColor = System.Drawing.SystemColors.Window
        Me.icmbCustSubType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbCustSubType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbCustSubType.ColumnNum = 4
        Me.icmbCustSubType.ColumnWidth = "128;0;0;0"
        Me.icmbCustSubType.DisplayMember = "Text"
        Me.icmbCustSubType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbCustSubType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbCustSubType.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbCustSubType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbCustSubType.DropDownWidth = 148
        Me.icmbCustSubType.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbCustSubType.GridLineHorizontal = True
        Me.icmbCustSubType.GridLineVertical = True
        Me.icmbCustSubType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbCustSubType.Location = New System.Drawing.Point(407, 12)
        Me.icmbCustSubType.ManagingFastMouseMoving = True
        Me.icmbCustSubType.ManagingFastMouseMovingInterval = 30
        Me.icmbCustSubType.Name = "icmbCustSubType"
        Me.icmbCustSubType.Size = New System.Drawing.Size(123, 21)
        Me.icmbCustSubType.TabIndex = 3
        Me.ToolTipCustomer.SetToolTip(Me.icmbCustSubType, "Customer Type")
        '
        'flxCustomerList
        '
        Me.flxCustomerList.Location = New System.Drawing.Point(7, 22)
        Me.flxCustomerList.Name = "flxCustomerList"
        Me.flxCustomerList.OcxState = CType(resources.GetObject("flxCustomerList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxCustomerList.Size = New System.Drawing.Size(995, 524)
        Me.flxCustomerList.TabIndex = 2
        Me.ToolTipCustomer.SetToolTip(Me.flxCustomerList, "List Of Order Entries")
        '
        'icmbCust_STax
        '
        Me.icmbCust_STax.BackColor = System.Drawing.SystemColors.Window
        Me.icmbCust_STax.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.icmbCust_STax.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbCust_STax.ColumnNum = 4
        Me.icmbCust_STax.ColumnWidth = "128;0;0;0"
        Me.icmbCust_STax.DisplayMember = "Text"
        Me.icmbCust_STax.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbCust_STax.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbCust_STax.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbCust_STax.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbCust_STax.DropDownWidth = 148
        Me.icmbCust_STax.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbCust_STax.GridLineHorizontal = True
        Me.icmbCust_STax.GridLineVertical = True
        Me.icmbCust_STax.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.icmbCust_STax.Location = New System.Drawing.Point(407, 115)
        Me.icmbCust_STax.ManagingFastMouseMoving = True
        Me.icmbCust_STax.ManagingFastMouseMovingInterval = 30
        Me.icmbCust_STax.Name = "icmbCust_STax"
        Me.icmbCust_STax.Size = New System.Drawing.Size(123, 21)
        Me.icmbCust_STax.TabIndex = 19
        Me.ToolTipCustomer.SetToolTip(Me.icmbCust_STax, "Bank Book")
        '
        'txtbGSTNo
        '
        Me.txtbGSTNo.BackColor = System.Drawing.Color.Bisque
        Me.txtbGSTNo.Location = New System.Drawing.Point(610, 16)
        Me.txtbGSTNo.MaxLength = 50
        Me.txtbGSTNo.Name = "txtbGSTNo"
        Me.txtbGSTNo.Size = New System.Drawing.Size(181, 20)
        Me.txtbGSTNo.TabIndex = 29
        Me.ToolTipCustomer.SetToolTip(Me.txtbGSTNo, "City")
        '
        'txtdGSTNo
        '
        Me.txtdGSTNo.BackColor = System.Drawing.Color.Bisque
        Me.txtdGSTNo.Location = New System.Drawing.Point(610, 16)
        Me.txtdGSTNo.MaxLength = 50
        Me.txtdGSTNo.Name = "txtdGSTNo"
        Me.txtdGSTNo.Size = New System.Drawing.Size(181, 20)
        Me.txtdGSTNo.TabIndex = 43
        Me.ToolTipCustomer.SetToolTip(Me.txtdGSTNo, "City")
        '
        'txtMTMargin
        '
        Me.txtMTMargin.Location = New System.Drawing.Point(407, 164)
        Me.txtMTMargin.MaxLength = 9
        Me.txtMTMargin.Name = "txtMTMargin"
        Me.txtMTMargin.Size = New System.Drawing.Size(123, 20)
        Me.txtMTMargin.TabIndex = 27
        Me.txtMTMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtMTMargin, "MT Margin")
        Me.txtMTMargin.Visible = False
        '
        'txtStckMargin
        '
        Me.txtStckMargin.Location = New System.Drawing.Point(158, 164)
        Me.txtStckMargin.MaxLength = 2
        Me.txtStckMargin.Name = "txtStckMargin"
        Me.txtStckMargin.Size = New System.Drawing.Size(150, 20)
        Me.txtStckMargin.TabIndex = 25
        Me.txtStckMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipCustomer.SetToolTip(Me.txtStckMargin, "Stockist Margin")
        Me.txtStckMargin.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 592)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Location = New System.Drawing.Point(6, 6)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1013, 577)
        Me.sstabMain.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpDetails)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1005, 551)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpDetails
        '
        Me.GrpDetails.Controls.Add(Me.tabCustomerDet)
        Me.GrpDetails.Location = New System.Drawing.Point(6, 52)
        Me.GrpDetails.Name = "GrpDetails"
        Me.GrpDetails.Size = New System.Drawing.Size(990, 492)
        Me.GrpDetails.TabIndex = 1
        Me.GrpDetails.TabStop = False
        '
        'tabCustomerDet
        '
        Me.tabCustomerDet.Controls.Add(Me.General)
        Me.tabCustomerDet.Controls.Add(Me.Address)
        Me.tabCustomerDet.Controls.Add(Me.Registration)
        Me.tabCustomerDet.Controls.Add(Me.tpLegal)
        Me.tabCustomerDet.Controls.Add(Me.tpHierarchy)
        Me.tabCustomerDet.Controls.Add(Me.tpMTMargin)
        Me.tabCustomerDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCustomerDet.ItemSize = New System.Drawing.Size(150, 18)
        Me.tabCustomerDet.Location = New System.Drawing.Point(10, 19)
        Me.tabCustomerDet.Name = "tabCustomerDet"
        Me.tabCustomerDet.SelectedIndex = 0
        Me.tabCustomerDet.Size = New System.Drawing.Size(974, 460)
        Me.tabCustomerDet.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabCustomerDet.TabIndex = 0
        '
        'General
        '
        Me.General.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.General.Controls.Add(Me.GrpGen2)
        Me.General.Controls.Add(Me.GrpGen1)
        Me.General.Location = New System.Drawing.Point(4, 22)
        Me.General.Name = "General"
        Me.General.Size = New System.Drawing.Size(966, 434)
        Me.General.TabIndex = 0
        Me.General.Text = "General"
        '
        'GrpGen2
        '
        Me.GrpGen2.Controls.Add(Me.lblMTMargin)
        Me.GrpGen2.Controls.Add(Me.txtMTMargin)
        Me.GrpGen2.Controls.Add(Me.txtStckMargin)
        Me.GrpGen2.Controls.Add(Me.lblStckMargin)
        Me.GrpGen2.Controls.Add(Me.Label6)
        Me.GrpGen2.Controls.Add(Me.LblTaxOn)
        Me.GrpGen2.Controls.Add(Me.fraBankDetails)
        Me.GrpGen2.Controls.Add(Me.lblCustomerType)
        Me.GrpGen2.Controls.Add(Me.txtCashDisc)
        Me.GrpGen2.Controls.Add(Me.icmb3cust_type_id)
        Me.GrpGen2.Controls.Add(Me.icmbCust_STax)
        Me.GrpGen2.Controls.Add(Me.lblSplDisc)
        Me.GrpGen2.Controls.Add(Me.txtTradeDisc)
        Me.GrpGen2.Controls.Add(Me.lblCashDisc)
        Me.GrpGen2.Controls.Add(Me.chkTaxDiscount)
        Me.GrpGen2.Controls.Add(Me.icmbCustSubType)
        Me.GrpGen2.Controls.Add(Me.txtSplDiscPer)
        Me.GrpGen2.Controls.Add(Me.txtcust_max_inv_limit)
        Me.GrpGen2.Controls.Add(Me.txtcust_min_desp_limit)
        Me.GrpGen2.Controls.Add(Me.lblTradeDisc)
        Me.GrpGen2.Controls.Add(Me.txtClearancePeriod)
        Me.GrpGen2.Controls.Add(Me.lblTransporter)
        Me.GrpGen2.Controls.Add(Me.lblMaxInvValue)
        Me.GrpGen2.Controls.Add(Me.lblMinInvValue)
        Me.GrpGen2.Controls.Add(Me.lblDepositLeadTime)
        Me.GrpGen2.Controls.Add(Me.lblClearancePeriod)
        Me.GrpGen2.Controls.Add(Me.Label2)
        Me.GrpGen2.Controls.Add(Me.icmb3TransporterID)
        Me.GrpGen2.Controls.Add(Me.txtDepositPeriod)
        Me.GrpGen2.Location = New System.Drawing.Point(4, -1)
        Me.GrpGen2.Name = "GrpGen2"
        Me.GrpGen2.Size = New System.Drawing.Size(956, 195)
        Me.GrpGen2.TabIndex = 0
        Me.GrpGen2.TabStop = False
        '
        'lblMTMargin
        '
        Me.lblMTMargin.AutoSize = True
        Me.lblMTMargin.Location = New System.Drawing.Point(313, 167)
        Me.lblMTMargin.Name = "lblMTMargin"
        Me.lblMTMargin.Size = New System.Drawing.Size(75, 13)
        Me.lblMTMargin.TabIndex = 26
        Me.lblMTMargin.Text = "MT Margin % :"
        Me.lblMTMargin.Visible = False
        '
        'lblStckMargin
        '
        Me.lblStckMargin.AutoSize = True
        Me.lblStckMargin.Location = New System.Drawing.Point(12, 167)
        Me.lblStckMargin.Name = "lblStckMargin"
        Me.lblStckMargin.Size = New System.Drawing.Size(91, 13)
        Me.lblStckMargin.TabIndex = 24
        Me.lblStckMargin.Text = "Stockist Margin %"
        Me.lblStckMargin.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(314, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Tax Discount :"
        '
        'LblTaxOn
        '
        Me.LblTaxOn.AutoSize = True
        Me.LblTaxOn.Location = New System.Drawing.Point(314, 118)
        Me.LblTaxOn.Name = "LblTaxOn"
        Me.LblTaxOn.Size = New System.Drawing.Size(48, 13)
        Me.LblTaxOn.TabIndex = 18
        Me.LblTaxOn.Text = "Tax On ."
        '
        'fraBankDetails
        '
        Me.fraBankDetails.Controls.Add(Me.txtBranchName)
        Me.fraBankDetails.Controls.Add(Me.txtBankName)
        Me.fraBankDetails.Controls.Add(Me.txtAccountNo)
        Me.fraBankDetails.Controls.Add(Me.flxBankDetails)
        Me.fraBankDetails.Controls.Add(Me.lblBankBook)
        Me.fraBankDetails.Controls.Add(Me.icmbBankBook)
        Me.fraBankDetails.Location = New System.Drawing.Point(536, 14)
        Me.fraBankDetails.Name = "fraBankDetails"
        Me.fraBankDetails.Size = New System.Drawing.Size(401, 172)
        Me.fraBankDetails.TabIndex = 28
        Me.fraBankDetails.TabStop = False
        Me.fraBankDetails.Text = "Bank Details"
        '
        'flxBankDetails
        '
        Me.flxBankDetails.Location = New System.Drawing.Point(6, 19)
        Me.flxBankDetails.Name = "flxBankDetails"
        Me.flxBankDetails.OcxState = CType(resources.GetObject("flxBankDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxBankDetails.Size = New System.Drawing.Size(388, 147)
        Me.flxBankDetails.TabIndex = 1
        '
        'lblBankBook
        '
        Me.lblBankBook.AutoSize = True
        Me.lblBankBook.Location = New System.Drawing.Point(158, -2)
        Me.lblBankBook.Name = "lblBankBook"
        Me.lblBankBook.Size = New System.Drawing.Size(66, 13)
        Me.lblBankBook.TabIndex = 5
        Me.lblBankBook.Text = "Bank Book :"
        Me.lblBankBook.Visible = False
        '
        'lblCustomerType
        '
        Me.lblCustomerType.AutoSize = True
        Me.lblCustomerType.Location = New System.Drawing.Point(12, 16)
        Me.lblCustomerType.Name = "lblCustomerType"
        Me.lblCustomerType.Size = New System.Drawing.Size(84, 13)
        Me.lblCustomerType.TabIndex = 0
        Me.lblCustomerType.Text = "Customer Type :"
        '
        'lblSplDisc
        '
        Me.lblSplDisc.AutoSize = True
        Me.lblSplDisc.Location = New System.Drawing.Point(314, 143)
        Me.lblSplDisc.Name = "lblSplDisc"
        Me.lblSplDisc.Size = New System.Drawing.Size(63, 13)
        Me.lblSplDisc.TabIndex = 22
        Me.lblSplDisc.Text = "Spl Disc % :"
        '
        'lblCashDisc
        '
        Me.lblCashDisc.AutoSize = True
        Me.lblCashDisc.Location = New System.Drawing.Point(314, 42)
        Me.lblCashDisc.Name = "lblCashDisc"
        Me.lblCashDisc.Size = New System.Drawing.Size(72, 13)
        Me.lblCashDisc.TabIndex = 6
        Me.lblCashDisc.Text = "Cash Disc % :"
        '
        'chkTaxDiscount
        '
        Me.chkTaxDiscount.Location = New System.Drawing.Point(407, 89)
        Me.chkTaxDiscount.Name = "chkTaxDiscount"
        Me.chkTaxDiscount.Size = New System.Drawing.Size(123, 20)
        Me.chkTaxDiscount.TabIndex = 15
        Me.chkTaxDiscount.Visible = False
        '
        'lblTradeDisc
        '
        Me.lblTradeDisc.AutoSize = True
        Me.lblTradeDisc.Location = New System.Drawing.Point(314, 68)
        Me.lblTradeDisc.Name = "lblTradeDisc"
        Me.lblTradeDisc.Size = New System.Drawing.Size(76, 13)
        Me.lblTradeDisc.TabIndex = 10
        Me.lblTradeDisc.Text = "Trade Disc % :"
        '
        'lblTransporter
        '
        Me.lblTransporter.AutoSize = True
        Me.lblTransporter.Location = New System.Drawing.Point(12, 142)
        Me.lblTransporter.Name = "lblTransporter"
        Me.lblTransporter.Size = New System.Drawing.Size(67, 13)
        Me.lblTransporter.TabIndex = 20
        Me.lblTransporter.Text = "Transporter :"
        '
        'lblMaxInvValue
        '
        Me.lblMaxInvValue.AutoSize = True
        Me.lblMaxInvValue.Location = New System.Drawing.Point(12, 118)
        Me.lblMaxInvValue.Name = "lblMaxInvValue"
        Me.lblMaxInvValue.Size = New System.Drawing.Size(134, 13)
        Me.lblMaxInvValue.TabIndex = 16
        Me.lblMaxInvValue.Text = "Max. Despatch. Limit (Rs) :"
        '
        'lblMinInvValue
        '
        Me.lblMinInvValue.AutoSize = True
        Me.lblMinInvValue.Location = New System.Drawing.Point(12, 94)
        Me.lblMinInvValue.Name = "lblMinInvValue"
        Me.lblMinInvValue.Size = New System.Drawing.Size(125, 13)
        Me.lblMinInvValue.TabIndex = 12
        Me.lblMinInvValue.Text = "Min Despatch Limit (Rs) :"
        '
        'lblDepositLeadTime
        '
        Me.lblDepositLeadTime.AutoSize = True
        Me.lblDepositLeadTime.Location = New System.Drawing.Point(12, 42)
        Me.lblDepositLeadTime.Name = "lblDepositLeadTime"
        Me.lblDepositLeadTime.Size = New System.Drawing.Size(135, 13)
        Me.lblDepositLeadTime.TabIndex = 4
        Me.lblDepositLeadTime.Text = "Deposit Lead Time (Days) :"
        '
        'lblClearancePeriod
        '
        Me.lblClearancePeriod.AutoSize = True
        Me.lblClearancePeriod.Location = New System.Drawing.Point(12, 68)
        Me.lblClearancePeriod.Name = "lblClearancePeriod"
        Me.lblClearancePeriod.Size = New System.Drawing.Size(127, 13)
        Me.lblClearancePeriod.TabIndex = 8
        Me.lblClearancePeriod.Text = "Clearance Period (Days) :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(314, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cust. Sub Type :"
        '
        'GrpGen1
        '
        Me.GrpGen1.Controls.Add(Me.fraFieldOfficerDetails)
        Me.GrpGen1.Controls.Add(Me.lblInterest)
        Me.GrpGen1.Controls.Add(Me.LblOverDueInterest)
        Me.GrpGen1.Controls.Add(Me.lblMkthAtrb)
        Me.GrpGen1.Controls.Add(Me.TxtInterest)
        Me.GrpGen1.Controls.Add(Me.LblOctroi)
        Me.GrpGen1.Controls.Add(Me.icmbcust_mkth_anal_id)
        Me.GrpGen1.Controls.Add(Me.ChkIsActive)
        Me.GrpGen1.Controls.Add(Me.txtOctroi)
        Me.GrpGen1.Controls.Add(Me.cmdTeamDataView)
        Me.GrpGen1.Controls.Add(Me.icmbTeam)
        Me.GrpGen1.Controls.Add(Me.lblteam)
        Me.GrpGen1.Controls.Add(Me.LblChequeMandatory)
        Me.GrpGen1.Controls.Add(Me.cmbMandatory)
        Me.GrpGen1.Controls.Add(Me.txtcust_credit_limit)
        Me.GrpGen1.Controls.Add(Me.lblCreditLimit)
        Me.GrpGen1.Controls.Add(Me.txtcust_credit_days)
        Me.GrpGen1.Controls.Add(Me.lblCreditPeriod)
        Me.GrpGen1.Location = New System.Drawing.Point(6, 206)
        Me.GrpGen1.Name = "GrpGen1"
        Me.GrpGen1.Size = New System.Drawing.Size(956, 220)
        Me.GrpGen1.TabIndex = 1
        Me.GrpGen1.TabStop = False
        '
        'fraFieldOfficerDetails
        '
        Me.fraFieldOfficerDetails.Controls.Add(Me.txtfgrSmanPool)
        Me.fraFieldOfficerDetails.Controls.Add(Me.icmbfgrSmanPool)
        Me.fraFieldOfficerDetails.Controls.Add(Me.fgrSmanPool)
        Me.fraFieldOfficerDetails.Location = New System.Drawing.Point(439, 19)
        Me.fraFieldOfficerDetails.Name = "fraFieldOfficerDetails"
        Me.fraFieldOfficerDetails.Size = New System.Drawing.Size(509, 199)
        Me.fraFieldOfficerDetails.TabIndex = 17
        Me.fraFieldOfficerDetails.TabStop = False
        Me.fraFieldOfficerDetails.Text = "Field Officers"
        '
        'fgrSmanPool
        '
        Me.fgrSmanPool.Location = New System.Drawing.Point(6, 15)
        Me.fgrSmanPool.Name = "fgrSmanPool"
        Me.fgrSmanPool.OcxState = CType(resources.GetObject("fgrSmanPool.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgrSmanPool.Size = New System.Drawing.Size(496, 180)
        Me.fgrSmanPool.TabIndex = 0
        '
        'lblInterest
        '
        Me.lblInterest.AutoSize = True
        Me.lblInterest.Location = New System.Drawing.Point(312, 60)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(56, 13)
        Me.lblInterest.TabIndex = 6
        Me.lblInterest.Text = "Mktg Atrb:"
        '
        'LblOverDueInterest
        '
        Me.LblOverDueInterest.AutoSize = True
        Me.LblOverDueInterest.Location = New System.Drawing.Point(7, 160)
        Me.LblOverDueInterest.Name = "LblOverDueInterest"
        Me.LblOverDueInterest.Size = New System.Drawing.Size(92, 13)
        Me.LblOverDueInterest.TabIndex = 13
        Me.LblOverDueInterest.Text = "Overdue Interest ."
        '
        'lblMkthAtrb
        '
        Me.lblMkthAtrb.AutoSize = True
        Me.lblMkthAtrb.Location = New System.Drawing.Point(7, 82)
        Me.lblMkthAtrb.Name = "lblMkthAtrb"
        Me.lblMkthAtrb.Size = New System.Drawing.Size(51, 13)
        Me.lblMkthAtrb.TabIndex = 7
        Me.lblMkthAtrb.Text = "Territory :"
        '
        'LblOctroi
        '
        Me.LblOctroi.AutoSize = True
        Me.LblOctroi.Location = New System.Drawing.Point(7, 186)
        Me.LblOctroi.Name = "LblOctroi"
        Me.LblOctroi.Size = New System.Drawing.Size(41, 13)
        Me.LblOctroi.TabIndex = 15
        Me.LblOctroi.Text = "Octroi ."
        Me.LblOctroi.Visible = False
        '
        'ChkIsActive
        '
        Me.ChkIsActive.Checked = True
        Me.ChkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkIsActive.Location = New System.Drawing.Point(380, 21)
        Me.ChkIsActive.Name = "ChkIsActive"
        Me.ChkIsActive.Size = New System.Drawing.Size(59, 23)
        Me.ChkIsActive.TabIndex = 3
        Me.ChkIsActive.Text = "Active"
        '
        'cmdTeamDataView
        '
        Me.cmdTeamDataView.Location = New System.Drawing.Point(307, 21)
        Me.cmdTeamDataView.Name = "cmdTeamDataView"
        Me.cmdTeamDataView.Size = New System.Drawing.Size(68, 23)
        Me.cmdTeamDataView.TabIndex = 2
        Me.cmdTeamDataView.Text = "View"
        '
        'lblteam
        '
        Me.lblteam.AutoSize = True
        Me.lblteam.Location = New System.Drawing.Point(7, 30)
        Me.lblteam.Name = "lblteam"
        Me.lblteam.Size = New System.Drawing.Size(34, 13)
        Me.lblteam.TabIndex = 0
        Me.lblteam.Text = "Team"
        '
        'LblChequeMandatory
        '
        Me.LblChequeMandatory.Location = New System.Drawing.Point(7, 56)
        Me.LblChequeMandatory.Name = "LblChequeMandatory"
        Me.LblChequeMandatory.Size = New System.Drawing.Size(84, 13)
        Me.LblChequeMandatory.TabIndex = 4
        Me.LblChequeMandatory.Text = "Payment Mode"
        '
        'lblCreditLimit
        '
        Me.lblCreditLimit.AutoSize = True
        Me.lblCreditLimit.Location = New System.Drawing.Point(7, 108)
        Me.lblCreditLimit.Name = "lblCreditLimit"
        Me.lblCreditLimit.Size = New System.Drawing.Size(64, 13)
        Me.lblCreditLimit.TabIndex = 9
        Me.lblCreditLimit.Text = "Credit Limit :"
        '
        'lblCreditPeriod
        '
        Me.lblCreditPeriod.AutoSize = True
        Me.lblCreditPeriod.Location = New System.Drawing.Point(7, 135)
        Me.lblCreditPeriod.Name = "lblCreditPeriod"
        Me.lblCreditPeriod.Size = New System.Drawing.Size(73, 13)
        Me.lblCreditPeriod.TabIndex = 11
        Me.lblCreditPeriod.Text = "Credit Period :"
        '
        'Address
        '
        Me.Address.Controls.Add(Me.GrpDelivery)
        Me.Address.Controls.Add(Me.GrpBusiness)
        Me.Address.Location = New System.Drawing.Point(4, 22)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(966, 434)
        Me.Address.TabIndex = 1
        Me.Address.Text = "Address"
        '
        'GrpDelivery
        '
        Me.GrpDelivery.Controls.Add(Me.Label26)
        Me.GrpDelivery.Controls.Add(Me.TxtdDistance)
        Me.GrpDelivery.Controls.Add(Me.CmbdGSTType)
        Me.GrpDelivery.Controls.Add(Me.Label12)
        Me.GrpDelivery.Controls.Add(Me.Label16)
        Me.GrpDelivery.Controls.Add(Me.txtdGSTNo)
        Me.GrpDelivery.Controls.Add(Me.lbldCMSCity)
        Me.GrpDelivery.Controls.Add(Me.Label22)
        Me.GrpDelivery.Controls.Add(Me.cmbdCity)
        Me.GrpDelivery.Controls.Add(Me.txtdurl)
        Me.GrpDelivery.Controls.Add(Me.Label23)
        Me.GrpDelivery.Controls.Add(Me.txtdfax_no)
        Me.GrpDelivery.Controls.Add(Me.Label24)
        Me.GrpDelivery.Controls.Add(Me.txtdemail_id)
        Me.GrpDelivery.Controls.Add(Me.Label25)
        Me.GrpDelivery.Controls.Add(Me.txtdpin)
        Me.GrpDelivery.Controls.Add(Me.icmbdstate_id)
        Me.GrpDelivery.Controls.Add(Me.LblState2)
        Me.GrpDelivery.Controls.Add(Me.Label27)
        Me.GrpDelivery.Controls.Add(Me.txtdtel_no)
        Me.GrpDelivery.Controls.Add(Me.lbldcity)
        Me.GrpDelivery.Controls.Add(Me.txtdcity)
        Me.GrpDelivery.Controls.Add(Me.txtdadd2)
        Me.GrpDelivery.Controls.Add(Me.Label29)
        Me.GrpDelivery.Controls.Add(Me.txtdadd1)
        Me.GrpDelivery.Controls.Add(Me.chkBillToDestination)
        Me.GrpDelivery.Controls.Add(Me.Label30)
        Me.GrpDelivery.Controls.Add(Me.txtdperson)
        Me.GrpDelivery.Location = New System.Drawing.Point(5, 200)
        Me.GrpDelivery.Name = "GrpDelivery"
        Me.GrpDelivery.Size = New System.Drawing.Size(956, 188)
        Me.GrpDelivery.TabIndex = 1
        Me.GrpDelivery.TabStop = False
        Me.GrpDelivery.Text = "Delivery"
        '
        'CmbdGSTType
        '
        Me.CmbdGSTType.BackColor = System.Drawing.Color.Bisque
        Me.CmbdGSTType.FormattingEnabled = True
        Me.CmbdGSTType.Location = New System.Drawing.Point(610, 39)
        Me.CmbdGSTType.Name = "CmbdGSTType"
        Me.CmbdGSTType.Size = New System.Drawing.Size(181, 21)
        Me.CmbdGSTType.TabIndex = 44
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(545, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "GST Type  "
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(545, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 17)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "GST No "
        '
        'lbldCMSCity
        '
        Me.lbldCMSCity.Location = New System.Drawing.Point(290, 118)
        Me.lbldCMSCity.Name = "lbldCMSCity"
        Me.lbldCMSCity.Size = New System.Drawing.Size(84, 14)
        Me.lbldCMSCity.TabIndex = 40
        Me.lbldCMSCity.Text = "City"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(290, 166)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 14)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "URL"
        '
        'cmbdCity
        '
        Me.cmbdCity.FormattingEnabled = True
        Me.cmbdCity.Location = New System.Drawing.Point(378, 114)
        Me.cmbdCity.Name = "cmbdCity"
        Me.cmbdCity.Size = New System.Drawing.Size(180, 21)
        Me.cmbdCity.TabIndex = 38
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(290, 142)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(84, 14)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "Fax No"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 164)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(84, 14)
        Me.Label24.TabIndex = 32
        Me.Label24.Text = "Email"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(290, 92)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 14)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Pin"
        '
        'LblState2
        '
        Me.LblState2.AutoSize = True
        Me.LblState2.Location = New System.Drawing.Point(8, 116)
        Me.LblState2.Name = "LblState2"
        Me.LblState2.Size = New System.Drawing.Size(32, 13)
        Me.LblState2.TabIndex = 27
        Me.LblState2.Text = "State"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 140)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(84, 14)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Tel No"
        '
        'lbldcity
        '
        Me.lbldcity.Location = New System.Drawing.Point(8, 90)
        Me.lbldcity.Name = "lbldcity"
        Me.lbldcity.Size = New System.Drawing.Size(84, 14)
        Me.lbldcity.TabIndex = 8
        Me.lbldcity.Text = "City"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 42)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(84, 14)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Address"
        '
        'chkBillToDestination
        '
        Me.chkBillToDestination.Location = New System.Drawing.Point(470, 16)
        Me.chkBillToDestination.Name = "chkBillToDestination"
        Me.chkBillToDestination.Size = New System.Drawing.Size(69, 24)
        Me.chkBillToDestination.TabIndex = 32
        Me.chkBillToDestination.Text = "Bill To"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(84, 14)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Contact Person"
        '
        'GrpBusiness
        '
        Me.GrpBusiness.Controls.Add(Me.Label17)
        Me.GrpBusiness.Controls.Add(Me.TxtbDistance)
        Me.GrpBusiness.Controls.Add(Me.CmbbGSTType)
        Me.GrpBusiness.Controls.Add(Me.Label11)
        Me.GrpBusiness.Controls.Add(Me.Label10)
        Me.GrpBusiness.Controls.Add(Me.txtbGSTNo)
        Me.GrpBusiness.Controls.Add(Me.lblbCMSCity)
        Me.GrpBusiness.Controls.Add(Me.cmbbCity)
        Me.GrpBusiness.Controls.Add(Me.Label20)
        Me.GrpBusiness.Controls.Add(Me.txtburl)
        Me.GrpBusiness.Controls.Add(Me.Label21)
        Me.GrpBusiness.Controls.Add(Me.txtbfax_no)
        Me.GrpBusiness.Controls.Add(Me.Label19)
        Me.GrpBusiness.Controls.Add(Me.txtbemail_id)
        Me.GrpBusiness.Controls.Add(Me.Label18)
        Me.GrpBusiness.Controls.Add(Me.txtbpin)
        Me.GrpBusiness.Controls.Add(Me.icmbbstate_id)
        Me.GrpBusiness.Controls.Add(Me.LblState1)
        Me.GrpBusiness.Controls.Add(Me.Label15)
        Me.GrpBusiness.Controls.Add(Me.txtbtel_no)
        Me.GrpBusiness.Controls.Add(Me.lblCity)
        Me.GrpBusiness.Controls.Add(Me.txtbcity)
        Me.GrpBusiness.Controls.Add(Me.txtbadd2)
        Me.GrpBusiness.Controls.Add(Me.Label14)
        Me.GrpBusiness.Controls.Add(Me.txtbadd1)
        Me.GrpBusiness.Controls.Add(Me.chkBillToBusiness)
        Me.GrpBusiness.Controls.Add(Me.Label13)
        Me.GrpBusiness.Controls.Add(Me.txtbperson)
        Me.GrpBusiness.Location = New System.Drawing.Point(4, 4)
        Me.GrpBusiness.Name = "GrpBusiness"
        Me.GrpBusiness.Size = New System.Drawing.Size(956, 188)
        Me.GrpBusiness.TabIndex = 0
        Me.GrpBusiness.TabStop = False
        Me.GrpBusiness.Text = "Business"
        '
        'CmbbGSTType
        '
        Me.CmbbGSTType.BackColor = System.Drawing.Color.Bisque
        Me.CmbbGSTType.FormattingEnabled = True
        Me.CmbbGSTType.Location = New System.Drawing.Point(610, 40)
        Me.CmbbGSTType.Name = "CmbbGSTType"
        Me.CmbbGSTType.Size = New System.Drawing.Size(181, 21)
        Me.CmbbGSTType.TabIndex = 30
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(545, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "GST Type  "
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(545, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 17)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "GST No "
        '
        'lblbCMSCity
        '
        Me.lblbCMSCity.Location = New System.Drawing.Point(288, 117)
        Me.lblbCMSCity.Name = "lblbCMSCity"
        Me.lblbCMSCity.Size = New System.Drawing.Size(84, 14)
        Me.lblbCMSCity.TabIndex = 38
        Me.lblbCMSCity.Text = "City"
        '
        'cmbbCity
        '
        Me.cmbbCity.FormattingEnabled = True
        Me.cmbbCity.Location = New System.Drawing.Point(378, 113)
        Me.cmbbCity.Name = "cmbbCity"
        Me.cmbbCity.Size = New System.Drawing.Size(180, 21)
        Me.cmbbCity.TabIndex = 24
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(288, 166)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 14)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "URL"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(288, 142)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 14)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "Fax No"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 164)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 14)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Email"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(288, 92)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 14)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "Pin"
        '
        'LblState1
        '
        Me.LblState1.AutoSize = True
        Me.LblState1.Location = New System.Drawing.Point(8, 116)
        Me.LblState1.Name = "LblState1"
        Me.LblState1.Size = New System.Drawing.Size(32, 13)
        Me.LblState1.TabIndex = 27
        Me.LblState1.Text = "State"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 140)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(84, 14)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Tel No"
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(8, 90)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(84, 14)
        Me.lblCity.TabIndex = 8
        Me.lblCity.Text = "City"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 14)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Address"
        '
        'chkBillToBusiness
        '
        Me.chkBillToBusiness.Checked = True
        Me.chkBillToBusiness.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBillToBusiness.Location = New System.Drawing.Point(470, 16)
        Me.chkBillToBusiness.Name = "chkBillToBusiness"
        Me.chkBillToBusiness.Size = New System.Drawing.Size(69, 24)
        Me.chkBillToBusiness.TabIndex = 18
        Me.chkBillToBusiness.Text = "Bill To"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 14)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Contact Person"
        '
        'Registration
        '
        Me.Registration.Controls.Add(Me.GrpTaxDetails)
        Me.Registration.Controls.Add(Me.GrpRegistration)
        Me.Registration.Location = New System.Drawing.Point(4, 22)
        Me.Registration.Name = "Registration"
        Me.Registration.Size = New System.Drawing.Size(966, 434)
        Me.Registration.TabIndex = 2
        Me.Registration.Text = "Registration"
        '
        'GrpTaxDetails
        '
        Me.GrpTaxDetails.Controls.Add(Me.chkTaxonFree)
        Me.GrpTaxDetails.Controls.Add(Me.ChkTaxOnMRP)
        Me.GrpTaxDetails.Controls.Add(Me.RdbOther)
        Me.GrpTaxDetails.Controls.Add(Me.RdbTaxOnMaster)
        Me.GrpTaxDetails.Location = New System.Drawing.Point(6, 295)
        Me.GrpTaxDetails.Name = "GrpTaxDetails"
        Me.GrpTaxDetails.Size = New System.Drawing.Size(212, 108)
        Me.GrpTaxDetails.TabIndex = 2
        Me.GrpTaxDetails.TabStop = False
        Me.GrpTaxDetails.Text = "Tax Details"
        '
        'chkTaxonFree
        '
        Me.chkTaxonFree.AutoSize = True
        Me.chkTaxonFree.Location = New System.Drawing.Point(108, 73)
        Me.chkTaxonFree.Name = "chkTaxonFree"
        Me.chkTaxonFree.Size = New System.Drawing.Size(83, 17)
        Me.chkTaxonFree.TabIndex = 3
        Me.chkTaxonFree.Text = "Tax on Free"
        Me.chkTaxonFree.UseVisualStyleBackColor = True
        '
        'ChkTaxOnMRP
        '
        Me.ChkTaxOnMRP.AutoSize = True
        Me.ChkTaxOnMRP.Location = New System.Drawing.Point(108, 50)
        Me.ChkTaxOnMRP.Name = "ChkTaxOnMRP"
        Me.ChkTaxOnMRP.Size = New System.Drawing.Size(86, 17)
        Me.ChkTaxOnMRP.TabIndex = 2
        Me.ChkTaxOnMRP.Text = "Tax on MRP"
        Me.ChkTaxOnMRP.UseVisualStyleBackColor = True
        '
        'RdbOther
        '
        Me.RdbOther.AutoSize = True
        Me.RdbOther.Location = New System.Drawing.Point(16, 50)
        Me.RdbOther.Name = "RdbOther"
        Me.RdbOther.Size = New System.Drawing.Size(51, 17)
        Me.RdbOther.TabIndex = 1
        Me.RdbOther.Text = "Other"
        Me.RdbOther.UseVisualStyleBackColor = True
        '
        'RdbTaxOnMaster
        '
        Me.RdbTaxOnMaster.AutoSize = True
        Me.RdbTaxOnMaster.Checked = True
        Me.RdbTaxOnMaster.Location = New System.Drawing.Point(16, 19)
        Me.RdbTaxOnMaster.Name = "RdbTaxOnMaster"
        Me.RdbTaxOnMaster.Size = New System.Drawing.Size(104, 17)
        Me.RdbTaxOnMaster.TabIndex = 0
        Me.RdbTaxOnMaster.TabStop = True
        Me.RdbTaxOnMaster.Text = "Tax From Master"
        Me.RdbTaxOnMaster.UseVisualStyleBackColor = True
        '
        'GrpRegistration
        '
        Me.GrpRegistration.Controls.Add(Me.Label1)
        Me.GrpRegistration.Controls.Add(Me.DtpDln3validDate)
        Me.GrpRegistration.Controls.Add(Me.Label45)
        Me.GrpRegistration.Controls.Add(Me.DtpDln2validDate)
        Me.GrpRegistration.Controls.Add(Me.Label44)
        Me.GrpRegistration.Controls.Add(Me.DtpDln1validDate)
        Me.GrpRegistration.Controls.Add(Me.Label43)
        Me.GrpRegistration.Controls.Add(Me.DtpCstValidDate)
        Me.GrpRegistration.Controls.Add(Me.Label42)
        Me.GrpRegistration.Controls.Add(Me.DtpLstValidDate)
        Me.GrpRegistration.Controls.Add(Me.icmbtax_base)
        Me.GrpRegistration.Controls.Add(Me.Label34)
        Me.GrpRegistration.Controls.Add(Me.txtrange)
        Me.GrpRegistration.Controls.Add(Me.Label41)
        Me.GrpRegistration.Controls.Add(Me.txtce_division)
        Me.GrpRegistration.Controls.Add(Me.Label40)
        Me.GrpRegistration.Controls.Add(Me.Label31)
        Me.GrpRegistration.Controls.Add(Me.txtce_no)
        Me.GrpRegistration.Controls.Add(Me.Label32)
        Me.GrpRegistration.Controls.Add(Me.txtpan_no)
        Me.GrpRegistration.Controls.Add(Me.txtdln2)
        Me.GrpRegistration.Controls.Add(Me.Label35)
        Me.GrpRegistration.Controls.Add(Me.LblTaxBase)
        Me.GrpRegistration.Controls.Add(Me.Label37)
        Me.GrpRegistration.Controls.Add(Me.txtDln1)
        Me.GrpRegistration.Controls.Add(Me.txtdln)
        Me.GrpRegistration.Controls.Add(Me.Label38)
        Me.GrpRegistration.Controls.Add(Me.txtcst)
        Me.GrpRegistration.Controls.Add(Me.Label39)
        Me.GrpRegistration.Controls.Add(Me.txtlst)
        Me.GrpRegistration.Location = New System.Drawing.Point(2, 2)
        Me.GrpRegistration.Name = "GrpRegistration"
        Me.GrpRegistration.Size = New System.Drawing.Size(956, 284)
        Me.GrpRegistration.TabIndex = 1
        Me.GrpRegistration.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(498, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 14)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Valid UpTo"
        '
        'DtpDln3validDate
        '
        Me.DtpDln3validDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpDln3validDate.Location = New System.Drawing.Point(592, 112)
        Me.DtpDln3validDate.Name = "DtpDln3validDate"
        Me.DtpDln3validDate.ShowCheckBox = True
        Me.DtpDln3validDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpDln3validDate.TabIndex = 48
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(498, 90)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(84, 14)
        Me.Label45.TabIndex = 51
        Me.Label45.Text = "Valid UpTo"
        '
        'DtpDln2validDate
        '
        Me.DtpDln2validDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpDln2validDate.Location = New System.Drawing.Point(592, 87)
        Me.DtpDln2validDate.Name = "DtpDln2validDate"
        Me.DtpDln2validDate.ShowCheckBox = True
        Me.DtpDln2validDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpDln2validDate.TabIndex = 46
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(498, 66)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(84, 14)
        Me.Label44.TabIndex = 49
        Me.Label44.Text = "Valid UpTo"
        '
        'DtpDln1validDate
        '
        Me.DtpDln1validDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpDln1validDate.Location = New System.Drawing.Point(592, 63)
        Me.DtpDln1validDate.Name = "DtpDln1validDate"
        Me.DtpDln1validDate.ShowCheckBox = True
        Me.DtpDln1validDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpDln1validDate.TabIndex = 44
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(498, 42)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(84, 14)
        Me.Label43.TabIndex = 47
        Me.Label43.Text = "Valid UpTo"
        '
        'DtpCstValidDate
        '
        Me.DtpCstValidDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpCstValidDate.Location = New System.Drawing.Point(592, 39)
        Me.DtpCstValidDate.Name = "DtpCstValidDate"
        Me.DtpCstValidDate.ShowCheckBox = True
        Me.DtpCstValidDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpCstValidDate.TabIndex = 42
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(498, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(84, 14)
        Me.Label42.TabIndex = 45
        Me.Label42.Text = "Valid UpTo"
        '
        'DtpLstValidDate
        '
        Me.DtpLstValidDate.CustomFormat = ""
        Me.DtpLstValidDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpLstValidDate.Location = New System.Drawing.Point(592, 16)
        Me.DtpLstValidDate.Name = "DtpLstValidDate"
        Me.DtpLstValidDate.ShowCheckBox = True
        Me.DtpLstValidDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpLstValidDate.TabIndex = 40
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(6, 239)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(84, 14)
        Me.Label34.TabIndex = 41
        Me.Label34.Text = "Range"
        '
        'txtrange
        '
        Me.txtrange.Location = New System.Drawing.Point(98, 237)
        Me.txtrange.MaxLength = 20
        Me.txtrange.Name = "txtrange"
        Me.txtrange.Size = New System.Drawing.Size(294, 20)
        Me.txtrange.TabIndex = 54
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(6, 215)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(84, 14)
        Me.Label41.TabIndex = 39
        Me.Label41.Text = "CE Division"
        '
        'txtce_division
        '
        Me.txtce_division.Location = New System.Drawing.Point(98, 213)
        Me.txtce_division.MaxLength = 20
        Me.txtce_division.Name = "txtce_division"
        Me.txtce_division.Size = New System.Drawing.Size(180, 20)
        Me.txtce_division.TabIndex = 53
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(6, 66)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(84, 14)
        Me.Label40.TabIndex = 37
        Me.Label40.Text = "DL No 1"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(6, 191)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(84, 14)
        Me.Label31.TabIndex = 36
        Me.Label31.Text = "Central Excise No"
        '
        'txtce_no
        '
        Me.txtce_no.Location = New System.Drawing.Point(98, 189)
        Me.txtce_no.MaxLength = 20
        Me.txtce_no.Name = "txtce_no"
        Me.txtce_no.Size = New System.Drawing.Size(294, 20)
        Me.txtce_no.TabIndex = 52
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(6, 167)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(84, 14)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "PAN No"
        '
        'txtdln2
        '
        Me.txtdln2.BackColor = System.Drawing.SystemColors.Window
        Me.txtdln2.Location = New System.Drawing.Point(98, 112)
        Me.txtdln2.MaxLength = 90
        Me.txtdln2.Name = "txtdln2"
        Me.txtdln2.Size = New System.Drawing.Size(366, 20)
        Me.txtdln2.TabIndex = 47
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 112)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 13)
        Me.Label35.TabIndex = 27
        Me.Label35.Text = "DL No 3"
        '
        'LblTaxBase
        '
        Me.LblTaxBase.Location = New System.Drawing.Point(6, 140)
        Me.LblTaxBase.Name = "LblTaxBase"
        Me.LblTaxBase.Size = New System.Drawing.Size(84, 14)
        Me.LblTaxBase.TabIndex = 10
        Me.LblTaxBase.Text = "Tax Base"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 90)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 14)
        Me.Label37.TabIndex = 8
        Me.Label37.Text = "DL No 2"
        '
        'txtDln1
        '
        Me.txtDln1.BackColor = System.Drawing.Color.Bisque
        Me.txtDln1.Location = New System.Drawing.Point(98, 87)
        Me.txtDln1.MaxLength = 90
        Me.txtDln1.Name = "txtDln1"
        Me.txtDln1.Size = New System.Drawing.Size(366, 20)
        Me.txtDln1.TabIndex = 45
        '
        'txtdln
        '
        Me.txtdln.BackColor = System.Drawing.Color.Bisque
        Me.txtdln.Location = New System.Drawing.Point(98, 63)
        Me.txtdln.MaxLength = 90
        Me.txtdln.Name = "txtdln"
        Me.txtdln.Size = New System.Drawing.Size(366, 20)
        Me.txtdln.TabIndex = 43
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(6, 42)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(84, 14)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "CST"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(6, 18)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(84, 14)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "LST "
        '
        'tpLegal
        '
        Me.tpLegal.BackColor = System.Drawing.SystemColors.Control
        Me.tpLegal.Controls.Add(Me.GroupBox3)
        Me.tpLegal.Controls.Add(Me.GroupBox1)
        Me.tpLegal.Location = New System.Drawing.Point(4, 22)
        Me.tpLegal.Name = "tpLegal"
        Me.tpLegal.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLegal.Size = New System.Drawing.Size(966, 434)
        Me.tpLegal.TabIndex = 3
        Me.tpLegal.Text = "Legal"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgrdDetails)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 142)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(947, 286)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'dgrdDetails
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgrdDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdDetails.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgrdDetails.Location = New System.Drawing.Point(9, 16)
        Me.dgrdDetails.Name = "dgrdDetails"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdDetails.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgrdDetails.Size = New System.Drawing.Size(931, 262)
        Me.dgrdDetails.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TXTEMAILID)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TXTTEL_NO2)
        Me.GroupBox1.Controls.Add(Me.TXTTEL_NO1)
        Me.GroupBox1.Controls.Add(Me.TXTADDRESS2)
        Me.GroupBox1.Controls.Add(Me.TXTADDRESS1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TXTCUTOMERNAME)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CMBCUSTOMERTYPE)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmdLegalAddtolist)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(947, 131)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(490, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Tel No  2              :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(490, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Tel No  1              :"
        '
        'TXTEMAILID
        '
        Me.TXTEMAILID.BackColor = System.Drawing.Color.White
        Me.TXTEMAILID.Location = New System.Drawing.Point(114, 98)
        Me.TXTEMAILID.MaxLength = 500
        Me.TXTEMAILID.Name = "TXTEMAILID"
        Me.TXTEMAILID.Size = New System.Drawing.Size(366, 20)
        Me.TXTEMAILID.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Email ID                :"
        '
        'TXTTEL_NO2
        '
        Me.TXTTEL_NO2.Location = New System.Drawing.Point(592, 73)
        Me.TXTTEL_NO2.MaxLength = 90
        Me.TXTTEL_NO2.Name = "TXTTEL_NO2"
        Me.TXTTEL_NO2.Size = New System.Drawing.Size(180, 20)
        Me.TXTTEL_NO2.TabIndex = 5
        '
        'TXTTEL_NO1
        '
        Me.TXTTEL_NO1.BackColor = System.Drawing.Color.White
        Me.TXTTEL_NO1.Location = New System.Drawing.Point(592, 48)
        Me.TXTTEL_NO1.MaxLength = 90
        Me.TXTTEL_NO1.Name = "TXTTEL_NO1"
        Me.TXTTEL_NO1.Size = New System.Drawing.Size(180, 20)
        Me.TXTTEL_NO1.TabIndex = 4
        '
        'TXTADDRESS2
        '
        Me.TXTADDRESS2.Location = New System.Drawing.Point(114, 73)
        Me.TXTADDRESS2.MaxLength = 90
        Me.TXTADDRESS2.Name = "TXTADDRESS2"
        Me.TXTADDRESS2.Size = New System.Drawing.Size(366, 20)
        Me.TXTADDRESS2.TabIndex = 3
        '
        'TXTADDRESS1
        '
        Me.TXTADDRESS1.BackColor = System.Drawing.Color.White
        Me.TXTADDRESS1.Location = New System.Drawing.Point(114, 48)
        Me.TXTADDRESS1.MaxLength = 500
        Me.TXTADDRESS1.Name = "TXTADDRESS1"
        Me.TXTADDRESS1.Size = New System.Drawing.Size(366, 20)
        Me.TXTADDRESS1.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Address                :"
        '
        'TXTCUTOMERNAME
        '
        Me.TXTCUTOMERNAME.BackColor = System.Drawing.Color.White
        Me.TXTCUTOMERNAME.Location = New System.Drawing.Point(114, 22)
        Me.TXTCUTOMERNAME.MaxLength = 500
        Me.TXTCUTOMERNAME.Name = "TXTCUTOMERNAME"
        Me.TXTCUTOMERNAME.Size = New System.Drawing.Size(365, 20)
        Me.TXTCUTOMERNAME.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Partner Name    :"
        '
        'CMBCUSTOMERTYPE
        '
        Me.CMBCUSTOMERTYPE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CMBCUSTOMERTYPE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMBCUSTOMERTYPE.BackColor = System.Drawing.Color.White
        Me.CMBCUSTOMERTYPE.FormattingEnabled = True
        Me.CMBCUSTOMERTYPE.Location = New System.Drawing.Point(592, 22)
        Me.CMBCUSTOMERTYPE.Name = "CMBCUSTOMERTYPE"
        Me.CMBCUSTOMERTYPE.Size = New System.Drawing.Size(180, 21)
        Me.CMBCUSTOMERTYPE.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(491, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Partner Type     :"
        '
        'cmdLegalAddtolist
        '
        Me.cmdLegalAddtolist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLegalAddtolist.Location = New System.Drawing.Point(592, 100)
        Me.cmdLegalAddtolist.Name = "cmdLegalAddtolist"
        Me.cmdLegalAddtolist.Size = New System.Drawing.Size(92, 21)
        Me.cmdLegalAddtolist.TabIndex = 7
        Me.cmdLegalAddtolist.Text = "Add to List"
        Me.cmdLegalAddtolist.UseVisualStyleBackColor = True
        '
        'tpHierarchy
        '
        Me.tpHierarchy.BackColor = System.Drawing.SystemColors.Control
        Me.tpHierarchy.Controls.Add(Me.GroupBox4)
        Me.tpHierarchy.Location = New System.Drawing.Point(4, 22)
        Me.tpHierarchy.Name = "tpHierarchy"
        Me.tpHierarchy.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHierarchy.Size = New System.Drawing.Size(966, 434)
        Me.tpHierarchy.TabIndex = 4
        Me.tpHierarchy.Text = "Customer Hiearchy"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgrvCustHierarchy)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(950, 422)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Customer Hierarchy"
        '
        'dgrvCustHierarchy
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrvCustHierarchy.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgrvCustHierarchy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrvCustHierarchy.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgrvCustHierarchy.Location = New System.Drawing.Point(11, 19)
        Me.dgrvCustHierarchy.Name = "dgrvCustHierarchy"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrvCustHierarchy.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgrvCustHierarchy.Size = New System.Drawing.Size(929, 397)
        Me.dgrvCustHierarchy.TabIndex = 8
        '
        'tpMTMargin
        '
        Me.tpMTMargin.BackColor = System.Drawing.SystemColors.Control
        Me.tpMTMargin.Controls.Add(Me.GroupBox5)
        Me.tpMTMargin.Location = New System.Drawing.Point(4, 22)
        Me.tpMTMargin.Name = "tpMTMargin"
        Me.tpMTMargin.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMTMargin.Size = New System.Drawing.Size(966, 434)
        Me.tpMTMargin.TabIndex = 5
        Me.tpMTMargin.Text = "MT Margin"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.dgrdMTMargin)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(734, 416)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "MT Margin ProductWise"
        '
        'dgrdMTMargin
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdMTMargin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgrdMTMargin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdMTMargin.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgrdMTMargin.Location = New System.Drawing.Point(10, 18)
        Me.dgrdMTMargin.Name = "dgrdMTMargin"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdMTMargin.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgrdMTMargin.Size = New System.Drawing.Size(713, 386)
        Me.dgrdMTMargin.TabIndex = 10
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.DtpStartDate)
        Me.GrpMain.Controls.Add(Me.txtacc_name)
        Me.GrpMain.Controls.Add(Me.TxtCustCode)
        Me.GrpMain.Controls.Add(Me.lblCustCode)
        Me.GrpMain.Controls.Add(Me.txtacc_id)
        Me.GrpMain.Controls.Add(Me.lblLocation)
        Me.GrpMain.Controls.Add(Me.icmbloc_id)
        Me.GrpMain.Location = New System.Drawing.Point(7, 5)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 43)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'DtpStartDate
        '
        Me.DtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpStartDate.Location = New System.Drawing.Point(942, 20)
        Me.DtpStartDate.Name = "DtpStartDate"
        Me.DtpStartDate.Size = New System.Drawing.Size(30, 20)
        Me.DtpStartDate.TabIndex = 6
        Me.DtpStartDate.Visible = False
        '
        'lblCustCode
        '
        Me.lblCustCode.AutoSize = True
        Me.lblCustCode.Location = New System.Drawing.Point(387, 18)
        Me.lblCustCode.Name = "lblCustCode"
        Me.lblCustCode.Size = New System.Drawing.Size(118, 13)
        Me.lblCustCode.TabIndex = 2
        Me.lblCustCode.Text = "Customer Code /Name:"
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(6, 18)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(48, 13)
        Me.lblLocation.TabIndex = 0
        Me.lblLocation.Text = "Location"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.lblSearchCriteria)
        Me.sstabList.Controls.Add(Me.lblSearch)
        Me.sstabList.Controls.Add(Me.flxCustomerList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1005, 551)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(89, 6)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 4
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(4, 6)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 3
        Me.lblSearch.Text = "Searching For :"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(523, 71)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(84, 14)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "Distance (KM) "
        '
        'TxtbDistance
        '
        Me.TxtbDistance.BackColor = System.Drawing.Color.Bisque
        Me.TxtbDistance.Location = New System.Drawing.Point(611, 67)
        Me.TxtbDistance.MaxLength = 8
        Me.TxtbDistance.Name = "TxtbDistance"
        Me.TxtbDistance.Size = New System.Drawing.Size(88, 20)
        Me.TxtbDistance.TabIndex = 43
        Me.ToolTipCustomer.SetToolTip(Me.TxtbDistance, "Pin")
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(525, 66)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 14)
        Me.Label26.TabIndex = 48
        Me.Label26.Text = "Distance (KM) "
        '
        'TxtdDistance
        '
        Me.TxtdDistance.BackColor = System.Drawing.Color.Bisque
        Me.TxtdDistance.Location = New System.Drawing.Point(610, 63)
        Me.TxtdDistance.MaxLength = 8
        Me.TxtdDistance.Name = "TxtdDistance"
        Me.TxtdDistance.Size = New System.Drawing.Size(88, 20)
        Me.TxtdDistance.TabIndex = 47
        Me.ToolTipCustomer.SetToolTip(Me.TxtdDistance, "Pin")
        '
        'FrmCustomer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1030, 661)
        Me.Controls.Add(Me.sstabMain)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "FrmCustomer"
        Me.Text = "Customer Master"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.flxCustomerList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpDetails.ResumeLayout(False)
        Me.tabCustomerDet.ResumeLayout(False)
        Me.General.ResumeLayout(False)
        Me.GrpGen2.ResumeLayout(False)
        Me.GrpGen2.PerformLayout()
        Me.fraBankDetails.ResumeLayout(False)
        Me.fraBankDetails.PerformLayout()
        CType(Me.flxBankDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpGen1.ResumeLayout(False)
        Me.GrpGen1.PerformLayout()
        Me.fraFieldOfficerDetails.ResumeLayout(False)
        Me.fraFieldOfficerDetails.PerformLayout()
        CType(Me.fgrSmanPool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Address.ResumeLayout(False)
        Me.GrpDelivery.ResumeLayout(False)
        Me.GrpDelivery.PerformLayout()
        Me.GrpBusiness.ResumeLayout(False)
        Me.GrpBusiness.PerformLayout()
        Me.Registration.ResumeLayout(False)
        Me.GrpTaxDetails.ResumeLayout(False)
        Me.GrpTaxDetails.PerformLayout()
        Me.GrpRegistration.ResumeLayout(False)
        Me.GrpRegistration.PerformLayout()
        Me.tpLegal.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgrdDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpHierarchy.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgrvCustHierarchy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMTMargin.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.dgrdMTMargin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        Me.sstabList.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
