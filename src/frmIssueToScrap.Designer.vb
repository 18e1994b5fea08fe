Partial Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIssueToScrap))
        Me.tbIssueToScrap = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.FlxDet = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.gbHeader = New System.Windows.Forms.GroupBox
        Me.lblTranSeprt = New System.Windows.Forms.Label
        Me.txtCaseNo = New System.Windows.Forms.TextBox
        Me.cmbTransName = New System.Windows.Forms.ComboBox
        Me.lblLRSeprt = New System.Windows.Forms.Label
        Me.dtpLrDate = New System.Windows.Forms.DateTimePicker
        Me.txtLrNo = New System.Windows.Forms.TextBox
        Me.lblLrNo = New System.Windows.Forms.Label
        Me.cmbSTNno = New IBISComboBox.IBISComboBox
        Me.lblSTNNo = New System.Windows.Forms.Label
        Me.cmbToLoc = New IBISComboBox.IBISComboBox
        Me.lblToLocation = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.lblSDate = New System.Windows.Forms.Label
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.lblReason = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTransNM = New System.Windows.Forms.Label
        Me.tbView = New System.Windows.Forms.TabPage
        Me.dgvFind = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.cmdTaxDetails = New System.Windows.Forms.Button
        Me.tbIssueToScrap.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        CType(Me.FlxDet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.gbHeader.SuspendLayout()
        Me.tbView.SuspendLayout()
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbIssueToScrap
        '
        Me.tbIssueToScrap.Controls.Add(Me.tbDetails)
        Me.tbIssueToScrap.Controls.Add(Me.tbView)
        Me.tbIssueToScrap.ItemSize = New System.Drawing.Size(44, 18)
        Me.tbIssueToScrap.Location = New System.Drawing.Point(8, 8)
        Me.tbIssueToScrap.Name = "tbIssueToScrap"
        Me.tbIssueToScrap.SelectedIndex = 0
        Me.tbIssueToScrap.Size = New System.Drawing.Size(1008, 570)
        Me.tbIssueToScrap.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.cmdTaxDetails)
        Me.tbDetails.Controls.Add(Me.txtQty)
        Me.tbDetails.Controls.Add(Me.FlxDet)
        Me.tbDetails.Controls.Add(Me.Panel1)
        Me.tbDetails.Controls.Add(Me.gbHeader)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Size = New System.Drawing.Size(1000, 544)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'txtQty
        '
        Me.txtQty.BackColor = System.Drawing.Color.Bisque
        Me.txtQty.Location = New System.Drawing.Point(531, 262)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(115, 20)
        Me.txtQty.TabIndex = 12
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQty.Visible = False
        '
        'FlxDet
        '
        Me.FlxDet.Location = New System.Drawing.Point(8, 96)
        Me.FlxDet.Name = "FlxDet"
        Me.FlxDet.OcxState = CType(resources.GetObject("FlxDet.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxDet.Size = New System.Drawing.Size(980, 378)
        Me.FlxDet.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtRemark)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(8, 480)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(871, 56)
        Me.Panel1.TabIndex = 21
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.Bisque
        Me.txtRemark.Location = New System.Drawing.Point(68, 8)
        Me.txtRemark.MaxLength = 1000
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(793, 37)
        Me.txtRemark.TabIndex = 13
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
        Me.gbHeader.Controls.Add(Me.lblTranSeprt)
        Me.gbHeader.Controls.Add(Me.txtCaseNo)
        Me.gbHeader.Controls.Add(Me.cmbTransName)
        Me.gbHeader.Controls.Add(Me.lblLRSeprt)
        Me.gbHeader.Controls.Add(Me.dtpLrDate)
        Me.gbHeader.Controls.Add(Me.txtLrNo)
        Me.gbHeader.Controls.Add(Me.lblLrNo)
        Me.gbHeader.Controls.Add(Me.cmbSTNno)
        Me.gbHeader.Controls.Add(Me.lblSTNNo)
        Me.gbHeader.Controls.Add(Me.cmbToLoc)
        Me.gbHeader.Controls.Add(Me.lblToLocation)
        Me.gbHeader.Controls.Add(Me.cmdView)
        Me.gbHeader.Controls.Add(Me.lblSDate)
        Me.gbHeader.Controls.Add(Me.lblRefNo)
        Me.gbHeader.Controls.Add(Me.Label8)
        Me.gbHeader.Controls.Add(Me.cmbReason)
        Me.gbHeader.Controls.Add(Me.dtpRefDate)
        Me.gbHeader.Controls.Add(Me.txtRefNo)
        Me.gbHeader.Controls.Add(Me.lblReason)
        Me.gbHeader.Controls.Add(Me.Label5)
        Me.gbHeader.Controls.Add(Me.dtpDocDate)
        Me.gbHeader.Controls.Add(Me.txtDocNo)
        Me.gbHeader.Controls.Add(Me.cmbProduct)
        Me.gbHeader.Controls.Add(Me.lblProduct)
        Me.gbHeader.Controls.Add(Me.Label1)
        Me.gbHeader.Controls.Add(Me.lblTransNM)
        Me.gbHeader.Location = New System.Drawing.Point(8, 5)
        Me.gbHeader.Name = "gbHeader"
        Me.gbHeader.Size = New System.Drawing.Size(980, 82)
        Me.gbHeader.TabIndex = 0
        Me.gbHeader.TabStop = False
        '
        'lblTranSeprt
        '
        Me.lblTranSeprt.Location = New System.Drawing.Point(917, 21)
        Me.lblTranSeprt.Name = "lblTranSeprt"
        Me.lblTranSeprt.Size = New System.Drawing.Size(9, 23)
        Me.lblTranSeprt.TabIndex = 21
        Me.lblTranSeprt.Text = "/"
        Me.lblTranSeprt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTranSeprt.Visible = False
        '
        'txtCaseNo
        '
        Me.txtCaseNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCaseNo.Location = New System.Drawing.Point(929, 19)
        Me.txtCaseNo.MaxLength = 100
        Me.txtCaseNo.Name = "txtCaseNo"
        Me.txtCaseNo.Size = New System.Drawing.Size(44, 20)
        Me.txtCaseNo.TabIndex = 6
        Me.txtCaseNo.Visible = False
        '
        'cmbTransName
        '
        Me.cmbTransName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTransName.FormattingEnabled = True
        Me.cmbTransName.Location = New System.Drawing.Point(776, 18)
        Me.cmbTransName.Name = "cmbTransName"
        Me.cmbTransName.Size = New System.Drawing.Size(139, 21)
        Me.cmbTransName.TabIndex = 5
        Me.cmbTransName.Visible = False
        '
        'lblLRSeprt
        '
        Me.lblLRSeprt.Location = New System.Drawing.Point(865, 49)
        Me.lblLRSeprt.Name = "lblLRSeprt"
        Me.lblLRSeprt.Size = New System.Drawing.Size(9, 23)
        Me.lblLRSeprt.TabIndex = 17
        Me.lblLRSeprt.Text = "/"
        Me.lblLRSeprt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLRSeprt.Visible = False
        '
        'dtpLrDate
        '
        Me.dtpLrDate.Checked = False
        Me.dtpLrDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpLrDate.Location = New System.Drawing.Point(877, 46)
        Me.dtpLrDate.Name = "dtpLrDate"
        Me.dtpLrDate.ShowCheckBox = True
        Me.dtpLrDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpLrDate.TabIndex = 20
        Me.dtpLrDate.Visible = False
        '
        'txtLrNo
        '
        Me.txtLrNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtLrNo.Location = New System.Drawing.Point(776, 46)
        Me.txtLrNo.MaxLength = 100
        Me.txtLrNo.Name = "txtLrNo"
        Me.txtLrNo.Size = New System.Drawing.Size(86, 20)
        Me.txtLrNo.TabIndex = 19
        Me.txtLrNo.Visible = False
        '
        'lblLrNo
        '
        Me.lblLrNo.Location = New System.Drawing.Point(667, 47)
        Me.lblLrNo.Name = "lblLrNo"
        Me.lblLrNo.Size = New System.Drawing.Size(75, 16)
        Me.lblLrNo.TabIndex = 16
        Me.lblLrNo.Text = "Lr No/Date :"
        Me.lblLrNo.Visible = False
        '
        'cmbSTNno
        '
        CType(Me.cmbSTNno, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbSTNno.BorderStyle = CType(0, IBISComboBox.IBISComboBox.TipiBordi)
        Me.cmbSTNno.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbSTNno.ColumnNum = 2
        Me.cmbSTNno.ColumnWidth = "121;66"
        CType(Me.cmbSTNno, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbSTNno, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSTNno.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbSTNno.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbSTNno.DropDownStyle = CType(1, IBISComboBox.IBISComboBox.CustomDropDownStyle)
        CType(Me.cmbSTNno, System.Windows.Forms.ComboBox).DropDownWidth = 121
        Me.cmbSTNno.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbSTNno.GridLineHorizontal = True
        Me.cmbSTNno.GridLineVertical = True
        Me.cmbSTNno.LoadingType = CType(0, IBISComboBox.IBISComboBox.CaricamentoCombo)
        Me.cmbSTNno.Location = New System.Drawing.Point(439, 45)
        Me.cmbSTNno.ManagingFastMouseMoving = True
        Me.cmbSTNno.ManagingFastMouseMovingInterval = 30
        Me.cmbSTNno.Name = "cmbSTNno"
        Me.cmbSTNno.Size = New System.Drawing.Size(117, 21)
        Me.cmbSTNno.TabIndex = 9
        Me.cmbSTNno.Visible = False
        '
        'lblSTNNo
        '
        Me.lblSTNNo.Location = New System.Drawing.Point(359, 47)
        Me.lblSTNNo.Name = "lblSTNNo"
        Me.lblSTNNo.Size = New System.Drawing.Size(75, 16)
        Me.lblSTNNo.TabIndex = 15
        Me.lblSTNNo.Text = "STN No :"
        Me.lblSTNNo.Visible = False
        '
        'cmbToLoc
        '
        CType(Me.cmbToLoc, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbToLoc.BorderStyle = CType(0, IBISComboBox.IBISComboBox.TipiBordi)
        Me.cmbToLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbToLoc.ColumnNum = 2
        Me.cmbToLoc.ColumnWidth = "121;66"
        CType(Me.cmbToLoc, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbToLoc, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbToLoc.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbToLoc.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbToLoc.DropDownStyle = CType(1, IBISComboBox.IBISComboBox.CustomDropDownStyle)
        CType(Me.cmbToLoc, System.Windows.Forms.ComboBox).DropDownWidth = 121
        Me.cmbToLoc.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbToLoc.GridLineHorizontal = True
        Me.cmbToLoc.GridLineVertical = True
        Me.cmbToLoc.LoadingType = CType(0, IBISComboBox.IBISComboBox.CaricamentoCombo)
        Me.cmbToLoc.Location = New System.Drawing.Point(89, 45)
        Me.cmbToLoc.ManagingFastMouseMoving = True
        Me.cmbToLoc.ManagingFastMouseMovingInterval = 30
        Me.cmbToLoc.Name = "cmbToLoc"
        Me.cmbToLoc.Size = New System.Drawing.Size(264, 21)
        Me.cmbToLoc.TabIndex = 7
        Me.cmbToLoc.Visible = False
        '
        'lblToLocation
        '
        Me.lblToLocation.AutoSize = True
        Me.lblToLocation.Location = New System.Drawing.Point(8, 47)
        Me.lblToLocation.Name = "lblToLocation"
        Me.lblToLocation.Size = New System.Drawing.Size(70, 13)
        Me.lblToLocation.TabIndex = 13
        Me.lblToLocation.Text = "To Location :"
        Me.lblToLocation.Visible = False
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(241, 45)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(96, 23)
        Me.cmdView.TabIndex = 10
        Me.cmdView.Text = "View "
        '
        'lblSDate
        '
        Me.lblSDate.Location = New System.Drawing.Point(270, 104)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(7, 23)
        Me.lblSDate.TabIndex = 0
        Me.lblSDate.Text = "/"
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(559, 21)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(9, 23)
        Me.lblRefNo.TabIndex = 0
        Me.lblRefNo.Text = "/"
        Me.lblRefNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblRefNo.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(229, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(10, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "/"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbReason
        '
        CType(Me.cmbReason, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbReason.BorderStyle = CType(0, IBISComboBox.IBISComboBox.TipiBordi)
        Me.cmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReason.ColumnNum = 2
        Me.cmbReason.ColumnWidth = "121;66"
        CType(Me.cmbReason, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbReason, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReason.DropDownStyle = CType(1, IBISComboBox.IBISComboBox.CustomDropDownStyle)
        CType(Me.cmbReason, System.Windows.Forms.ComboBox).DropDownWidth = 121
        Me.cmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReason.GridLineHorizontal = True
        Me.cmbReason.GridLineVertical = True
        Me.cmbReason.LoadingType = CType(0, IBISComboBox.IBISComboBox.CaricamentoCombo)
        Me.cmbReason.Location = New System.Drawing.Point(89, 45)
        Me.cmbReason.ManagingFastMouseMoving = True
        Me.cmbReason.ManagingFastMouseMovingInterval = 30
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(117, 21)
        Me.cmbReason.TabIndex = 8
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Checked = False
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRefDate.Location = New System.Drawing.Point(569, 18)
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.ShowCheckBox = True
        Me.dtpRefDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpRefDate.TabIndex = 4
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRefNo.Location = New System.Drawing.Point(439, 18)
        Me.txtRefNo.MaxLength = 100
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(117, 20)
        Me.txtRefNo.TabIndex = 3
        '
        'lblReason
        '
        Me.lblReason.Location = New System.Drawing.Point(8, 47)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(75, 23)
        Me.lblReason.TabIndex = 0
        Me.lblReason.Text = "Issue From :"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(359, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Ref No/Date :"
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Checked = False
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(241, 18)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpDocDate.TabIndex = 2
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(89, 18)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(139, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'cmbProduct
        '
        CType(Me.cmbProduct, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbProduct.BorderStyle = CType(0, IBISComboBox.IBISComboBox.TipiBordi)
        Me.cmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProduct.ColumnNum = 4
        Me.cmbProduct.ColumnWidth = "300;100;0;0"
        CType(Me.cmbProduct, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbProduct, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProduct.DropDownStyle = CType(1, IBISComboBox.IBISComboBox.CustomDropDownStyle)
        CType(Me.cmbProduct, System.Windows.Forms.ComboBox).DropDownWidth = 400
        Me.cmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProduct.GridLineHorizontal = True
        Me.cmbProduct.GridLineVertical = True
        Me.cmbProduct.LoadingType = CType(0, IBISComboBox.IBISComboBox.CaricamentoCombo)
        Me.cmbProduct.Location = New System.Drawing.Point(439, 45)
        Me.cmbProduct.ManagingFastMouseMoving = True
        Me.cmbProduct.ManagingFastMouseMovingInterval = 30
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(226, 21)
        Me.cmbProduct.TabIndex = 7
        Me.cmbProduct.Visible = False
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(359, 47)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(75, 16)
        Me.lblProduct.TabIndex = 0
        Me.lblProduct.Text = "Prod Code/Name :"
        Me.lblProduct.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No/Date :"
        '
        'lblTransNM
        '
        Me.lblTransNM.Location = New System.Drawing.Point(667, 22)
        Me.lblTransNM.Name = "lblTransNM"
        Me.lblTransNM.Size = New System.Drawing.Size(113, 16)
        Me.lblTransNM.TabIndex = 18
        Me.lblTransNM.Text = "Trans Name/Cases :"
        Me.lblTransNM.Visible = False
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.dgvFind)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Size = New System.Drawing.Size(1000, 544)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "View"
        '
        'dgvFind
        '
        Me.dgvFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFind.Location = New System.Drawing.Point(7, 8)
        Me.dgvFind.Name = "dgvFind"
        Me.dgvFind.Size = New System.Drawing.Size(917, 531)
        Me.dgvFind.TabIndex = 27
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 584)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(981, 56)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(859, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(21, 24)
        Me.CmdEdit.TabIndex = 16
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(952, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 20
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(984, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(16, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(928, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 19
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(904, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 18
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(880, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 17
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(835, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 15
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(811, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 14
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(781, 20)
        Me.txtInformation.TabIndex = 24
        '
        'cmdTaxDetails
        '
        Me.cmdTaxDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaxDetails.Location = New System.Drawing.Point(887, 491)
        Me.cmdTaxDetails.Name = "cmdTaxDetails"
        Me.cmdTaxDetails.Size = New System.Drawing.Size(96, 24)
        Me.cmdTaxDetails.TabIndex = 22
        Me.cmdTaxDetails.Text = "&TaxDetails"
        '
        'frmIssueToScrap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1028, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbIssueToScrap)
        Me.KeyPreview = True
        Me.Name = "frmIssueToScrap"
        Me.Text = "Issue To Scrap"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbIssueToScrap.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.tbDetails.PerformLayout()
        CType(Me.FlxDet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbHeader.ResumeLayout(False)
        Me.gbHeader.PerformLayout()
        Me.tbView.ResumeLayout(False)
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
