Partial Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProdInfo))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FraProductAnal = New System.Windows.Forms.GroupBox()
        Me.cmbAnalysisName = New System.Windows.Forms.ComboBox()
        Me.cmbAttributeName = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtExcAbtPer = New System.Windows.Forms.TextBox()
        Me.txtExcisePer = New System.Windows.Forms.TextBox()
        Me.cmdGetProducts = New System.Windows.Forms.Button()
        Me.cmbDivision = New IBISComboBox.IBISComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTax9 = New System.Windows.Forms.TextBox()
        Me.txtTax8 = New System.Windows.Forms.TextBox()
        Me.txtTax7 = New System.Windows.Forms.TextBox()
        Me.txtTax6 = New System.Windows.Forms.TextBox()
        Me.txtTax5 = New System.Windows.Forms.TextBox()
        Me.txtTax4 = New System.Windows.Forms.TextBox()
        Me.txtTax3 = New System.Windows.Forms.TextBox()
        Me.txtTax2 = New System.Windows.Forms.TextBox()
        Me.txtTax1 = New System.Windows.Forms.TextBox()
        Me.txtSurcharge = New System.Windows.Forms.TextBox()
        Me.txtOctroi = New System.Windows.Forms.TextBox()
        Me.txtOldSalesTax = New System.Windows.Forms.TextBox()
        Me.txtCentralTax = New System.Windows.Forms.TextBox()
        Me.txtLocalTax = New System.Windows.Forms.TextBox()
        Me.txtMinimumQty = New System.Windows.Forms.TextBox()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNewTax = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtOldTax = New System.Windows.Forms.TextBox()
        Me.cmbTaxType = New IBISComboBox.IBISComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbProdName = New IBISComboBox.IBISComboBox()
        Me.cmdTeamDataView = New System.Windows.Forms.Button()
        Me.cmbLocation = New IBISComboBox.IBISComboBox()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblCustCode = New System.Windows.Forms.Label()
        Me.flxTax = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.lblSearchCriteria = New System.Windows.Forms.Label()
        Me.ToolTipProdInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.TxtCGST = New System.Windows.Forms.TextBox()
        Me.TxtSGST = New System.Windows.Forms.TextBox()
        Me.TxtIGST = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.FraProductAnal.SuspendLayout()
        CType(Me.flxTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(4, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(987, 545)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FraProductAnal)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(979, 519)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        '
        'FraProductAnal
        '
        Me.FraProductAnal.Controls.Add(Me.TxtIGST)
        Me.FraProductAnal.Controls.Add(Me.TxtSGST)
        Me.FraProductAnal.Controls.Add(Me.TxtCGST)
        Me.FraProductAnal.Controls.Add(Me.cmbAnalysisName)
        Me.FraProductAnal.Controls.Add(Me.cmbAttributeName)
        Me.FraProductAnal.Controls.Add(Me.Label6)
        Me.FraProductAnal.Controls.Add(Me.Label4)
        Me.FraProductAnal.Controls.Add(Me.txtExcAbtPer)
        Me.FraProductAnal.Controls.Add(Me.txtExcisePer)
        Me.FraProductAnal.Controls.Add(Me.cmdGetProducts)
        Me.FraProductAnal.Controls.Add(Me.cmbDivision)
        Me.FraProductAnal.Controls.Add(Me.Label3)
        Me.FraProductAnal.Controls.Add(Me.txtTax9)
        Me.FraProductAnal.Controls.Add(Me.txtTax8)
        Me.FraProductAnal.Controls.Add(Me.txtTax7)
        Me.FraProductAnal.Controls.Add(Me.txtTax6)
        Me.FraProductAnal.Controls.Add(Me.txtTax5)
        Me.FraProductAnal.Controls.Add(Me.txtTax4)
        Me.FraProductAnal.Controls.Add(Me.txtTax3)
        Me.FraProductAnal.Controls.Add(Me.txtTax2)
        Me.FraProductAnal.Controls.Add(Me.txtTax1)
        Me.FraProductAnal.Controls.Add(Me.txtSurcharge)
        Me.FraProductAnal.Controls.Add(Me.txtOctroi)
        Me.FraProductAnal.Controls.Add(Me.txtOldSalesTax)
        Me.FraProductAnal.Controls.Add(Me.txtCentralTax)
        Me.FraProductAnal.Controls.Add(Me.txtLocalTax)
        Me.FraProductAnal.Controls.Add(Me.txtMinimumQty)
        Me.FraProductAnal.Controls.Add(Me.cmdApply)
        Me.FraProductAnal.Controls.Add(Me.Label2)
        Me.FraProductAnal.Controls.Add(Me.txtNewTax)
        Me.FraProductAnal.Controls.Add(Me.Label5)
        Me.FraProductAnal.Controls.Add(Me.txtOldTax)
        Me.FraProductAnal.Controls.Add(Me.cmbTaxType)
        Me.FraProductAnal.Controls.Add(Me.Label1)
        Me.FraProductAnal.Controls.Add(Me.CmbProdName)
        Me.FraProductAnal.Controls.Add(Me.cmdTeamDataView)
        Me.FraProductAnal.Controls.Add(Me.cmbLocation)
        Me.FraProductAnal.Controls.Add(Me.lblCustomer)
        Me.FraProductAnal.Controls.Add(Me.lblCustCode)
        Me.FraProductAnal.Controls.Add(Me.flxTax)
        Me.FraProductAnal.Controls.Add(Me.lblSearch)
        Me.FraProductAnal.Controls.Add(Me.lblSearchCriteria)
        Me.FraProductAnal.Location = New System.Drawing.Point(3, -2)
        Me.FraProductAnal.Name = "FraProductAnal"
        Me.FraProductAnal.Size = New System.Drawing.Size(972, 515)
        Me.FraProductAnal.TabIndex = 47
        Me.FraProductAnal.TabStop = False
        '
        'cmbAnalysisName
        '
        Me.cmbAnalysisName.FormattingEnabled = True
        Me.cmbAnalysisName.Location = New System.Drawing.Point(328, 39)
        Me.cmbAnalysisName.Name = "cmbAnalysisName"
        Me.cmbAnalysisName.Size = New System.Drawing.Size(136, 21)
        Me.cmbAnalysisName.TabIndex = 4
        Me.ToolTipProdInfo.SetToolTip(Me.cmbAnalysisName, "Analysis Name")
        '
        'cmbAttributeName
        '
        Me.cmbAttributeName.FormattingEnabled = True
        Me.cmbAttributeName.Location = New System.Drawing.Point(102, 39)
        Me.cmbAttributeName.Name = "cmbAttributeName"
        Me.cmbAttributeName.Size = New System.Drawing.Size(136, 21)
        Me.cmbAttributeName.TabIndex = 3
        Me.ToolTipProdInfo.SetToolTip(Me.cmbAttributeName, "Attribute Name")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(244, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Analysis Name :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Attribute Name :"
        '
        'txtExcAbtPer
        '
        Me.txtExcAbtPer.Location = New System.Drawing.Point(453, 273)
        Me.txtExcAbtPer.Name = "txtExcAbtPer"
        Me.txtExcAbtPer.Size = New System.Drawing.Size(72, 20)
        Me.txtExcAbtPer.TabIndex = 53
        Me.txtExcAbtPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtExcAbtPer.Visible = False
        '
        'txtExcisePer
        '
        Me.txtExcisePer.Location = New System.Drawing.Point(375, 273)
        Me.txtExcisePer.Name = "txtExcisePer"
        Me.txtExcisePer.Size = New System.Drawing.Size(72, 20)
        Me.txtExcisePer.TabIndex = 40
        Me.txtExcisePer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtExcisePer.Visible = False
        '
        'cmdGetProducts
        '
        Me.cmdGetProducts.Location = New System.Drawing.Point(505, 37)
        Me.cmdGetProducts.Name = "cmdGetProducts"
        Me.cmdGetProducts.Size = New System.Drawing.Size(78, 23)
        Me.cmdGetProducts.TabIndex = 5
        Me.cmdGetProducts.Text = "Get Products"
        Me.cmdGetProducts.Visible = False
        '
        'cmbDivision
        '
        Me.cmbDivision.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.VistaStandard
        Me.cmbDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbDivision.ColumnNum = 4
        Me.cmbDivision.ColumnWidth = "300;0;0;0"
        Me.cmbDivision.DisplayMember = "Text"
        Me.cmbDivision.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDivision.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbDivision.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbDivision.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbDivision.DropDownWidth = 300
        Me.cmbDivision.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbDivision.GridLineHorizontal = True
        Me.cmbDivision.GridLineVertical = True
        Me.cmbDivision.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbDivision.Location = New System.Drawing.Point(555, 13)
        Me.cmbDivision.ManagingFastMouseMoving = True
        Me.cmbDivision.ManagingFastMouseMovingInterval = 30
        Me.cmbDivision.Name = "cmbDivision"
        Me.cmbDivision.Size = New System.Drawing.Size(221, 21)
        Me.cmbDivision.TabIndex = 2
        Me.ToolTipProdInfo.SetToolTip(Me.cmbDivision, "Location Name")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(471, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Division :"
        '
        'txtTax9
        '
        Me.txtTax9.Location = New System.Drawing.Point(376, 202)
        Me.txtTax9.Name = "txtTax9"
        Me.txtTax9.Size = New System.Drawing.Size(56, 20)
        Me.txtTax9.TabIndex = 49
        Me.txtTax9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax8
        '
        Me.txtTax8.Location = New System.Drawing.Point(312, 202)
        Me.txtTax8.Name = "txtTax8"
        Me.txtTax8.Size = New System.Drawing.Size(56, 20)
        Me.txtTax8.TabIndex = 48
        Me.txtTax8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax7
        '
        Me.txtTax7.Location = New System.Drawing.Point(240, 194)
        Me.txtTax7.Name = "txtTax7"
        Me.txtTax7.Size = New System.Drawing.Size(56, 20)
        Me.txtTax7.TabIndex = 47
        Me.txtTax7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax6
        '
        Me.txtTax6.Location = New System.Drawing.Point(160, 194)
        Me.txtTax6.Name = "txtTax6"
        Me.txtTax6.Size = New System.Drawing.Size(56, 20)
        Me.txtTax6.TabIndex = 46
        Me.txtTax6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax5
        '
        Me.txtTax5.Location = New System.Drawing.Point(88, 194)
        Me.txtTax5.Name = "txtTax5"
        Me.txtTax5.Size = New System.Drawing.Size(56, 20)
        Me.txtTax5.TabIndex = 45
        Me.txtTax5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax4
        '
        Me.txtTax4.Location = New System.Drawing.Point(312, 146)
        Me.txtTax4.Name = "txtTax4"
        Me.txtTax4.Size = New System.Drawing.Size(64, 20)
        Me.txtTax4.TabIndex = 44
        Me.txtTax4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax3
        '
        Me.txtTax3.Location = New System.Drawing.Point(240, 146)
        Me.txtTax3.Name = "txtTax3"
        Me.txtTax3.Size = New System.Drawing.Size(64, 20)
        Me.txtTax3.TabIndex = 43
        Me.txtTax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax2
        '
        Me.txtTax2.Location = New System.Drawing.Point(168, 146)
        Me.txtTax2.Name = "txtTax2"
        Me.txtTax2.Size = New System.Drawing.Size(64, 20)
        Me.txtTax2.TabIndex = 42
        Me.txtTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTax1
        '
        Me.txtTax1.Location = New System.Drawing.Point(96, 146)
        Me.txtTax1.Name = "txtTax1"
        Me.txtTax1.Size = New System.Drawing.Size(64, 20)
        Me.txtTax1.TabIndex = 41
        Me.txtTax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSurcharge
        '
        Me.txtSurcharge.Location = New System.Drawing.Point(472, 242)
        Me.txtSurcharge.Name = "txtSurcharge"
        Me.txtSurcharge.Size = New System.Drawing.Size(72, 20)
        Me.txtSurcharge.TabIndex = 39
        Me.txtSurcharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOctroi
        '
        Me.txtOctroi.Location = New System.Drawing.Point(392, 242)
        Me.txtOctroi.Name = "txtOctroi"
        Me.txtOctroi.Size = New System.Drawing.Size(72, 20)
        Me.txtOctroi.TabIndex = 38
        Me.txtOctroi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOldSalesTax
        '
        Me.txtOldSalesTax.Location = New System.Drawing.Point(312, 242)
        Me.txtOldSalesTax.Name = "txtOldSalesTax"
        Me.txtOldSalesTax.Size = New System.Drawing.Size(72, 20)
        Me.txtOldSalesTax.TabIndex = 37
        Me.txtOldSalesTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCentralTax
        '
        Me.txtCentralTax.Location = New System.Drawing.Point(232, 242)
        Me.txtCentralTax.Name = "txtCentralTax"
        Me.txtCentralTax.Size = New System.Drawing.Size(72, 20)
        Me.txtCentralTax.TabIndex = 36
        Me.txtCentralTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLocalTax
        '
        Me.txtLocalTax.Location = New System.Drawing.Point(156, 242)
        Me.txtLocalTax.Name = "txtLocalTax"
        Me.txtLocalTax.Size = New System.Drawing.Size(72, 20)
        Me.txtLocalTax.TabIndex = 35
        Me.txtLocalTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMinimumQty
        '
        Me.txtMinimumQty.Location = New System.Drawing.Point(80, 242)
        Me.txtMinimumQty.MaxLength = 6
        Me.txtMinimumQty.Name = "txtMinimumQty"
        Me.txtMinimumQty.Size = New System.Drawing.Size(72, 20)
        Me.txtMinimumQty.TabIndex = 34
        Me.txtMinimumQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(505, 92)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(78, 23)
        Me.cmdApply.TabIndex = 11
        Me.cmdApply.Text = "Apply"
        Me.ToolTipProdInfo.SetToolTip(Me.cmdApply, "Apply Tax")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(376, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "New Tax :"
        '
        'txtNewTax
        '
        Me.txtNewTax.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewTax.Location = New System.Drawing.Point(434, 94)
        Me.txtNewTax.MaxLength = 200
        Me.txtNewTax.Name = "txtNewTax"
        Me.txtNewTax.Size = New System.Drawing.Size(65, 20)
        Me.txtNewTax.TabIndex = 10
        Me.txtNewTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProdInfo.SetToolTip(Me.txtNewTax, "New Tax")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(257, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Old Tax :"
        '
        'txtOldTax
        '
        Me.txtOldTax.BackColor = System.Drawing.SystemColors.Window
        Me.txtOldTax.Location = New System.Drawing.Point(308, 94)
        Me.txtOldTax.MaxLength = 200
        Me.txtOldTax.Name = "txtOldTax"
        Me.txtOldTax.Size = New System.Drawing.Size(65, 20)
        Me.txtOldTax.TabIndex = 9
        Me.txtOldTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProdInfo.SetToolTip(Me.txtOldTax, "Old Tax")
        '
        'cmbTaxType
        '
        Me.cmbTaxType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.VistaStandard
        Me.cmbTaxType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbTaxType.ColumnNum = 4
        Me.cmbTaxType.ColumnWidth = "120;0;0;0"
        Me.cmbTaxType.DisplayMember = "Text"
        Me.cmbTaxType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTaxType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbTaxType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbTaxType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbTaxType.DropDownWidth = 120
        Me.cmbTaxType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbTaxType.GridLineHorizontal = True
        Me.cmbTaxType.GridLineVertical = True
        Me.cmbTaxType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbTaxType.Location = New System.Drawing.Point(102, 93)
        Me.cmbTaxType.ManagingFastMouseMoving = True
        Me.cmbTaxType.ManagingFastMouseMovingInterval = 30
        Me.cmbTaxType.Name = "cmbTaxType"
        Me.cmbTaxType.Size = New System.Drawing.Size(152, 21)
        Me.cmbTaxType.TabIndex = 8
        Me.ToolTipProdInfo.SetToolTip(Me.cmbTaxType, "Tax Type")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Tax Type :"
        '
        'CmbProdName
        '
        Me.CmbProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.VistaStandard
        Me.CmbProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProdName.ColumnNum = 4
        Me.CmbProdName.ColumnWidth = "300;100;0;0"
        Me.CmbProdName.DisplayMember = "Text"
        Me.CmbProdName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProdName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbProdName.DropDownWidth = 400
        Me.CmbProdName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProdName.GridLineHorizontal = True
        Me.CmbProdName.GridLineVertical = True
        Me.CmbProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbProdName.Location = New System.Drawing.Point(102, 66)
        Me.CmbProdName.ManagingFastMouseMoving = True
        Me.CmbProdName.ManagingFastMouseMovingInterval = 30
        Me.CmbProdName.Name = "CmbProdName"
        Me.CmbProdName.Size = New System.Drawing.Size(397, 21)
        Me.CmbProdName.TabIndex = 6
        Me.ToolTipProdInfo.SetToolTip(Me.CmbProdName, "Product Name")
        '
        'cmdTeamDataView
        '
        Me.cmdTeamDataView.Location = New System.Drawing.Point(505, 64)
        Me.cmdTeamDataView.Name = "cmdTeamDataView"
        Me.cmdTeamDataView.Size = New System.Drawing.Size(78, 23)
        Me.cmdTeamDataView.TabIndex = 7
        Me.cmdTeamDataView.Text = "View"
        '
        'cmbLocation
        '
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.VistaStandard
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 4
        Me.cmbLocation.ColumnWidth = "300;0;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLocation.DropDownWidth = 300
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = True
        Me.cmbLocation.GridLineVertical = True
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLocation.Location = New System.Drawing.Point(102, 13)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(362, 21)
        Me.cmbLocation.TabIndex = 1
        Me.ToolTipProdInfo.SetToolTip(Me.cmbLocation, "Location Name")
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(15, 69)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(81, 13)
        Me.lblCustomer.TabIndex = 19
        Me.lblCustomer.Text = "Product Name :"
        '
        'lblCustCode
        '
        Me.lblCustCode.AutoSize = True
        Me.lblCustCode.Location = New System.Drawing.Point(15, 18)
        Me.lblCustCode.Name = "lblCustCode"
        Me.lblCustCode.Size = New System.Drawing.Size(54, 13)
        Me.lblCustCode.TabIndex = 16
        Me.lblCustCode.Text = "Location :"
        '
        'flxTax
        '
        Me.flxTax.Location = New System.Drawing.Point(7, 140)
        Me.flxTax.Name = "flxTax"
        Me.flxTax.OcxState = CType(resources.GetObject("flxTax.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxTax.Size = New System.Drawing.Size(962, 367)
        Me.flxTax.TabIndex = 8
        Me.ToolTipProdInfo.SetToolTip(Me.flxTax, "Product Tax Details")
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(15, 118)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(80, 15)
        Me.lblSearch.TabIndex = 49
        Me.lblSearch.Text = "Searching For:"
        Me.lblSearch.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.Location = New System.Drawing.Point(99, 118)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(70, 16)
        Me.lblSearchCriteria.TabIndex = 50
        Me.lblSearchCriteria.Visible = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(935, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 11
        Me.ToolTipProdInfo.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(911, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 10
        Me.ToolTipProdInfo.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(887, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 9
        Me.ToolTipProdInfo.SetToolTip(Me.CmdEdit, "Edit")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 547)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(963, 48)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(873, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.TabStop = False
        Me.txtInformation.Text = "Product Tax Details"
        '
        'TxtCGST
        '
        Me.TxtCGST.Location = New System.Drawing.Point(555, 242)
        Me.TxtCGST.Name = "TxtCGST"
        Me.TxtCGST.Size = New System.Drawing.Size(72, 20)
        Me.TxtCGST.TabIndex = 58
        Me.TxtCGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSGST
        '
        Me.TxtSGST.Location = New System.Drawing.Point(633, 242)
        Me.TxtSGST.Name = "TxtSGST"
        Me.TxtSGST.Size = New System.Drawing.Size(72, 20)
        Me.TxtSGST.TabIndex = 59
        Me.TxtSGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIGST
        '
        Me.TxtIGST.Location = New System.Drawing.Point(711, 242)
        Me.TxtIGST.Name = "TxtIGST"
        Me.TxtIGST.Size = New System.Drawing.Size(72, 20)
        Me.TxtIGST.TabIndex = 60
        Me.TxtIGST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmProdInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(994, 600)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProdInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Product Tax Details"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.FraProductAnal.ResumeLayout(False)
        Me.FraProductAnal.PerformLayout()
        CType(Me.flxTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
