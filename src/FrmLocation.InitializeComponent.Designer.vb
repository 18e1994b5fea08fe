Partial Class FrmLocation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLocation))
        Me.tabLocation = New System.Windows.Forms.TabControl
        Me.SSDetails = New System.Windows.Forms.TabPage
        Me.txtLoc_tax_refund = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.tabLocDetails = New System.Windows.Forms.TabControl
        Me.SSAddress = New System.Windows.Forms.TabPage
        Me.dgCompany = New System.Windows.Forms.DataGridView
        Me.txtCompanyID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtCompanyName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtIsActive = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabLocAddress = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmbState = New IBISComboBox.IBISComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtLOC_EMAIL = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtLOC_FAX = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtLOC_PHONE = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtLOC_PIN = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLOC_CITY = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLOC_ADD2 = New System.Windows.Forms.TextBox
        Me.txtLOC_ADD1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBusinessContactPerson = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cmbState_D = New IBISComboBox.IBISComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtLOC_EMAIL_D = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtLOC_FAX_D = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtLOC_PHONE_D = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtLOC_PIN_D = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtLOC_CITY_D = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtLOC_ADD2_D = New System.Windows.Forms.TextBox
        Me.txtLOC_ADD1_D = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtGodownContactPerson = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.SSRegistration = New System.Windows.Forms.TabPage
        Me.dgSlab = New System.Windows.Forms.DataGridView
        Me.Loc_Id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.From_Slab = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.To_Slab = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Commission_Pc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtloc_tax_holiday = New System.Windows.Forms.TextBox
        Me.DtpValidUptoDate = New System.Windows.Forms.DateTimePicker
        Me.Label33 = New System.Windows.Forms.Label
        Me.DtpInsDate = New System.Windows.Forms.DateTimePicker
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtInsValue = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtInsuranceNo = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtPanNo = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtUnloadingRate = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtLoadingRate = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtToDepositNo = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtLOC_EX_RANGE = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtLOC_DLN3 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtLOC_DLN2 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtLOC_DLN1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtLOC_EX_DIVISION = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtLOC_ECC = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtFromDepositNo = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtLOC_CST = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtLOC_LST = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtPrefix = New System.Windows.Forms.TextBox
        Me.lblPrefix = New System.Windows.Forms.Label
        Me.DtpLOC_START_DT = New System.Windows.Forms.DateTimePicker
        Me.lblLocStartDate = New System.Windows.Forms.Label
        Me.cmbLocationType = New IBISComboBox.IBISComboBox
        Me.lblLocActivity = New System.Windows.Forms.Label
        Me.txtLoc_Name = New System.Windows.Forms.TextBox
        Me.txtLoc_ID = New System.Windows.Forms.TextBox
        Me.lblLocID = New System.Windows.Forms.Label
        Me.SSList = New System.Windows.Forms.TabPage
        Me.dglist = New System.Windows.Forms.DataGridView
        Me.txtLocTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtLocId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtLocName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.TxtGSTNo = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.tabLocation.SuspendLayout()
        Me.SSDetails.SuspendLayout()
        Me.tabLocDetails.SuspendLayout()
        Me.SSAddress.SuspendLayout()
        CType(Me.dgCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLocAddress.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SSRegistration.SuspendLayout()
        CType(Me.dgSlab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSList.SuspendLayout()
        CType(Me.dglist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabLocation
        '
        Me.tabLocation.Controls.Add(Me.SSDetails)
        Me.tabLocation.Controls.Add(Me.SSList)
        Me.tabLocation.Location = New System.Drawing.Point(6, 8)
        Me.tabLocation.Name = "tabLocation"
        Me.tabLocation.SelectedIndex = 0
        Me.tabLocation.Size = New System.Drawing.Size(561, 533)
        Me.tabLocation.TabIndex = 0
        '
        'SSDetails
        '
        Me.SSDetails.Controls.Add(Me.txtLoc_tax_refund)
        Me.SSDetails.Controls.Add(Me.Label34)
        Me.SSDetails.Controls.Add(Me.txtRemarks)
        Me.SSDetails.Controls.Add(Me.tabLocDetails)
        Me.SSDetails.Controls.Add(Me.txtPrefix)
        Me.SSDetails.Controls.Add(Me.lblPrefix)
        Me.SSDetails.Controls.Add(Me.DtpLOC_START_DT)
        Me.SSDetails.Controls.Add(Me.lblLocStartDate)
        Me.SSDetails.Controls.Add(Me.cmbLocationType)
        Me.SSDetails.Controls.Add(Me.lblLocActivity)
        Me.SSDetails.Controls.Add(Me.txtLoc_Name)
        Me.SSDetails.Controls.Add(Me.txtLoc_ID)
        Me.SSDetails.Controls.Add(Me.lblLocID)
        Me.SSDetails.Location = New System.Drawing.Point(4, 22)
        Me.SSDetails.Name = "SSDetails"
        Me.SSDetails.Size = New System.Drawing.Size(553, 507)
        Me.SSDetails.TabIndex = 0
        Me.SSDetails.Text = "Details"
        '
        'txtLoc_tax_refund
        '
        Me.txtLoc_tax_refund.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLoc_tax_refund.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLoc_tax_refund.Location = New System.Drawing.Point(508, 43)
        Me.txtLoc_tax_refund.Name = "txtLoc_tax_refund"
        Me.txtLoc_tax_refund.Size = New System.Drawing.Size(21, 13)
        Me.txtLoc_tax_refund.TabIndex = 28
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(7, 471)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 13)
        Me.Label34.TabIndex = 27
        Me.Label34.Text = "Remarks :"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(70, 468)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(472, 29)
        Me.txtRemarks.TabIndex = 19
        '
        'tabLocDetails
        '
        Me.tabLocDetails.Controls.Add(Me.SSAddress)
        Me.tabLocDetails.Controls.Add(Me.SSRegistration)
        Me.tabLocDetails.Location = New System.Drawing.Point(8, 69)
        Me.tabLocDetails.Name = "tabLocDetails"
        Me.tabLocDetails.SelectedIndex = 0
        Me.tabLocDetails.ShowToolTips = True
        Me.tabLocDetails.Size = New System.Drawing.Size(540, 395)
        Me.tabLocDetails.TabIndex = 8
        '
        'SSAddress
        '
        Me.SSAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SSAddress.Controls.Add(Me.dgCompany)
        Me.SSAddress.Controls.Add(Me.tabLocAddress)
        Me.SSAddress.Location = New System.Drawing.Point(4, 22)
        Me.SSAddress.Name = "SSAddress"
        Me.SSAddress.Size = New System.Drawing.Size(532, 369)
        Me.SSAddress.TabIndex = 0
        Me.SSAddress.Text = "    Address    "
        Me.SSAddress.UseVisualStyleBackColor = True
        '
        'dgCompany
        '
        Me.dgCompany.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCompany.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtCompanyID, Me.txtCompanyName, Me.txtIsActive})
        Me.dgCompany.Location = New System.Drawing.Point(8, 180)
        Me.dgCompany.Name = "dgCompany"
        Me.dgCompany.Size = New System.Drawing.Size(509, 179)
        Me.dgCompany.TabIndex = 1
        '
        'txtCompanyID
        '
        Me.txtCompanyID.HeaderText = "Company Code"
        Me.txtCompanyID.Name = "txtCompanyID"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtCompanyName.FillWeight = 150.0!
        Me.txtCompanyName.HeaderText = "Company Name"
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Width = 260
        '
        'txtIsActive
        '
        Me.txtIsActive.HeaderText = "Active"
        Me.txtIsActive.Name = "txtIsActive"
        '
        'tabLocAddress
        '
        Me.tabLocAddress.Controls.Add(Me.TabPage1)
        Me.tabLocAddress.Controls.Add(Me.TabPage2)
        Me.tabLocAddress.Location = New System.Drawing.Point(8, 7)
        Me.tabLocAddress.Multiline = True
        Me.tabLocAddress.Name = "tabLocAddress"
        Me.tabLocAddress.SelectedIndex = 0
        Me.tabLocAddress.Size = New System.Drawing.Size(516, 167)
        Me.tabLocAddress.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.cmbState)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtLOC_EMAIL)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtLOC_FAX)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtLOC_PHONE)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtLOC_PIN)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtLOC_CITY)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtLOC_ADD2)
        Me.TabPage1.Controls.Add(Me.txtLOC_ADD1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtBusinessContactPerson)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(508, 141)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "               Business               "
        '
        'cmbState
        '
        Me.cmbState.BackColor = System.Drawing.Color.Bisque
        Me.cmbState.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbState.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbState.ColumnNum = 4
        Me.cmbState.ColumnWidth = "121;0;0;0"
        Me.cmbState.DisplayMember = "Text"
        Me.cmbState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbState.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbState.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbState.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbState.DropDownWidth = 121
        Me.cmbState.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbState.GridLineHorizontal = False
        Me.cmbState.GridLineVertical = False
        Me.cmbState.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbState.Location = New System.Drawing.Point(372, 84)
        Me.cmbState.ManagingFastMouseMoving = True
        Me.cmbState.ManagingFastMouseMovingInterval = 30
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(129, 21)
        Me.cmbState.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(334, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "State :"
        '
        'txtLOC_EMAIL
        '
        Me.txtLOC_EMAIL.Location = New System.Drawing.Point(372, 110)
        Me.txtLOC_EMAIL.Name = "txtLOC_EMAIL"
        Me.txtLOC_EMAIL.Size = New System.Drawing.Size(129, 20)
        Me.txtLOC_EMAIL.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(334, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Email :"
        '
        'txtLOC_FAX
        '
        Me.txtLOC_FAX.Location = New System.Drawing.Point(230, 110)
        Me.txtLOC_FAX.Name = "txtLOC_FAX"
        Me.txtLOC_FAX.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_FAX.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(201, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Fax :"
        '
        'txtLOC_PHONE
        '
        Me.txtLOC_PHONE.Location = New System.Drawing.Point(94, 108)
        Me.txtLOC_PHONE.Name = "txtLOC_PHONE"
        Me.txtLOC_PHONE.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_PHONE.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Phone :"
        '
        'txtLOC_PIN
        '
        Me.txtLOC_PIN.Location = New System.Drawing.Point(230, 86)
        Me.txtLOC_PIN.Name = "txtLOC_PIN"
        Me.txtLOC_PIN.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_PIN.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(201, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Pin :"
        '
        'txtLOC_CITY
        '
        Me.txtLOC_CITY.Location = New System.Drawing.Point(94, 84)
        Me.txtLOC_CITY.Name = "txtLOC_CITY"
        Me.txtLOC_CITY.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_CITY.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "City :"
        '
        'txtLOC_ADD2
        '
        Me.txtLOC_ADD2.Location = New System.Drawing.Point(94, 59)
        Me.txtLOC_ADD2.Name = "txtLOC_ADD2"
        Me.txtLOC_ADD2.Size = New System.Drawing.Size(407, 20)
        Me.txtLOC_ADD2.TabIndex = 4
        Me.txtLOC_ADD2.Text = " "
        '
        'txtLOC_ADD1
        '
        Me.txtLOC_ADD1.Location = New System.Drawing.Point(94, 33)
        Me.txtLOC_ADD1.Name = "txtLOC_ADD1"
        Me.txtLOC_ADD1.Size = New System.Drawing.Size(407, 20)
        Me.txtLOC_ADD1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address :"
        '
        'txtBusinessContactPerson
        '
        Me.txtBusinessContactPerson.Location = New System.Drawing.Point(94, 7)
        Me.txtBusinessContactPerson.Name = "txtBusinessContactPerson"
        Me.txtBusinessContactPerson.Size = New System.Drawing.Size(407, 20)
        Me.txtBusinessContactPerson.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Contact Person :"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.cmbState_D)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txtLOC_EMAIL_D)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.txtLOC_FAX_D)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.txtLOC_PHONE_D)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.txtLOC_PIN_D)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.txtLOC_CITY_D)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txtLOC_ADD2_D)
        Me.TabPage2.Controls.Add(Me.txtLOC_ADD1_D)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.txtGodownContactPerson)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(508, 141)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "               Godown               "
        '
        'cmbState_D
        '
        Me.cmbState_D.BackColor = System.Drawing.SystemColors.Window
        Me.cmbState_D.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbState_D.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbState_D.ColumnNum = 4
        Me.cmbState_D.ColumnWidth = "121;0;0;0"
        Me.cmbState_D.DisplayMember = "Text"
        Me.cmbState_D.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbState_D.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbState_D.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbState_D.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbState_D.DropDownWidth = 121
        Me.cmbState_D.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbState_D.GridLineHorizontal = False
        Me.cmbState_D.GridLineVertical = False
        Me.cmbState_D.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbState_D.Location = New System.Drawing.Point(377, 88)
        Me.cmbState_D.ManagingFastMouseMoving = True
        Me.cmbState_D.ManagingFastMouseMovingInterval = 30
        Me.cmbState_D.Name = "cmbState_D"
        Me.cmbState_D.Size = New System.Drawing.Size(123, 21)
        Me.cmbState_D.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(335, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "State :"
        '
        'txtLOC_EMAIL_D
        '
        Me.txtLOC_EMAIL_D.Location = New System.Drawing.Point(377, 113)
        Me.txtLOC_EMAIL_D.Name = "txtLOC_EMAIL_D"
        Me.txtLOC_EMAIL_D.Size = New System.Drawing.Size(123, 20)
        Me.txtLOC_EMAIL_D.TabIndex = 31
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(335, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Email :"
        '
        'txtLOC_FAX_D
        '
        Me.txtLOC_FAX_D.Location = New System.Drawing.Point(231, 113)
        Me.txtLOC_FAX_D.Name = "txtLOC_FAX_D"
        Me.txtLOC_FAX_D.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_FAX_D.TabIndex = 29
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(202, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Fax :"
        '
        'txtLOC_PHONE_D
        '
        Me.txtLOC_PHONE_D.Location = New System.Drawing.Point(95, 113)
        Me.txtLOC_PHONE_D.Name = "txtLOC_PHONE_D"
        Me.txtLOC_PHONE_D.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_PHONE_D.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Phone :"
        '
        'txtLOC_PIN_D
        '
        Me.txtLOC_PIN_D.Location = New System.Drawing.Point(231, 88)
        Me.txtLOC_PIN_D.Name = "txtLOC_PIN_D"
        Me.txtLOC_PIN_D.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_PIN_D.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(202, 89)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Pin :"
        '
        'txtLOC_CITY_D
        '
        Me.txtLOC_CITY_D.Location = New System.Drawing.Point(95, 88)
        Me.txtLOC_CITY_D.Name = "txtLOC_CITY_D"
        Me.txtLOC_CITY_D.Size = New System.Drawing.Size(101, 20)
        Me.txtLOC_CITY_D.TabIndex = 23
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "City :"
        '
        'txtLOC_ADD2_D
        '
        Me.txtLOC_ADD2_D.Location = New System.Drawing.Point(95, 61)
        Me.txtLOC_ADD2_D.Name = "txtLOC_ADD2_D"
        Me.txtLOC_ADD2_D.Size = New System.Drawing.Size(405, 20)
        Me.txtLOC_ADD2_D.TabIndex = 21
        Me.txtLOC_ADD2_D.Text = " "
        '
        'txtLOC_ADD1_D
        '
        Me.txtLOC_ADD1_D.Location = New System.Drawing.Point(95, 35)
        Me.txtLOC_ADD1_D.Name = "txtLOC_ADD1_D"
        Me.txtLOC_ADD1_D.Size = New System.Drawing.Size(405, 20)
        Me.txtLOC_ADD1_D.TabIndex = 20
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Address :"
        '
        'txtGodownContactPerson
        '
        Me.txtGodownContactPerson.Location = New System.Drawing.Point(95, 9)
        Me.txtGodownContactPerson.Name = "txtGodownContactPerson"
        Me.txtGodownContactPerson.Size = New System.Drawing.Size(405, 20)
        Me.txtGodownContactPerson.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(86, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Contact Person :"
        '
        'SSRegistration
        '
        Me.SSRegistration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SSRegistration.Controls.Add(Me.TxtGSTNo)
        Me.SSRegistration.Controls.Add(Me.Label35)
        Me.SSRegistration.Controls.Add(Me.dgSlab)
        Me.SSRegistration.Controls.Add(Me.txtloc_tax_holiday)
        Me.SSRegistration.Controls.Add(Me.DtpValidUptoDate)
        Me.SSRegistration.Controls.Add(Me.Label33)
        Me.SSRegistration.Controls.Add(Me.DtpInsDate)
        Me.SSRegistration.Controls.Add(Me.Label32)
        Me.SSRegistration.Controls.Add(Me.txtInsValue)
        Me.SSRegistration.Controls.Add(Me.Label31)
        Me.SSRegistration.Controls.Add(Me.txtInsuranceNo)
        Me.SSRegistration.Controls.Add(Me.Label30)
        Me.SSRegistration.Controls.Add(Me.txtPanNo)
        Me.SSRegistration.Controls.Add(Me.Label29)
        Me.SSRegistration.Controls.Add(Me.txtUnloadingRate)
        Me.SSRegistration.Controls.Add(Me.Label28)
        Me.SSRegistration.Controls.Add(Me.txtLoadingRate)
        Me.SSRegistration.Controls.Add(Me.Label27)
        Me.SSRegistration.Controls.Add(Me.txtToDepositNo)
        Me.SSRegistration.Controls.Add(Me.Label26)
        Me.SSRegistration.Controls.Add(Me.txtLOC_EX_RANGE)
        Me.SSRegistration.Controls.Add(Me.Label24)
        Me.SSRegistration.Controls.Add(Me.txtLOC_DLN3)
        Me.SSRegistration.Controls.Add(Me.Label25)
        Me.SSRegistration.Controls.Add(Me.txtLOC_DLN2)
        Me.SSRegistration.Controls.Add(Me.Label22)
        Me.SSRegistration.Controls.Add(Me.txtLOC_DLN1)
        Me.SSRegistration.Controls.Add(Me.Label23)
        Me.SSRegistration.Controls.Add(Me.txtLOC_EX_DIVISION)
        Me.SSRegistration.Controls.Add(Me.Label21)
        Me.SSRegistration.Controls.Add(Me.txtLOC_ECC)
        Me.SSRegistration.Controls.Add(Me.Label20)
        Me.SSRegistration.Controls.Add(Me.txtFromDepositNo)
        Me.SSRegistration.Controls.Add(Me.Label19)
        Me.SSRegistration.Controls.Add(Me.txtLOC_CST)
        Me.SSRegistration.Controls.Add(Me.Label18)
        Me.SSRegistration.Controls.Add(Me.txtLOC_LST)
        Me.SSRegistration.Controls.Add(Me.Label17)
        Me.SSRegistration.Location = New System.Drawing.Point(4, 22)
        Me.SSRegistration.Name = "SSRegistration"
        Me.SSRegistration.Size = New System.Drawing.Size(532, 369)
        Me.SSRegistration.TabIndex = 1
        Me.SSRegistration.Text = "    Registration    "
        Me.SSRegistration.UseVisualStyleBackColor = True
        '
        'dgSlab
        '
        Me.dgSlab.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSlab.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Loc_Id, Me.From_Slab, Me.To_Slab, Me.Commission_Pc})
        Me.dgSlab.Location = New System.Drawing.Point(282, 111)
        Me.dgSlab.Name = "dgSlab"
        Me.dgSlab.RowHeadersWidth = 20
        Me.dgSlab.Size = New System.Drawing.Size(243, 239)
        Me.dgSlab.TabIndex = 41
        '
        'Loc_Id
        '
        Me.Loc_Id.HeaderText = "Loc Code"
        Me.Loc_Id.Name = "Loc_Id"
        Me.Loc_Id.Width = 50
        '
        'From_Slab
        '
        Me.From_Slab.HeaderText = "From Slab"
        Me.From_Slab.Name = "From_Slab"
        Me.From_Slab.Width = 70
        '
        'To_Slab
        '
        Me.To_Slab.HeaderText = "Upto Slab"
        Me.To_Slab.Name = "To_Slab"
        Me.To_Slab.Width = 70
        '
        'Commission_Pc
        '
        Me.Commission_Pc.HeaderText = "Commission"
        Me.Commission_Pc.Name = "Commission_Pc"
        Me.Commission_Pc.Width = 70
        '
        'txtloc_tax_holiday
        '
        Me.txtloc_tax_holiday.Location = New System.Drawing.Point(-1, 262)
        Me.txtloc_tax_holiday.Name = "txtloc_tax_holiday"
        Me.txtloc_tax_holiday.Size = New System.Drawing.Size(0, 20)
        Me.txtloc_tax_holiday.TabIndex = 40
        Me.txtloc_tax_holiday.Visible = False
        '
        'DtpValidUptoDate
        '
        Me.DtpValidUptoDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpValidUptoDate.Location = New System.Drawing.Point(91, 334)
        Me.DtpValidUptoDate.Name = "DtpValidUptoDate"
        Me.DtpValidUptoDate.ShowCheckBox = True
        Me.DtpValidUptoDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpValidUptoDate.TabIndex = 35
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(1, 335)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(67, 16)
        Me.Label33.TabIndex = 36
        Me.Label33.Text = "Valid Upto :"
        '
        'DtpInsDate
        '
        Me.DtpInsDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpInsDate.Location = New System.Drawing.Point(91, 308)
        Me.DtpInsDate.Name = "DtpInsDate"
        Me.DtpInsDate.ShowCheckBox = True
        Me.DtpInsDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpInsDate.TabIndex = 33
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(0, 311)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(88, 16)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Insurance Date :"
        '
        'txtInsValue
        '
        Me.txtInsValue.BackColor = System.Drawing.Color.Bisque
        Me.txtInsValue.Location = New System.Drawing.Point(91, 282)
        Me.txtInsValue.Name = "txtInsValue"
        Me.txtInsValue.Size = New System.Drawing.Size(185, 20)
        Me.txtInsValue.TabIndex = 31
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(0, 285)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 13)
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "Insurance Value :"
        '
        'txtInsuranceNo
        '
        Me.txtInsuranceNo.BackColor = System.Drawing.Color.Bisque
        Me.txtInsuranceNo.Location = New System.Drawing.Point(91, 257)
        Me.txtInsuranceNo.Name = "txtInsuranceNo"
        Me.txtInsuranceNo.Size = New System.Drawing.Size(185, 20)
        Me.txtInsuranceNo.TabIndex = 29
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(1, 259)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 13)
        Me.Label30.TabIndex = 28
        Me.Label30.Text = "Insurance No. :"
        '
        'txtPanNo
        '
        Me.txtPanNo.Location = New System.Drawing.Point(91, 232)
        Me.txtPanNo.Name = "txtPanNo"
        Me.txtPanNo.Size = New System.Drawing.Size(185, 20)
        Me.txtPanNo.TabIndex = 27
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(2, 234)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 13)
        Me.Label29.TabIndex = 26
        Me.Label29.Text = "PAN No :"
        '
        'txtUnloadingRate
        '
        Me.txtUnloadingRate.Location = New System.Drawing.Point(91, 208)
        Me.txtUnloadingRate.Name = "txtUnloadingRate"
        Me.txtUnloadingRate.Size = New System.Drawing.Size(185, 20)
        Me.txtUnloadingRate.TabIndex = 25
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(1, 210)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(87, 13)
        Me.Label28.TabIndex = 24
        Me.Label28.Text = "Unloading Rate :"
        '
        'txtLoadingRate
        '
        Me.txtLoadingRate.Location = New System.Drawing.Point(91, 183)
        Me.txtLoadingRate.Name = "txtLoadingRate"
        Me.txtLoadingRate.Size = New System.Drawing.Size(185, 20)
        Me.txtLoadingRate.TabIndex = 23
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(3, 185)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 13)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "Loading Rate :"
        '
        'txtToDepositNo
        '
        Me.txtToDepositNo.Location = New System.Drawing.Point(91, 159)
        Me.txtToDepositNo.Name = "txtToDepositNo"
        Me.txtToDepositNo.Size = New System.Drawing.Size(185, 20)
        Me.txtToDepositNo.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(3, 161)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "PayinSlip To :"
        '
        'txtLOC_EX_RANGE
        '
        Me.txtLOC_EX_RANGE.Location = New System.Drawing.Point(345, 85)
        Me.txtLOC_EX_RANGE.Name = "txtLOC_EX_RANGE"
        Me.txtLOC_EX_RANGE.Size = New System.Drawing.Size(180, 20)
        Me.txtLOC_EX_RANGE.TabIndex = 19
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(279, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "Ex - Range :"
        '
        'txtLOC_DLN3
        '
        Me.txtLOC_DLN3.BackColor = System.Drawing.SystemColors.Window
        Me.txtLOC_DLN3.Location = New System.Drawing.Point(91, 85)
        Me.txtLOC_DLN3.Name = "txtLOC_DLN3"
        Me.txtLOC_DLN3.Size = New System.Drawing.Size(185, 20)
        Me.txtLOC_DLN3.TabIndex = 17
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(2, 87)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(44, 13)
        Me.Label25.TabIndex = 16
        Me.Label25.Text = "DLN 3 :"
        '
        'txtLOC_DLN2
        '
        Me.txtLOC_DLN2.BackColor = System.Drawing.SystemColors.Window
        Me.txtLOC_DLN2.Location = New System.Drawing.Point(345, 60)
        Me.txtLOC_DLN2.Name = "txtLOC_DLN2"
        Me.txtLOC_DLN2.Size = New System.Drawing.Size(180, 20)
        Me.txtLOC_DLN2.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(279, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 13)
        Me.Label22.TabIndex = 14
        Me.Label22.Text = "DLN 2 :"
        '
        'txtLOC_DLN1
        '
        Me.txtLOC_DLN1.BackColor = System.Drawing.Color.Bisque
        Me.txtLOC_DLN1.Location = New System.Drawing.Point(91, 60)
        Me.txtLOC_DLN1.Name = "txtLOC_DLN1"
        Me.txtLOC_DLN1.Size = New System.Drawing.Size(185, 20)
        Me.txtLOC_DLN1.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(2, 62)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 13)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "DLN 1 :"
        '
        'txtLOC_EX_DIVISION
        '
        Me.txtLOC_EX_DIVISION.Location = New System.Drawing.Point(345, 35)
        Me.txtLOC_EX_DIVISION.Name = "txtLOC_EX_DIVISION"
        Me.txtLOC_EX_DIVISION.Size = New System.Drawing.Size(180, 20)
        Me.txtLOC_EX_DIVISION.TabIndex = 11
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(279, 38)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(50, 13)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Ex - Div :"
        '
        'txtLOC_ECC
        '
        Me.txtLOC_ECC.Location = New System.Drawing.Point(91, 35)
        Me.txtLOC_ECC.Name = "txtLOC_ECC"
        Me.txtLOC_ECC.Size = New System.Drawing.Size(185, 20)
        Me.txtLOC_ECC.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(2, 37)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(34, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "ECC :"
        '
        'txtFromDepositNo
        '
        Me.txtFromDepositNo.Location = New System.Drawing.Point(91, 134)
        Me.txtFromDepositNo.Name = "txtFromDepositNo"
        Me.txtFromDepositNo.Size = New System.Drawing.Size(185, 20)
        Me.txtFromDepositNo.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(2, 136)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "PayinSlip Form :"
        '
        'txtLOC_CST
        '
        Me.txtLOC_CST.BackColor = System.Drawing.Color.Bisque
        Me.txtLOC_CST.Location = New System.Drawing.Point(345, 11)
        Me.txtLOC_CST.Name = "txtLOC_CST"
        Me.txtLOC_CST.Size = New System.Drawing.Size(180, 20)
        Me.txtLOC_CST.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(279, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "CST :"
        '
        'txtLOC_LST
        '
        Me.txtLOC_LST.BackColor = System.Drawing.Color.Bisque
        Me.txtLOC_LST.Location = New System.Drawing.Point(91, 10)
        Me.txtLOC_LST.Name = "txtLOC_LST"
        Me.txtLOC_LST.Size = New System.Drawing.Size(185, 20)
        Me.txtLOC_LST.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "LST :"
        '
        'txtPrefix
        '
        Me.txtPrefix.BackColor = System.Drawing.Color.Bisque
        Me.txtPrefix.Location = New System.Drawing.Point(462, 40)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(85, 20)
        Me.txtPrefix.TabIndex = 5
        '
        'lblPrefix
        '
        Me.lblPrefix.Location = New System.Drawing.Point(423, 44)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(40, 16)
        Me.lblPrefix.TabIndex = 7
        Me.lblPrefix.Text = "Prefix :"
        '
        'DtpLOC_START_DT
        '
        Me.DtpLOC_START_DT.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpLOC_START_DT.Location = New System.Drawing.Point(323, 40)
        Me.DtpLOC_START_DT.Name = "DtpLOC_START_DT"
        Me.DtpLOC_START_DT.ShowCheckBox = True
        Me.DtpLOC_START_DT.Size = New System.Drawing.Size(100, 20)
        Me.DtpLOC_START_DT.TabIndex = 4
        '
        'lblLocStartDate
        '
        Me.lblLocStartDate.Location = New System.Drawing.Point(256, 45)
        Me.lblLocStartDate.Name = "lblLocStartDate"
        Me.lblLocStartDate.Size = New System.Drawing.Size(66, 16)
        Me.lblLocStartDate.TabIndex = 5
        Me.lblLocStartDate.Text = "Start Date :"
        '
        'cmbLocationType
        '
        Me.cmbLocationType.BackColor = System.Drawing.Color.Bisque
        Me.cmbLocationType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbLocationType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocationType.ColumnNum = 4
        Me.cmbLocationType.ColumnWidth = "128;0;0;0"
        Me.cmbLocationType.DisplayMember = "Text"
        Me.cmbLocationType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocationType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocationType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocationType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbLocationType.DropDownWidth = 148
        Me.cmbLocationType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocationType.GridLineHorizontal = False
        Me.cmbLocationType.GridLineVertical = False
        Me.cmbLocationType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLocationType.Location = New System.Drawing.Point(115, 40)
        Me.cmbLocationType.ManagingFastMouseMoving = True
        Me.cmbLocationType.ManagingFastMouseMovingInterval = 30
        Me.cmbLocationType.Name = "cmbLocationType"
        Me.cmbLocationType.Size = New System.Drawing.Size(136, 21)
        Me.cmbLocationType.TabIndex = 3
        '
        'lblLocActivity
        '
        Me.lblLocActivity.Location = New System.Drawing.Point(8, 43)
        Me.lblLocActivity.Name = "lblLocActivity"
        Me.lblLocActivity.Size = New System.Drawing.Size(80, 16)
        Me.lblLocActivity.TabIndex = 3
        Me.lblLocActivity.Text = "Type :"
        '
        'txtLoc_Name
        '
        Me.txtLoc_Name.BackColor = System.Drawing.Color.Bisque
        Me.txtLoc_Name.Location = New System.Drawing.Point(259, 16)
        Me.txtLoc_Name.Name = "txtLoc_Name"
        Me.txtLoc_Name.Size = New System.Drawing.Size(288, 20)
        Me.txtLoc_Name.TabIndex = 2
        '
        'txtLoc_ID
        '
        Me.txtLoc_ID.BackColor = System.Drawing.Color.Bisque
        Me.txtLoc_ID.Location = New System.Drawing.Point(115, 16)
        Me.txtLoc_ID.Name = "txtLoc_ID"
        Me.txtLoc_ID.Size = New System.Drawing.Size(136, 20)
        Me.txtLoc_ID.TabIndex = 1
        '
        'lblLocID
        '
        Me.lblLocID.Location = New System.Drawing.Point(8, 16)
        Me.lblLocID.Name = "lblLocID"
        Me.lblLocID.Size = New System.Drawing.Size(101, 24)
        Me.lblLocID.TabIndex = 0
        Me.lblLocID.Text = "Loc Code/ Name : "
        '
        'SSList
        '
        Me.SSList.Controls.Add(Me.dglist)
        Me.SSList.Controls.Add(Me.lblSearchCriteria)
        Me.SSList.Controls.Add(Me.lblSearch)
        Me.SSList.Location = New System.Drawing.Point(4, 22)
        Me.SSList.Name = "SSList"
        Me.SSList.Size = New System.Drawing.Size(553, 507)
        Me.SSList.TabIndex = 1
        Me.SSList.Text = "List"
        '
        'dglist
        '
        Me.dglist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dglist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtLocTypeName, Me.txtLocId, Me.txtLocName})
        Me.dglist.Location = New System.Drawing.Point(7, 30)
        Me.dglist.Name = "dglist"
        Me.dglist.ReadOnly = True
        Me.dglist.Size = New System.Drawing.Size(539, 464)
        Me.dglist.TabIndex = 5
        '
        'txtLocTypeName
        '
        Me.txtLocTypeName.HeaderText = "Loc Type "
        Me.txtLocTypeName.Name = "txtLocTypeName"
        Me.txtLocTypeName.ReadOnly = True
        '
        'txtLocId
        '
        Me.txtLocId.HeaderText = "Loc Code"
        Me.txtLocId.Name = "txtLocId"
        Me.txtLocId.ReadOnly = True
        '
        'txtLocName
        '
        Me.txtLocName.HeaderText = "Loc Name"
        Me.txtLocName.Name = "txtLocName"
        Me.txtLocName.ReadOnly = True
        Me.txtLocName.Width = 280
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(93, 9)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 4
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(8, 9)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 3
        Me.lblSearch.Text = "Searching For :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 546)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(557, 48)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(672, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 40
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(992, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(8, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(527, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(503, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 5
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(479, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(456, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(433, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(419, 20)
        Me.txtInformation.TabIndex = 24
        '
        'TxtGSTNo
        '
        Me.TxtGSTNo.BackColor = System.Drawing.Color.Bisque
        Me.TxtGSTNo.Location = New System.Drawing.Point(91, 109)
        Me.TxtGSTNo.Name = "TxtGSTNo"
        Me.TxtGSTNo.Size = New System.Drawing.Size(185, 20)
        Me.TxtGSTNo.TabIndex = 43
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(2, 111)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(52, 13)
        Me.Label35.TabIndex = 42
        Me.Label35.Text = "GST No :"
        '
        'FrmLocation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(571, 600)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabLocation)
        Me.KeyPreview = True
        Me.Name = "FrmLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Location Master"
        Me.tabLocation.ResumeLayout(False)
        Me.SSDetails.ResumeLayout(False)
        Me.SSDetails.PerformLayout()
        Me.tabLocDetails.ResumeLayout(False)
        Me.SSAddress.ResumeLayout(False)
        CType(Me.dgCompany, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLocAddress.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.SSRegistration.ResumeLayout(False)
        Me.SSRegistration.PerformLayout()
        CType(Me.dgSlab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSList.ResumeLayout(False)
        Me.SSList.PerformLayout()
        CType(Me.dglist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
