Partial Class FrmPurchase
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPurchase))
        Me.tbGrn = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtTaxablecharges = New System.Windows.Forms.TextBox
        Me.txtGrnValue = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtOtherCharges = New System.Windows.Forms.TextBox
        Me.txtUnloadingRate = New System.Windows.Forms.TextBox
        Me.txtTranDays = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblReason = New System.Windows.Forms.Label
        Me.cmbReason = New System.Windows.Forms.ComboBox
        Me.chkWithInvocieRef = New System.Windows.Forms.CheckBox
        Me.dtpGrnDate = New System.Windows.Forms.DateTimePicker
        Me.dtpLrDte = New System.Windows.Forms.DateTimePicker
        Me.dtpGpDte = New System.Windows.Forms.DateTimePicker
        Me.dtpRefDte = New System.Windows.Forms.DateTimePicker
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmbSource = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtGpNo = New System.Windows.Forms.TextBox
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.txtTransporter = New System.Windows.Forms.TextBox
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.lblRemark = New System.Windows.Forms.Label
        Me.lblTransporter = New System.Windows.Forms.Label
        Me.lblGp = New System.Windows.Forms.Label
        Me.lblRef = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtShippers = New System.Windows.Forms.TextBox
        Me.txtStnValue = New System.Windows.Forms.TextBox
        Me.txtLrNo = New System.Windows.Forms.TextBox
        Me.txtGrnNo = New System.Windows.Forms.TextBox
        Me.lblStn = New System.Windows.Forms.Label
        Me.lblLr = New System.Windows.Forms.Label
        Me.lblSource = New System.Windows.Forms.Label
        Me.lblGrn = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtRate = New System.Windows.Forms.TextBox
        Me.txtDiscRate = New System.Windows.Forms.TextBox
        Me.cmdViewProductwiseTax = New System.Windows.Forms.Button
        Me.txtBillQty = New System.Windows.Forms.TextBox
        Me.cmbBatch = New IBISComboBox.IBISComboBox
        Me.cmbPONo = New IBISComboBox.IBISComboBox
        Me.txtLooses = New System.Windows.Forms.TextBox
        Me.txtCartons = New System.Windows.Forms.TextBox
        Me.dtpMfgDate = New System.Windows.Forms.DateTimePicker
        Me.dtpExpDate = New System.Windows.Forms.DateTimePicker
        Me.txtBatchId = New System.Windows.Forms.TextBox
        Me.txtFreeQty = New System.Windows.Forms.TextBox
        Me.txtRecQty = New System.Windows.Forms.TextBox
        Me.txtDcQty = New System.Windows.Forms.TextBox
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.grdGrn = New AxMSFlexGridLib.AxMSFlexGrid
        Me.tbFind = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdViewGRN = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.grdFind = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.cmdTaxDetails = New System.Windows.Forms.Button
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.lblS = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbGrn.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdGrn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbFind.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbGrn
        '
        Me.tbGrn.Controls.Add(Me.tbDetails)
        Me.tbGrn.Controls.Add(Me.tbFind)
        Me.tbGrn.Location = New System.Drawing.Point(8, 8)
        Me.tbGrn.Name = "tbGrn"
        Me.tbGrn.SelectedIndex = 0
        Me.tbGrn.Size = New System.Drawing.Size(1067, 570)
        Me.tbGrn.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.Controls.Add(Me.Panel3)
        Me.tbDetails.Controls.Add(Me.Panel2)
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Size = New System.Drawing.Size(1059, 544)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtTaxablecharges)
        Me.Panel3.Controls.Add(Me.txtGrnValue)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.txtOtherCharges)
        Me.Panel3.Controls.Add(Me.txtUnloadingRate)
        Me.Panel3.Controls.Add(Me.txtTranDays)
        Me.Panel3.Location = New System.Drawing.Point(8, 502)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1041, 37)
        Me.Panel3.TabIndex = 3
        '
        'txtTaxablecharges
        '
        Me.txtTaxablecharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxablecharges.Location = New System.Drawing.Point(232, 9)
        Me.txtTaxablecharges.Name = "txtTaxablecharges"
        Me.txtTaxablecharges.Size = New System.Drawing.Size(96, 20)
        Me.txtTaxablecharges.TabIndex = 22
        Me.txtTaxablecharges.Visible = False
        '
        'txtGrnValue
        '
        Me.txtGrnValue.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtGrnValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrnValue.Location = New System.Drawing.Point(901, 8)
        Me.txtGrnValue.Name = "txtGrnValue"
        Me.txtGrnValue.ReadOnly = True
        Me.txtGrnValue.Size = New System.Drawing.Size(125, 20)
        Me.txtGrnValue.TabIndex = 0
        Me.txtGrnValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtGrnValue, "GRN Value")
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(837, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 20)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Grn Value:"
        '
        'txtOtherCharges
        '
        Me.txtOtherCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOtherCharges.Location = New System.Drawing.Point(645, 8)
        Me.txtOtherCharges.Name = "txtOtherCharges"
        Me.txtOtherCharges.Size = New System.Drawing.Size(125, 20)
        Me.txtOtherCharges.TabIndex = 24
        Me.txtOtherCharges.Visible = False
        '
        'txtUnloadingRate
        '
        Me.txtUnloadingRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnloadingRate.Location = New System.Drawing.Point(336, 8)
        Me.txtUnloadingRate.Name = "txtUnloadingRate"
        Me.txtUnloadingRate.Size = New System.Drawing.Size(125, 20)
        Me.txtUnloadingRate.TabIndex = 23
        Me.txtUnloadingRate.Visible = False
        '
        'txtTranDays
        '
        Me.txtTranDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTranDays.Location = New System.Drawing.Point(96, 8)
        Me.txtTranDays.Name = "txtTranDays"
        Me.txtTranDays.Size = New System.Drawing.Size(125, 20)
        Me.txtTranDays.TabIndex = 21
        Me.txtTranDays.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblReason)
        Me.Panel2.Controls.Add(Me.cmbReason)
        Me.Panel2.Controls.Add(Me.chkWithInvocieRef)
        Me.Panel2.Controls.Add(Me.dtpGrnDate)
        Me.Panel2.Controls.Add(Me.dtpLrDte)
        Me.Panel2.Controls.Add(Me.dtpGpDte)
        Me.Panel2.Controls.Add(Me.dtpRefDte)
        Me.Panel2.Controls.Add(Me.cmdView)
        Me.Panel2.Controls.Add(Me.cmbSource)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtGpNo)
        Me.Panel2.Controls.Add(Me.txtRemark)
        Me.Panel2.Controls.Add(Me.txtTransporter)
        Me.Panel2.Controls.Add(Me.txtRefNo)
        Me.Panel2.Controls.Add(Me.lblRemark)
        Me.Panel2.Controls.Add(Me.lblTransporter)
        Me.Panel2.Controls.Add(Me.lblGp)
        Me.Panel2.Controls.Add(Me.lblRef)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.txtShippers)
        Me.Panel2.Controls.Add(Me.txtStnValue)
        Me.Panel2.Controls.Add(Me.txtLrNo)
        Me.Panel2.Controls.Add(Me.txtGrnNo)
        Me.Panel2.Controls.Add(Me.lblStn)
        Me.Panel2.Controls.Add(Me.lblLr)
        Me.Panel2.Controls.Add(Me.lblSource)
        Me.Panel2.Controls.Add(Me.lblGrn)
        Me.Panel2.Location = New System.Drawing.Point(8, 11)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1043, 110)
        Me.Panel2.TabIndex = 0
        '
        'lblReason
        '
        Me.lblReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReason.Location = New System.Drawing.Point(1, 81)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(101, 21)
        Me.lblReason.TabIndex = 19
        Me.lblReason.Text = "Reason Name :"
        '
        'cmbReason
        '
        Me.cmbReason.FormattingEnabled = True
        Me.cmbReason.Location = New System.Drawing.Point(110, 81)
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(244, 21)
        Me.cmbReason.TabIndex = 18
        '
        'chkWithInvocieRef
        '
        Me.chkWithInvocieRef.Location = New System.Drawing.Point(950, 60)
        Me.chkWithInvocieRef.Name = "chkWithInvocieRef"
        Me.chkWithInvocieRef.Size = New System.Drawing.Size(86, 21)
        Me.chkWithInvocieRef.TabIndex = 17
        Me.chkWithInvocieRef.Text = "Invoice Ref"
        Me.chkWithInvocieRef.UseVisualStyleBackColor = True
        '
        'dtpGrnDate
        '
        Me.dtpGrnDate.Checked = False
        Me.dtpGrnDate.CustomFormat = ""
        Me.dtpGrnDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpGrnDate.Location = New System.Drawing.Point(237, 8)
        Me.dtpGrnDate.Name = "dtpGrnDate"
        Me.dtpGrnDate.ShowCheckBox = True
        Me.dtpGrnDate.Size = New System.Drawing.Size(118, 20)
        Me.dtpGrnDate.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpGrnDate, "Grn Date")
        '
        'dtpLrDte
        '
        Me.dtpLrDte.Checked = False
        Me.dtpLrDte.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpLrDte.Location = New System.Drawing.Point(563, 34)
        Me.dtpLrDte.Name = "dtpLrDte"
        Me.dtpLrDte.ShowCheckBox = True
        Me.dtpLrDte.Size = New System.Drawing.Size(118, 20)
        Me.dtpLrDte.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.dtpLrDte, "Lorry Receipt Date")
        '
        'dtpGpDte
        '
        Me.dtpGpDte.Checked = False
        Me.dtpGpDte.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpGpDte.Location = New System.Drawing.Point(237, 32)
        Me.dtpGpDte.Name = "dtpGpDte"
        Me.dtpGpDte.ShowCheckBox = True
        Me.dtpGpDte.Size = New System.Drawing.Size(118, 20)
        Me.dtpGpDte.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.dtpGpDte, "Excise Gate Pass Date")
        '
        'dtpRefDte
        '
        Me.dtpRefDte.Checked = False
        Me.dtpRefDte.CustomFormat = "dd/MM/yyyy"
        Me.dtpRefDte.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRefDte.Location = New System.Drawing.Point(563, 10)
        Me.dtpRefDte.Name = "dtpRefDte"
        Me.dtpRefDte.ShowCheckBox = True
        Me.dtpRefDte.Size = New System.Drawing.Size(118, 20)
        Me.dtpRefDte.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.dtpRefDte, "Stn Date")
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(683, 10)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(50, 20)
        Me.cmdView.TabIndex = 5
        Me.cmdView.Text = "View"
        Me.ToolTip1.SetToolTip(Me.cmdView, "View Interdepot Details")
        '
        'cmbSource
        '
        Me.cmbSource.BackColor = System.Drawing.Color.Bisque
        Me.cmbSource.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbSource.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbSource.ColumnNum = 2
        Me.cmbSource.ColumnWidth = "220;20"
        Me.cmbSource.DisplayMember = "Text"
        Me.cmbSource.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSource.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbSource.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbSource.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbSource.DropDownWidth = 280
        Me.cmbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSource.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbSource.GridLineHorizontal = False
        Me.cmbSource.GridLineVertical = False
        Me.cmbSource.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbSource.Location = New System.Drawing.Point(803, 10)
        Me.cmbSource.ManagingFastMouseMoving = True
        Me.cmbSource.ManagingFastMouseMovingInterval = 30
        Me.cmbSource.Name = "cmbSource"
        Me.cmbSource.Size = New System.Drawing.Size(233, 21)
        Me.cmbSource.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmbSource, "Source ( Transfer/Purchase )")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(228, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(9, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "/"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(553, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(9, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "/"
        '
        'txtGpNo
        '
        Me.txtGpNo.BackColor = System.Drawing.Color.Bisque
        Me.txtGpNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGpNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGpNo.Location = New System.Drawing.Point(110, 32)
        Me.txtGpNo.MaxLength = 20
        Me.txtGpNo.Name = "txtGpNo"
        Me.txtGpNo.Size = New System.Drawing.Size(118, 20)
        Me.txtGpNo.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtGpNo, "Excise Gate Pass Number")
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.White
        Me.txtRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemark.Location = New System.Drawing.Point(435, 58)
        Me.txtRemark.MaxLength = 50
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(509, 20)
        Me.txtRemark.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.txtRemark, "Remarks")
        '
        'txtTransporter
        '
        Me.txtTransporter.BackColor = System.Drawing.Color.Bisque
        Me.txtTransporter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTransporter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransporter.Location = New System.Drawing.Point(803, 34)
        Me.txtTransporter.MaxLength = 50
        Me.txtTransporter.Name = "txtTransporter"
        Me.txtTransporter.Size = New System.Drawing.Size(233, 20)
        Me.txtTransporter.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtTransporter, "Transporter Name")
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRefNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRefNo.Location = New System.Drawing.Point(435, 10)
        Me.txtRefNo.MaxLength = 20
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(118, 20)
        Me.txtRefNo.TabIndex = 3
        Me.txtRefNo.Tag = "REF_NO"
        Me.ToolTip1.SetToolTip(Me.txtRefNo, "STN Number")
        '
        'lblRemark
        '
        Me.lblRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemark.Location = New System.Drawing.Point(355, 58)
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Size = New System.Drawing.Size(80, 16)
        Me.lblRemark.TabIndex = 0
        Me.lblRemark.Text = "Remarks:"
        '
        'lblTransporter
        '
        Me.lblTransporter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransporter.Location = New System.Drawing.Point(739, 34)
        Me.lblTransporter.Name = "lblTransporter"
        Me.lblTransporter.Size = New System.Drawing.Size(66, 16)
        Me.lblTransporter.TabIndex = 0
        Me.lblTransporter.Text = "Transporter:"
        '
        'lblGp
        '
        Me.lblGp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGp.Location = New System.Drawing.Point(1, 32)
        Me.lblGp.Name = "lblGp"
        Me.lblGp.Size = New System.Drawing.Size(110, 16)
        Me.lblGp.TabIndex = 0
        Me.lblGp.Text = "Ex GP No./Date:"
        '
        'lblRef
        '
        Me.lblRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRef.Location = New System.Drawing.Point(355, 10)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(80, 16)
        Me.lblRef.TabIndex = 0
        Me.lblRef.Text = "STN No./Date:"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(228, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(9, 20)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "/"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(553, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(9, 20)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "/"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(228, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(9, 20)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "/"
        '
        'txtShippers
        '
        Me.txtShippers.BackColor = System.Drawing.Color.Bisque
        Me.txtShippers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShippers.Location = New System.Drawing.Point(237, 56)
        Me.txtShippers.MaxLength = 4
        Me.txtShippers.Name = "txtShippers"
        Me.txtShippers.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtShippers.Size = New System.Drawing.Size(118, 20)
        Me.txtShippers.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtShippers, "Number of Shippers")
        '
        'txtStnValue
        '
        Me.txtStnValue.BackColor = System.Drawing.Color.Bisque
        Me.txtStnValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStnValue.Location = New System.Drawing.Point(110, 56)
        Me.txtStnValue.MaxLength = 12
        Me.txtStnValue.Name = "txtStnValue"
        Me.txtStnValue.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtStnValue.Size = New System.Drawing.Size(118, 20)
        Me.txtStnValue.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtStnValue, "STN Value")
        '
        'txtLrNo
        '
        Me.txtLrNo.BackColor = System.Drawing.Color.Bisque
        Me.txtLrNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLrNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLrNo.Location = New System.Drawing.Point(435, 34)
        Me.txtLrNo.MaxLength = 20
        Me.txtLrNo.Name = "txtLrNo"
        Me.txtLrNo.Size = New System.Drawing.Size(118, 20)
        Me.txtLrNo.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtLrNo, "Lorry Reciept Number")
        '
        'txtGrnNo
        '
        Me.txtGrnNo.BackColor = System.Drawing.Color.Bisque
        Me.txtGrnNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrnNo.Location = New System.Drawing.Point(110, 8)
        Me.txtGrnNo.MaxLength = 20
        Me.txtGrnNo.Name = "txtGrnNo"
        Me.txtGrnNo.Size = New System.Drawing.Size(118, 20)
        Me.txtGrnNo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtGrnNo, "Grn No")
        '
        'lblStn
        '
        Me.lblStn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStn.Location = New System.Drawing.Point(1, 56)
        Me.lblStn.Name = "lblStn"
        Me.lblStn.Size = New System.Drawing.Size(110, 16)
        Me.lblStn.TabIndex = 0
        Me.lblStn.Text = "STN Value/Shippers:"
        '
        'lblLr
        '
        Me.lblLr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLr.Location = New System.Drawing.Point(355, 34)
        Me.lblLr.Name = "lblLr"
        Me.lblLr.Size = New System.Drawing.Size(80, 16)
        Me.lblLr.TabIndex = 0
        Me.lblLr.Text = "LR No./Date:"
        '
        'lblSource
        '
        Me.lblSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Location = New System.Drawing.Point(739, 10)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(66, 16)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "Source:"
        '
        'lblGrn
        '
        Me.lblGrn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrn.Location = New System.Drawing.Point(2, 8)
        Me.lblGrn.Name = "lblGrn"
        Me.lblGrn.Size = New System.Drawing.Size(110, 16)
        Me.lblGrn.TabIndex = 0
        Me.lblGrn.Text = "GRN No./Date:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtRate)
        Me.GroupBox1.Controls.Add(Me.txtDiscRate)
        Me.GroupBox1.Controls.Add(Me.cmdViewProductwiseTax)
        Me.GroupBox1.Controls.Add(Me.txtBillQty)
        Me.GroupBox1.Controls.Add(Me.cmbBatch)
        Me.GroupBox1.Controls.Add(Me.cmbPONo)
        Me.GroupBox1.Controls.Add(Me.txtLooses)
        Me.GroupBox1.Controls.Add(Me.txtCartons)
        Me.GroupBox1.Controls.Add(Me.dtpMfgDate)
        Me.GroupBox1.Controls.Add(Me.dtpExpDate)
        Me.GroupBox1.Controls.Add(Me.txtBatchId)
        Me.GroupBox1.Controls.Add(Me.txtFreeQty)
        Me.GroupBox1.Controls.Add(Me.txtRecQty)
        Me.GroupBox1.Controls.Add(Me.txtDcQty)
        Me.GroupBox1.Controls.Add(Me.cmbProduct)
        Me.GroupBox1.Controls.Add(Me.grdGrn)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 121)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1043, 375)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtRate
        '
        Me.txtRate.Location = New System.Drawing.Point(564, 95)
        Me.txtRate.MaxLength = 10
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(66, 20)
        Me.txtRate.TabIndex = 12
        Me.txtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRate, "Rate")
        Me.txtRate.Visible = False
        '
        'txtDiscRate
        '
        Me.txtDiscRate.Location = New System.Drawing.Point(492, 93)
        Me.txtDiscRate.MaxLength = 10
        Me.txtDiscRate.Name = "txtDiscRate"
        Me.txtDiscRate.Size = New System.Drawing.Size(66, 20)
        Me.txtDiscRate.TabIndex = 11
        Me.txtDiscRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDiscRate, "Disc %")
        Me.txtDiscRate.Visible = False
        '
        'cmdViewProductwiseTax
        '
        Me.cmdViewProductwiseTax.Location = New System.Drawing.Point(514, 123)
        Me.cmdViewProductwiseTax.Name = "cmdViewProductwiseTax"
        Me.cmdViewProductwiseTax.Size = New System.Drawing.Size(44, 23)
        Me.cmdViewProductwiseTax.TabIndex = 14
        Me.cmdViewProductwiseTax.Text = "---"
        Me.cmdViewProductwiseTax.UseVisualStyleBackColor = True
        '
        'txtBillQty
        '
        Me.txtBillQty.Location = New System.Drawing.Point(467, 67)
        Me.txtBillQty.MaxLength = 10
        Me.txtBillQty.Name = "txtBillQty"
        Me.txtBillQty.Size = New System.Drawing.Size(50, 20)
        Me.txtBillQty.TabIndex = 9
        Me.txtBillQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtBillQty, "Billed Quantity")
        '
        'cmbBatch
        '
        Me.cmbBatch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbBatch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatch.ColumnNum = 4
        Me.cmbBatch.ColumnWidth = "50;0;0;0"
        Me.cmbBatch.DisplayMember = "Text"
        Me.cmbBatch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatch.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbBatch.DropDownWidth = 100
        Me.cmbBatch.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatch.GridLineHorizontal = True
        Me.cmbBatch.GridLineVertical = True
        Me.cmbBatch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBatch.Location = New System.Drawing.Point(136, 67)
        Me.cmbBatch.ManagingFastMouseMoving = True
        Me.cmbBatch.ManagingFastMouseMovingInterval = 30
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Size = New System.Drawing.Size(58, 21)
        Me.cmbBatch.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmbBatch, "Batches")
        Me.cmbBatch.Visible = False
        '
        'cmbPONo
        '
        Me.cmbPONo.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbPONo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPONo.ColumnNum = 4
        Me.cmbPONo.ColumnWidth = "50;0;0;0"
        Me.cmbPONo.DisplayMember = "Text"
        Me.cmbPONo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPONo.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPONo.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPONo.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbPONo.DropDownWidth = 100
        Me.cmbPONo.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPONo.GridLineHorizontal = True
        Me.cmbPONo.GridLineVertical = True
        Me.cmbPONo.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPONo.Location = New System.Drawing.Point(34, 125)
        Me.cmbPONo.ManagingFastMouseMoving = True
        Me.cmbPONo.ManagingFastMouseMovingInterval = 30
        Me.cmbPONo.Name = "cmbPONo"
        Me.cmbPONo.Size = New System.Drawing.Size(140, 21)
        Me.cmbPONo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbPONo, "Products")
        '
        'txtLooses
        '
        Me.txtLooses.Location = New System.Drawing.Point(674, 67)
        Me.txtLooses.MaxLength = 5
        Me.txtLooses.Name = "txtLooses"
        Me.txtLooses.Size = New System.Drawing.Size(64, 20)
        Me.txtLooses.TabIndex = 13
        Me.txtLooses.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtLooses, "Looses")
        '
        'txtCartons
        '
        Me.txtCartons.Location = New System.Drawing.Point(609, 67)
        Me.txtCartons.MaxLength = 5
        Me.txtCartons.Name = "txtCartons"
        Me.txtCartons.Size = New System.Drawing.Size(51, 20)
        Me.txtCartons.TabIndex = 12
        Me.txtCartons.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCartons, "Cartons")
        '
        'dtpMfgDate
        '
        Me.dtpMfgDate.Checked = False
        Me.dtpMfgDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMfgDate.Location = New System.Drawing.Point(200, 67)
        Me.dtpMfgDate.Name = "dtpMfgDate"
        Me.dtpMfgDate.ShowCheckBox = True
        Me.dtpMfgDate.Size = New System.Drawing.Size(61, 20)
        Me.dtpMfgDate.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.dtpMfgDate, "Manufactured Date")
        '
        'dtpExpDate
        '
        Me.dtpExpDate.Checked = False
        Me.dtpExpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpDate.Location = New System.Drawing.Point(267, 67)
        Me.dtpExpDate.Name = "dtpExpDate"
        Me.dtpExpDate.ShowCheckBox = True
        Me.dtpExpDate.Size = New System.Drawing.Size(69, 20)
        Me.dtpExpDate.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.dtpExpDate, "Expired Date")
        '
        'txtBatchId
        '
        Me.txtBatchId.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBatchId.Location = New System.Drawing.Point(83, 68)
        Me.txtBatchId.MaxLength = 20
        Me.txtBatchId.Name = "txtBatchId"
        Me.txtBatchId.Size = New System.Drawing.Size(47, 20)
        Me.txtBatchId.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtBatchId, "Batch No")
        '
        'txtFreeQty
        '
        Me.txtFreeQty.Location = New System.Drawing.Point(523, 69)
        Me.txtFreeQty.MaxLength = 10
        Me.txtFreeQty.Name = "txtFreeQty"
        Me.txtFreeQty.Size = New System.Drawing.Size(66, 20)
        Me.txtFreeQty.TabIndex = 10
        Me.txtFreeQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFreeQty, "Free Quantity")
        '
        'txtRecQty
        '
        Me.txtRecQty.Location = New System.Drawing.Point(399, 67)
        Me.txtRecQty.MaxLength = 10
        Me.txtRecQty.Name = "txtRecQty"
        Me.txtRecQty.Size = New System.Drawing.Size(62, 20)
        Me.txtRecQty.TabIndex = 8
        Me.txtRecQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRecQty, "Received Quantity")
        '
        'txtDcQty
        '
        Me.txtDcQty.Location = New System.Drawing.Point(342, 67)
        Me.txtDcQty.MaxLength = 10
        Me.txtDcQty.Name = "txtDcQty"
        Me.txtDcQty.Size = New System.Drawing.Size(51, 20)
        Me.txtDcQty.TabIndex = 7
        Me.txtDcQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDcQty, "In Quantity")
        '
        'cmbProduct
        '
        Me.cmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatPopup
        Me.cmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProduct.ColumnNum = 4
        Me.cmbProduct.ColumnWidth = "200;100;0;0"
        Me.cmbProduct.DisplayMember = "Text"
        Me.cmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbProduct.DropDownWidth = 340
        Me.cmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProduct.GridLineHorizontal = True
        Me.cmbProduct.GridLineVertical = True
        Me.cmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProduct.Location = New System.Drawing.Point(16, 68)
        Me.cmbProduct.ManagingFastMouseMoving = True
        Me.cmbProduct.ManagingFastMouseMovingInterval = 30
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(61, 21)
        Me.cmbProduct.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbProduct, "Products")
        '
        'grdGrn
        '
        Me.grdGrn.Location = New System.Drawing.Point(10, 16)
        Me.grdGrn.Name = "grdGrn"
        Me.grdGrn.OcxState = CType(resources.GetObject("grdGrn.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdGrn.Size = New System.Drawing.Size(1030, 354)
        Me.grdGrn.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.grdGrn, "Goods Receipt Notes Details")
        '
        'tbFind
        '
        Me.tbFind.Controls.Add(Me.GroupBox3)
        Me.tbFind.Location = New System.Drawing.Point(4, 22)
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(1059, 544)
        Me.tbFind.TabIndex = 1
        Me.tbFind.Text = "List"
        Me.tbFind.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdViewGRN)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.dtpToDate)
        Me.GroupBox3.Controls.Add(Me.dtpFromDate)
        Me.GroupBox3.Controls.Add(Me.grdFind)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox3.Location = New System.Drawing.Point(10, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1040, 528)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'cmdViewGRN
        '
        Me.cmdViewGRN.Location = New System.Drawing.Point(331, 11)
        Me.cmdViewGRN.Name = "cmdViewGRN"
        Me.cmdViewGRN.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewGRN.TabIndex = 17
        Me.cmdViewGRN.Text = "View"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(175, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "To Date :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "From Date :"
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(230, 12)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = True
        Me.dtpToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDate.TabIndex = 14
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(74, 12)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = True
        Me.dtpFromDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFromDate.TabIndex = 13
        '
        'grdFind
        '
        Me.grdFind.Location = New System.Drawing.Point(8, 40)
        Me.grdFind.Name = "grdFind"
        Me.grdFind.OcxState = CType(resources.GetObject("grdFind.OcxState"), System.Windows.Forms.AxHost.State)
        Me.grdFind.Size = New System.Drawing.Size(1023, 479)
        Me.grdFind.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.grdFind, "Goods Receipt Note Details")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.cmdTaxDetails)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 577)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1063, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(1009, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'cmdTaxDetails
        '
        Me.cmdTaxDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaxDetails.Location = New System.Drawing.Point(737, 16)
        Me.cmdTaxDetails.Name = "cmdTaxDetails"
        Me.cmdTaxDetails.Size = New System.Drawing.Size(96, 24)
        Me.cmdTaxDetails.TabIndex = 1
        Me.cmdTaxDetails.Text = "&TaxDetails"
        Me.ToolTip1.SetToolTip(Me.cmdTaxDetails, "Tax Details")
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(1049, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(8, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(983, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(959, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(935, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(911, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(887, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(861, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CmdEdit, "Edit")
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(836, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 18)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(723, 20)
        Me.txtInformation.TabIndex = 0
        '
        'lblS
        '
        Me.lblS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS.Location = New System.Drawing.Point(0, 80)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(110, 16)
        Me.lblS.TabIndex = 0
        Me.lblS.Text = "STN Value/Shippers:"
        '
        'FrmPurchase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1080, 629)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbGrn)
        Me.KeyPreview = True
        Me.Name = "FrmPurchase"
        Me.Text = "Goods Receipt Note"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbGrn.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdGrn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbFind.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.grdFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
