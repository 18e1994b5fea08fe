<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMultiSchemeMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMultiSchemeMaster))
        Me.tabBonus = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.dgSchemeDetails = New System.Windows.Forms.DataGridView
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.txtSchemeDesc = New System.Windows.Forms.TextBox
        Me.lblChequeNoDate = New System.Windows.Forms.Label
        Me.CmbIsActive = New System.Windows.Forms.ComboBox
        Me.mskDeactivated = New System.Windows.Forms.DateTimePicker
        Me.lblDeactivate = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbAccName = New IBISComboBox.IBISComboBox
        Me.cmbTaxBase = New IBISComboBox.IBISComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbCustTypeId = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtuptodate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtfromdate = New System.Windows.Forms.DateTimePicker
        Me.cmbProdName = New IBISComboBox.IBISComboBox
        Me.cmbLocId = New IBISComboBox.IBISComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSchemeNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbList = New System.Windows.Forms.TabPage
        Me.dgSchemeList = New System.Windows.Forms.DataGridView
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.tabBonus.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        CType(Me.dgSchemeDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.tbList.SuspendLayout()
        CType(Me.dgSchemeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabBonus
        '
        Me.tabBonus.Controls.Add(Me.tbDetails)
        Me.tabBonus.Controls.Add(Me.tbList)
        Me.tabBonus.Location = New System.Drawing.Point(9, 8)
        Me.tabBonus.Name = "tabBonus"
        Me.tabBonus.SelectedIndex = 0
        Me.tabBonus.Size = New System.Drawing.Size(995, 584)
        Me.tabBonus.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.dgSchemeDetails)
        Me.tbDetails.Controls.Add(Me.GrpMain)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(987, 558)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'dgSchemeDetails
        '
        Me.dgSchemeDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSchemeDetails.Location = New System.Drawing.Point(8, 165)
        Me.dgSchemeDetails.Name = "dgSchemeDetails"
        Me.dgSchemeDetails.Size = New System.Drawing.Size(972, 387)
        Me.dgSchemeDetails.TabIndex = 27
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.txtSchemeDesc)
        Me.GrpMain.Controls.Add(Me.lblChequeNoDate)
        Me.GrpMain.Controls.Add(Me.CmbIsActive)
        Me.GrpMain.Controls.Add(Me.mskDeactivated)
        Me.GrpMain.Controls.Add(Me.lblDeactivate)
        Me.GrpMain.Controls.Add(Me.Label11)
        Me.GrpMain.Controls.Add(Me.Label9)
        Me.GrpMain.Controls.Add(Me.cmbAccName)
        Me.GrpMain.Controls.Add(Me.cmbTaxBase)
        Me.GrpMain.Controls.Add(Me.Label8)
        Me.GrpMain.Controls.Add(Me.cmbCustTypeId)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.dtuptodate)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.dtfromdate)
        Me.GrpMain.Controls.Add(Me.cmbProdName)
        Me.GrpMain.Controls.Add(Me.cmbLocId)
        Me.GrpMain.Controls.Add(Me.Label6)
        Me.GrpMain.Controls.Add(Me.Label5)
        Me.GrpMain.Controls.Add(Me.txtSchemeNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(6, 6)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(974, 130)
        Me.GrpMain.TabIndex = 1
        Me.GrpMain.TabStop = False
        '
        'txtSchemeDesc
        '
        Me.txtSchemeDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtSchemeDesc.Location = New System.Drawing.Point(291, 16)
        Me.txtSchemeDesc.Name = "txtSchemeDesc"
        Me.txtSchemeDesc.Size = New System.Drawing.Size(370, 20)
        Me.txtSchemeDesc.TabIndex = 75
        '
        'lblChequeNoDate
        '
        Me.lblChequeNoDate.AutoSize = True
        Me.lblChequeNoDate.Location = New System.Drawing.Point(225, 19)
        Me.lblChequeNoDate.Name = "lblChequeNoDate"
        Me.lblChequeNoDate.Size = New System.Drawing.Size(60, 13)
        Me.lblChequeNoDate.TabIndex = 74
        Me.lblChequeNoDate.Text = "Description"
        '
        'CmbIsActive
        '
        Me.CmbIsActive.BackColor = System.Drawing.SystemColors.Window
        Me.CmbIsActive.Location = New System.Drawing.Point(480, 97)
        Me.CmbIsActive.Name = "CmbIsActive"
        Me.CmbIsActive.Size = New System.Drawing.Size(150, 21)
        Me.CmbIsActive.TabIndex = 15
        '
        'mskDeactivated
        '
        Me.mskDeactivated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.mskDeactivated.Location = New System.Drawing.Point(724, 97)
        Me.mskDeactivated.Name = "mskDeactivated"
        Me.mskDeactivated.Size = New System.Drawing.Size(126, 20)
        Me.mskDeactivated.TabIndex = 73
        Me.mskDeactivated.Visible = False
        '
        'lblDeactivate
        '
        Me.lblDeactivate.AutoSize = True
        Me.lblDeactivate.Location = New System.Drawing.Point(636, 100)
        Me.lblDeactivate.Name = "lblDeactivate"
        Me.lblDeactivate.Size = New System.Drawing.Size(83, 13)
        Me.lblDeactivate.TabIndex = 72
        Me.lblDeactivate.Text = "DeActivated On"
        Me.lblDeactivate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(393, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "Scheme Active"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Customer"
        '
        'cmbAccName
        '
        Me.cmbAccName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAccName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBorders
        Me.cmbAccName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccName.ColumnNum = 4
        Me.cmbAccName.ColumnWidth = "300;100;0;0"
        Me.cmbAccName.DisplayMember = "Text"
        Me.cmbAccName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbAccName.DropDownWidth = 400
        Me.cmbAccName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccName.GridLineHorizontal = True
        Me.cmbAccName.GridLineVertical = True
        Me.cmbAccName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.IDAndDescription
        Me.cmbAccName.Location = New System.Drawing.Point(96, 97)
        Me.cmbAccName.ManagingFastMouseMoving = True
        Me.cmbAccName.ManagingFastMouseMovingInterval = 30
        Me.cmbAccName.Name = "cmbAccName"
        Me.cmbAccName.Size = New System.Drawing.Size(291, 21)
        Me.cmbAccName.TabIndex = 13
        '
        'cmbTaxBase
        '
        Me.cmbTaxBase.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTaxBase.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBorders
        Me.cmbTaxBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbTaxBase.ColumnNum = 4
        Me.cmbTaxBase.ColumnWidth = "128;0;0;0"
        Me.cmbTaxBase.DisplayMember = "Text"
        Me.cmbTaxBase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTaxBase.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbTaxBase.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbTaxBase.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbTaxBase.DropDownWidth = 128
        Me.cmbTaxBase.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbTaxBase.GridLineHorizontal = False
        Me.cmbTaxBase.GridLineVertical = False
        Me.cmbTaxBase.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.IDAndDescription
        Me.cmbTaxBase.Location = New System.Drawing.Point(696, 70)
        Me.cmbTaxBase.ManagingFastMouseMoving = True
        Me.cmbTaxBase.ManagingFastMouseMovingInterval = 30
        Me.cmbTaxBase.Name = "cmbTaxBase"
        Me.cmbTaxBase.Size = New System.Drawing.Size(154, 21)
        Me.cmbTaxBase.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(636, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Tax  Base"
        '
        'cmbCustTypeId
        '
        Me.cmbCustTypeId.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCustTypeId.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBorders
        Me.cmbCustTypeId.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustTypeId.ColumnNum = 4
        Me.cmbCustTypeId.ColumnWidth = "128;0;0;0"
        Me.cmbCustTypeId.DisplayMember = "Text"
        Me.cmbCustTypeId.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustTypeId.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustTypeId.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustTypeId.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustTypeId.DropDownWidth = 128
        Me.cmbCustTypeId.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustTypeId.GridLineHorizontal = False
        Me.cmbCustTypeId.GridLineVertical = False
        Me.cmbCustTypeId.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.IDAndDescription
        Me.cmbCustTypeId.Location = New System.Drawing.Point(480, 69)
        Me.cmbCustTypeId.ManagingFastMouseMoving = True
        Me.cmbCustTypeId.ManagingFastMouseMovingInterval = 30
        Me.cmbCustTypeId.Name = "cmbCustTypeId"
        Me.cmbCustTypeId.Size = New System.Drawing.Size(150, 21)
        Me.cmbCustTypeId.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(392, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Customer Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Location"
        '
        'dtuptodate
        '
        Me.dtuptodate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtuptodate.Location = New System.Drawing.Point(277, 42)
        Me.dtuptodate.Name = "dtuptodate"
        Me.dtuptodate.ShowCheckBox = True
        Me.dtuptodate.Size = New System.Drawing.Size(110, 20)
        Me.dtuptodate.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(225, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "To Date"
        '
        'dtfromdate
        '
        Me.dtfromdate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtfromdate.Location = New System.Drawing.Point(96, 42)
        Me.dtfromdate.Name = "dtfromdate"
        Me.dtfromdate.ShowCheckBox = True
        Me.dtfromdate.Size = New System.Drawing.Size(118, 20)
        Me.dtfromdate.TabIndex = 4
        '
        'cmbProdName
        '
        Me.cmbProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBorders
        Me.cmbProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProdName.ColumnNum = 4
        Me.cmbProdName.ColumnWidth = "300;100;0;0"
        Me.cmbProdName.DisplayMember = "Text"
        Me.cmbProdName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProdName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbProdName.DropDownWidth = 400
        Me.cmbProdName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProdName.GridLineHorizontal = True
        Me.cmbProdName.GridLineVertical = True
        Me.cmbProdName.Items.AddRange(New Object() {"-"})
        Me.cmbProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.IDAndDescription
        Me.cmbProdName.Location = New System.Drawing.Point(480, 42)
        Me.cmbProdName.ManagingFastMouseMoving = True
        Me.cmbProdName.ManagingFastMouseMovingInterval = 30
        Me.cmbProdName.Name = "cmbProdName"
        Me.cmbProdName.Size = New System.Drawing.Size(370, 21)
        Me.cmbProdName.TabIndex = 8
        '
        'cmbLocId
        '
        Me.cmbLocId.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLocId.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.NoBorders
        Me.cmbLocId.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocId.ColumnNum = 4
        Me.cmbLocId.ColumnWidth = "300;0;0;0"
        Me.cmbLocId.DisplayMember = "Text"
        Me.cmbLocId.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocId.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocId.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocId.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLocId.DropDownWidth = 300
        Me.cmbLocId.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocId.GridLineHorizontal = False
        Me.cmbLocId.GridLineVertical = False
        Me.cmbLocId.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.IDAndDescription
        Me.cmbLocId.Location = New System.Drawing.Point(96, 69)
        Me.cmbLocId.ManagingFastMouseMoving = True
        Me.cmbLocId.ManagingFastMouseMovingInterval = 30
        Me.cmbLocId.Name = "cmbLocId"
        Me.cmbLocId.Size = New System.Drawing.Size(291, 21)
        Me.cmbLocId.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(393, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Product"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "From Date"
        '
        'txtSchemeNo
        '
        Me.txtSchemeNo.Location = New System.Drawing.Point(96, 16)
        Me.txtSchemeNo.Name = "txtSchemeNo"
        Me.txtSchemeNo.Size = New System.Drawing.Size(118, 20)
        Me.txtSchemeNo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Scheme No"
        '
        'tbList
        '
        Me.tbList.BackColor = System.Drawing.SystemColors.Control
        Me.tbList.Controls.Add(Me.dgSchemeList)
        Me.tbList.Location = New System.Drawing.Point(4, 22)
        Me.tbList.Name = "tbList"
        Me.tbList.Padding = New System.Windows.Forms.Padding(3)
        Me.tbList.Size = New System.Drawing.Size(987, 558)
        Me.tbList.TabIndex = 1
        Me.tbList.Text = "List"
        '
        'dgSchemeList
        '
        Me.dgSchemeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSchemeList.Location = New System.Drawing.Point(3, 3)
        Me.dgSchemeList.Name = "dgSchemeList"
        Me.dgSchemeList.Size = New System.Drawing.Size(977, 549)
        Me.dgSchemeList.TabIndex = 0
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
        Me.GrpButtons.Location = New System.Drawing.Point(9, 598)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(995, 48)
        Me.GrpButtons.TabIndex = 24
        Me.GrpButtons.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Enabled = False
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(960, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 30
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(936, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 29
        '
        'CmdPrint
        '
        Me.CmdPrint.Enabled = False
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(912, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 28
        '
        'CmdFind
        '
        Me.CmdFind.Enabled = False
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(888, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 27
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(864, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 26
        '
        'CmdDelete
        '
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(840, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 25
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(815, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 24
        '
        'CmdAdd
        '
        Me.CmdAdd.Enabled = False
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(790, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 23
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
        '
        'FrmMultiSchemeMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.GrpButtons)
        Me.Controls.Add(Me.tabBonus)
        Me.KeyPreview = True
        Me.Name = "FrmMultiSchemeMaster"
        Me.Text = "Multiple Scheme Master"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabBonus.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        CType(Me.dgSchemeDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.tbList.ResumeLayout(False)
        CType(Me.dgSchemeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpButtons.ResumeLayout(False)
        Me.GrpButtons.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabBonus As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbList As System.Windows.Forms.TabPage
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents CmbIsActive As System.Windows.Forms.ComboBox
    Friend WithEvents mskDeactivated As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDeactivate As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbAccName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbTaxBase As IBISComboBox.IBISComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbCustTypeId As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtuptodate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtfromdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbProdName As IBISComboBox.IBISComboBox
    Friend WithEvents cmbLocId As IBISComboBox.IBISComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSchemeNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblChequeNoDate As System.Windows.Forms.Label
    Friend WithEvents txtSchemeDesc As System.Windows.Forms.TextBox
    Friend WithEvents dgSchemeDetails As System.Windows.Forms.DataGridView
    Friend WithEvents dgSchemeList As System.Windows.Forms.DataGridView
End Class
