Partial Class FrmRGA
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRGA))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdAttachScanDoc = New System.Windows.Forms.Button
        Me.cmdFullInvReturn = New System.Windows.Forms.Button
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipRGA = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.DtpRGADate = New System.Windows.Forms.DateTimePicker
        Me.TxtRefNo = New System.Windows.Forms.TextBox
        Me.txtRgaNo = New System.Windows.Forms.TextBox
        Me.DtpLRDate = New System.Windows.Forms.DateTimePicker
        Me.txtLRNo = New System.Windows.Forms.TextBox
        Me.txtRgaValue = New System.Windows.Forms.TextBox
        Me.cmdCreditNote = New System.Windows.Forms.Button
        Me.TxtRGAAmount = New System.Windows.Forms.TextBox
        Me.txtCrNoteNo = New System.Windows.Forms.TextBox
        Me.CmbProduct = New IBISComboBox.IBISComboBox
        Me.CmbReason = New IBISComboBox.IBISComboBox
        Me.CmbInvoice = New IBISComboBox.IBISComboBox
        Me.TxtRetQty = New System.Windows.Forms.TextBox
        Me.txtBatchNumber = New System.Windows.Forms.TextBox
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.TxtTax = New System.Windows.Forms.TextBox
        Me.TxtPrice = New System.Windows.Forms.TextBox
        Me.TxtMrp = New System.Windows.Forms.TextBox
        Me.TxtRetFree = New System.Windows.Forms.TextBox
        Me.TxtInvQty = New System.Windows.Forms.TextBox
        Me.TxtInvFree = New System.Windows.Forms.TextBox
        Me.TxtStatus = New System.Windows.Forms.TextBox
        Me.DtpExpDt = New System.Windows.Forms.DateTimePicker
        Me.TxtFrieght = New System.Windows.Forms.TextBox
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.cmbBatchNo = New IBISComboBox.IBISComboBox
        Me.txtCashdisc = New System.Windows.Forms.TextBox
        Me.txtSpDisc = New System.Windows.Forms.TextBox
        Me.txtCartonNo = New System.Windows.Forms.TextBox
        Me.txtCartonRefNo = New System.Windows.Forms.TextBox
        Me.txtProductCartonRefNo = New System.Windows.Forms.TextBox
        Me.txtProductCartonNo = New System.Windows.Forms.TextBox
        Me.fgDet = New AxMSFlexGridLib.AxMSFlexGrid
        Me.flxList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtNoofCases = New System.Windows.Forms.TextBox
        Me.DtpReceivedDate = New System.Windows.Forms.DateTimePicker
        Me.cmdCreditNoteBulk = New System.Windows.Forms.Button
        Me.txtSchemePer = New System.Windows.Forms.TextBox
        Me.txtDiscRate = New System.Windows.Forms.TextBox
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.grpBatch = New System.Windows.Forms.GroupBox
        Me.dgvBatch = New System.Windows.Forms.DataGridView
        Me.cmdOk = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmdGetBatches = New System.Windows.Forms.Button
        Me.dtpExpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtpExpFromDate = New System.Windows.Forms.DateTimePicker
        Me.GrpOfferRatio = New System.Windows.Forms.GroupBox
        Me.GrdProdRatio = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CmbProd = New IBISComboBox.IBISComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbCust = New IBISComboBox.IBISComboBox
        Me.CmdCloseOffer = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmdFindOffer = New System.Windows.Forms.Button
        Me.GrpProdHelp = New System.Windows.Forms.GroupBox
        Me.GrdProdHelp = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbAccName = New IBISComboBox.IBISComboBox
        Me.CmdClose = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmdProdFind = New System.Windows.Forms.Button
        Me.TxtBatches = New System.Windows.Forms.TextBox
        Me.TxtProd = New System.Windows.Forms.TextBox
        Me.cmdBatch = New System.Windows.Forms.Button
        Me.cmdRevRGA = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.LblStatus = New System.Windows.Forms.Label
        Me.GrpFooter = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.chkIsPreGST = New System.Windows.Forms.CheckBox
        Me.cmbReasonType = New System.Windows.Forms.ComboBox
        Me.lblReasonType = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblCartonNo = New System.Windows.Forms.Label
        Me.lblCartonRefNo = New System.Windows.Forms.Label
        Me.CmbCustCode = New IBISComboBox.IBISComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.CmdOfferRatio = New System.Windows.Forms.Button
        Me.CmdProductHelp = New System.Windows.Forms.Button
        Me.ChkIsVAT = New System.Windows.Forms.CheckBox
        Me.lblApproval = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.lblDestination = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.cmdViewRGA = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2.SuspendLayout()
        CType(Me.fgDet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.grpBatch.SuspendLayout()
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOfferRatio.SuspendLayout()
        CType(Me.GrdProdRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProdHelp.SuspendLayout()
        CType(Me.GrdProdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFooter.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdAttachScanDoc)
        Me.GroupBox2.Controls.Add(Me.cmdFullInvReturn)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 597)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        '
        'cmdAttachScanDoc
        '
        Me.cmdAttachScanDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttachScanDoc.Location = New System.Drawing.Point(549, 16)
        Me.cmdAttachScanDoc.Name = "cmdAttachScanDoc"
        Me.cmdAttachScanDoc.Size = New System.Drawing.Size(126, 23)
        Me.cmdAttachScanDoc.TabIndex = 36
        Me.cmdAttachScanDoc.Text = "Attach Scan Doc"
        Me.cmdAttachScanDoc.UseVisualStyleBackColor = True
        '
        'cmdFullInvReturn
        '
        Me.cmdFullInvReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFullInvReturn.Location = New System.Drawing.Point(676, 16)
        Me.cmdFullInvReturn.Name = "cmdFullInvReturn"
        Me.cmdFullInvReturn.Size = New System.Drawing.Size(132, 23)
        Me.cmdFullInvReturn.TabIndex = 31
        Me.cmdFullInvReturn.Text = "Full &Invoice Return"
        Me.cmdFullInvReturn.UseVisualStyleBackColor = True
        Me.cmdFullInvReturn.Visible = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(983, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 31
        Me.ToolTipRGA.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(957, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 30
        Me.ToolTipRGA.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(933, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 29
        Me.ToolTipRGA.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(909, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 28
        Me.ToolTipRGA.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(885, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 27
        Me.ToolTipRGA.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(861, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 26
        Me.ToolTipRGA.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(835, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 25
        Me.ToolTipRGA.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(810, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipRGA.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(535, 20)
        Me.txtInformation.TabIndex = 35
        Me.txtInformation.Text = "Return Good Advice"
        Me.ToolTipRGA.SetToolTip(Me.txtInformation, "Information Status")
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(77, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(683, 20)
        Me.txtRemarks.TabIndex = 22
        Me.ToolTipRGA.SetToolTip(Me.txtRemarks, "Remarks")
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(706, 14)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 5
        Me.ToolTipRGA.SetToolTip(Me.DtpRefDate, "Reference Date")
        '
        'DtpRGADate
        '
        Me.DtpRGADate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRGADate.Location = New System.Drawing.Point(244, 13)
        Me.DtpRGADate.Name = "DtpRGADate"
        Me.DtpRGADate.ShowCheckBox = True
        Me.DtpRGADate.Size = New System.Drawing.Size(95, 20)
        Me.DtpRGADate.TabIndex = 3
        Me.ToolTipRGA.SetToolTip(Me.DtpRGADate, "RGA Date")
        '
        'TxtRefNo
        '
        Me.TxtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.TxtRefNo.Location = New System.Drawing.Point(590, 15)
        Me.TxtRefNo.MaxLength = 200
        Me.TxtRefNo.Name = "TxtRefNo"
        Me.TxtRefNo.Size = New System.Drawing.Size(110, 20)
        Me.TxtRefNo.TabIndex = 4
        Me.ToolTipRGA.SetToolTip(Me.TxtRefNo, "Reference No")
        '
        'txtRgaNo
        '
        Me.txtRgaNo.Location = New System.Drawing.Point(126, 13)
        Me.txtRgaNo.Name = "txtRgaNo"
        Me.txtRgaNo.Size = New System.Drawing.Size(112, 20)
        Me.txtRgaNo.TabIndex = 2
        Me.ToolTipRGA.SetToolTip(Me.txtRgaNo, "RGA No")
        '
        'DtpLRDate
        '
        Me.DtpLRDate.CustomFormat = ""
        Me.DtpLRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLRDate.Location = New System.Drawing.Point(706, 40)
        Me.DtpLRDate.Name = "DtpLRDate"
        Me.DtpLRDate.ShowCheckBox = True
        Me.DtpLRDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpLRDate.TabIndex = 10
        Me.ToolTipRGA.SetToolTip(Me.DtpLRDate, "LR Date")
        '
        'txtLRNo
        '
        Me.txtLRNo.BackColor = System.Drawing.Color.Bisque
        Me.txtLRNo.Location = New System.Drawing.Point(590, 40)
        Me.txtLRNo.MaxLength = 50
        Me.txtLRNo.Name = "txtLRNo"
        Me.txtLRNo.Size = New System.Drawing.Size(110, 20)
        Me.txtLRNo.TabIndex = 9
        Me.ToolTipRGA.SetToolTip(Me.txtLRNo, "LR No")
        '
        'txtRgaValue
        '
        Me.txtRgaValue.Location = New System.Drawing.Point(848, 14)
        Me.txtRgaValue.Name = "txtRgaValue"
        Me.txtRgaValue.Size = New System.Drawing.Size(128, 20)
        Me.txtRgaValue.TabIndex = 23
        Me.txtRgaValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtRgaValue, "RGA Value")
        '
        'cmdCreditNote
        '
        Me.cmdCreditNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCreditNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreditNote.Location = New System.Drawing.Point(832, 498)
        Me.cmdCreditNote.Name = "cmdCreditNote"
        Me.cmdCreditNote.Size = New System.Drawing.Size(160, 24)
        Me.cmdCreditNote.TabIndex = 24
        Me.cmdCreditNote.Text = "Convert To Credit &Note"
        Me.cmdCreditNote.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipRGA.SetToolTip(Me.cmdCreditNote, "Convert To Credit Note")
        '
        'TxtRGAAmount
        '
        Me.TxtRGAAmount.Location = New System.Drawing.Point(499, 499)
        Me.TxtRGAAmount.Name = "TxtRGAAmount"
        Me.TxtRGAAmount.Size = New System.Drawing.Size(82, 20)
        Me.TxtRGAAmount.TabIndex = 28
        Me.ToolTipRGA.SetToolTip(Me.TxtRGAAmount, "LR No")
        Me.TxtRGAAmount.Visible = False
        '
        'txtCrNoteNo
        '
        Me.txtCrNoteNo.Location = New System.Drawing.Point(410, 499)
        Me.txtCrNoteNo.Name = "txtCrNoteNo"
        Me.txtCrNoteNo.Size = New System.Drawing.Size(82, 20)
        Me.txtCrNoteNo.TabIndex = 27
        Me.ToolTipRGA.SetToolTip(Me.txtCrNoteNo, "Reference No")
        Me.txtCrNoteNo.Visible = False
        '
        'CmbProduct
        '
        Me.CmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.CmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProduct.ColumnNum = 4
        Me.CmbProduct.ColumnWidth = "200;30;0;0"
        Me.CmbProduct.DisplayMember = "Text"
        Me.CmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbProduct.DropDownWidth = 250
        Me.CmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProduct.GridLineHorizontal = True
        Me.CmbProduct.GridLineVertical = True
        Me.CmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbProduct.Location = New System.Drawing.Point(8, 131)
        Me.CmbProduct.ManagingFastMouseMoving = True
        Me.CmbProduct.ManagingFastMouseMovingInterval = 30
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Size = New System.Drawing.Size(92, 21)
        Me.CmbProduct.TabIndex = 9
        Me.ToolTipRGA.SetToolTip(Me.CmbProduct, "Product Code / Name")
        Me.CmbProduct.Visible = False
        '
        'CmbReason
        '
        Me.CmbReason.BackColor = System.Drawing.Color.Bisque
        Me.CmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbReason.ColumnNum = 4
        Me.CmbReason.ColumnWidth = "300;25;0;0"
        Me.CmbReason.DisplayMember = "Text"
        Me.CmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbReason.DropDownWidth = 68
        Me.CmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbReason.GridLineHorizontal = True
        Me.CmbReason.GridLineVertical = True
        Me.CmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbReason.Location = New System.Drawing.Point(921, 135)
        Me.CmbReason.ManagingFastMouseMoving = True
        Me.CmbReason.ManagingFastMouseMovingInterval = 30
        Me.CmbReason.Name = "CmbReason"
        Me.CmbReason.Size = New System.Drawing.Size(68, 21)
        Me.CmbReason.TabIndex = 27
        Me.ToolTipRGA.SetToolTip(Me.CmbReason, "Product Code / Name")
        Me.CmbReason.Visible = False
        '
        'CmbInvoice
        '
        Me.CmbInvoice.BackColor = System.Drawing.Color.Bisque
        Me.CmbInvoice.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbInvoice.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbInvoice.ColumnNum = 4
        Me.CmbInvoice.ColumnWidth = "126;0;0;0"
        Me.CmbInvoice.DisplayMember = "Text"
        Me.CmbInvoice.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbInvoice.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbInvoice.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbInvoice.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbInvoice.DropDownWidth = 80
        Me.CmbInvoice.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbInvoice.GridLineHorizontal = True
        Me.CmbInvoice.GridLineVertical = True
        Me.CmbInvoice.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbInvoice.Location = New System.Drawing.Point(224, 132)
        Me.CmbInvoice.ManagingFastMouseMoving = True
        Me.CmbInvoice.ManagingFastMouseMovingInterval = 30
        Me.CmbInvoice.Name = "CmbInvoice"
        Me.CmbInvoice.Size = New System.Drawing.Size(40, 21)
        Me.CmbInvoice.TabIndex = 14
        Me.ToolTipRGA.SetToolTip(Me.CmbInvoice, "Product Code / Name")
        Me.CmbInvoice.Visible = False
        '
        'TxtRetQty
        '
        Me.TxtRetQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetQty.Location = New System.Drawing.Point(459, 135)
        Me.TxtRetQty.MaxLength = 9
        Me.TxtRetQty.Name = "TxtRetQty"
        Me.TxtRetQty.Size = New System.Drawing.Size(58, 20)
        Me.TxtRetQty.TabIndex = 17
        Me.TxtRetQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtRetQty, "Free Qty")
        Me.TxtRetQty.Visible = False
        '
        'txtBatchNumber
        '
        Me.txtBatchNumber.BackColor = System.Drawing.Color.Bisque
        Me.txtBatchNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBatchNumber.Location = New System.Drawing.Point(97, 132)
        Me.txtBatchNumber.MaxLength = 20
        Me.txtBatchNumber.Name = "txtBatchNumber"
        Me.txtBatchNumber.Size = New System.Drawing.Size(90, 20)
        Me.txtBatchNumber.TabIndex = 11
        Me.ToolTipRGA.SetToolTip(Me.txtBatchNumber, "Batch No")
        Me.txtBatchNumber.Visible = False
        '
        'TxtValue
        '
        Me.TxtValue.BackColor = System.Drawing.Color.Bisque
        Me.TxtValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValue.Location = New System.Drawing.Point(852, 135)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(63, 20)
        Me.TxtValue.TabIndex = 24
        Me.TxtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtValue, "Free Qty")
        Me.TxtValue.Visible = False
        '
        'TxtTax
        '
        Me.TxtTax.BackColor = System.Drawing.Color.Bisque
        Me.TxtTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTax.Location = New System.Drawing.Point(651, 135)
        Me.TxtTax.MaxLength = 5
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(58, 20)
        Me.TxtTax.TabIndex = 21
        Me.TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtTax, "Free Qty")
        Me.TxtTax.Visible = False
        '
        'TxtPrice
        '
        Me.TxtPrice.BackColor = System.Drawing.Color.Bisque
        Me.TxtPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrice.Location = New System.Drawing.Point(587, 135)
        Me.TxtPrice.MaxLength = 9
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(58, 20)
        Me.TxtPrice.TabIndex = 20
        Me.TxtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtPrice, "Free Qty")
        Me.TxtPrice.Visible = False
        '
        'TxtMrp
        '
        Me.TxtMrp.BackColor = System.Drawing.Color.Bisque
        Me.TxtMrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrp.Location = New System.Drawing.Point(523, 135)
        Me.TxtMrp.MaxLength = 9
        Me.TxtMrp.Name = "TxtMrp"
        Me.TxtMrp.Size = New System.Drawing.Size(58, 20)
        Me.TxtMrp.TabIndex = 19
        Me.TxtMrp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtMrp, "Free Qty")
        Me.TxtMrp.Visible = False
        '
        'TxtRetFree
        '
        Me.TxtRetFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetFree.Location = New System.Drawing.Point(395, 135)
        Me.TxtRetFree.MaxLength = 9
        Me.TxtRetFree.Name = "TxtRetFree"
        Me.TxtRetFree.Size = New System.Drawing.Size(58, 20)
        Me.TxtRetFree.TabIndex = 18
        Me.TxtRetFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtRetFree, "Free Qty")
        Me.TxtRetFree.Visible = False
        '
        'TxtInvQty
        '
        Me.TxtInvQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtInvQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInvQty.Location = New System.Drawing.Point(335, 135)
        Me.TxtInvQty.MaxLength = 9
        Me.TxtInvQty.Name = "TxtInvQty"
        Me.TxtInvQty.Size = New System.Drawing.Size(58, 20)
        Me.TxtInvQty.TabIndex = 15
        Me.TxtInvQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtInvQty, "Free Qty")
        Me.TxtInvQty.Visible = False
        '
        'TxtInvFree
        '
        Me.TxtInvFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtInvFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInvFree.Location = New System.Drawing.Point(270, 135)
        Me.TxtInvFree.MaxLength = 9
        Me.TxtInvFree.Name = "TxtInvFree"
        Me.TxtInvFree.Size = New System.Drawing.Size(58, 20)
        Me.TxtInvFree.TabIndex = 16
        Me.TxtInvFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtInvFree, "Free Qty")
        Me.TxtInvFree.Visible = False
        '
        'TxtStatus
        '
        Me.TxtStatus.Location = New System.Drawing.Point(706, 40)
        Me.TxtStatus.Name = "TxtStatus"
        Me.TxtStatus.Size = New System.Drawing.Size(96, 20)
        Me.TxtStatus.TabIndex = 10
        Me.ToolTipRGA.SetToolTip(Me.TxtStatus, "RGA No")
        Me.TxtStatus.Visible = False
        '
        'DtpExpDt
        '
        Me.DtpExpDt.CustomFormat = ""
        Me.DtpExpDt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpExpDt.Location = New System.Drawing.Point(440, 16)
        Me.DtpExpDt.Name = "DtpExpDt"
        Me.DtpExpDt.ShowCheckBox = True
        Me.DtpExpDt.Size = New System.Drawing.Size(98, 20)
        Me.DtpExpDt.TabIndex = 11
        Me.ToolTipRGA.SetToolTip(Me.DtpExpDt, "Reference Date")
        '
        'TxtFrieght
        '
        Me.TxtFrieght.BackColor = System.Drawing.Color.White
        Me.TxtFrieght.Location = New System.Drawing.Point(401, 16)
        Me.TxtFrieght.MaxLength = 9
        Me.TxtFrieght.Name = "TxtFrieght"
        Me.TxtFrieght.Size = New System.Drawing.Size(82, 20)
        Me.TxtFrieght.TabIndex = 11
        Me.TxtFrieght.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.TxtFrieght, "Frieght")
        Me.TxtFrieght.Visible = False
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(77, 6)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = True
        Me.dtpFromDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFromDate.TabIndex = 4
        Me.ToolTipRGA.SetToolTip(Me.dtpFromDate, "RGA Date")
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(233, 6)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = True
        Me.dtpToDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDate.TabIndex = 5
        Me.ToolTipRGA.SetToolTip(Me.dtpToDate, "RGA Date")
        '
        'cmbBatchNo
        '
        Me.cmbBatchNo.BackColor = System.Drawing.Color.Bisque
        Me.cmbBatchNo.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbBatchNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatchNo.ColumnNum = 4
        Me.cmbBatchNo.ColumnWidth = "126;0;0;0"
        Me.cmbBatchNo.DisplayMember = "Text"
        Me.cmbBatchNo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatchNo.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatchNo.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatchNo.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbBatchNo.DropDownWidth = 80
        Me.cmbBatchNo.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatchNo.GridLineHorizontal = True
        Me.cmbBatchNo.GridLineVertical = True
        Me.cmbBatchNo.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbBatchNo.Location = New System.Drawing.Point(97, 170)
        Me.cmbBatchNo.ManagingFastMouseMoving = True
        Me.cmbBatchNo.ManagingFastMouseMovingInterval = 30
        Me.cmbBatchNo.Name = "cmbBatchNo"
        Me.cmbBatchNo.Size = New System.Drawing.Size(90, 21)
        Me.cmbBatchNo.TabIndex = 12
        Me.ToolTipRGA.SetToolTip(Me.cmbBatchNo, "Batch Number")
        Me.cmbBatchNo.Visible = False
        '
        'txtCashdisc
        '
        Me.txtCashdisc.BackColor = System.Drawing.Color.Bisque
        Me.txtCashdisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCashdisc.Location = New System.Drawing.Point(715, 135)
        Me.txtCashdisc.MaxLength = 9
        Me.txtCashdisc.Name = "txtCashdisc"
        Me.txtCashdisc.Size = New System.Drawing.Size(58, 20)
        Me.txtCashdisc.TabIndex = 22
        Me.txtCashdisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtCashdisc, "Cash Discount")
        Me.txtCashdisc.Visible = False
        '
        'txtSpDisc
        '
        Me.txtSpDisc.BackColor = System.Drawing.Color.Bisque
        Me.txtSpDisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpDisc.Location = New System.Drawing.Point(783, 136)
        Me.txtSpDisc.MaxLength = 9
        Me.txtSpDisc.Name = "txtSpDisc"
        Me.txtSpDisc.Size = New System.Drawing.Size(58, 20)
        Me.txtSpDisc.TabIndex = 23
        Me.txtSpDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtSpDisc, "Special Discount")
        Me.txtSpDisc.Visible = False
        '
        'txtCartonNo
        '
        Me.txtCartonNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCartonNo.Location = New System.Drawing.Point(889, 38)
        Me.txtCartonNo.MaxLength = 50
        Me.txtCartonNo.Name = "txtCartonNo"
        Me.txtCartonNo.Size = New System.Drawing.Size(98, 20)
        Me.txtCartonNo.TabIndex = 11
        Me.ToolTipRGA.SetToolTip(Me.txtCartonNo, "LR No")
        Me.txtCartonNo.Visible = False
        '
        'txtCartonRefNo
        '
        Me.txtCartonRefNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCartonRefNo.Location = New System.Drawing.Point(889, 13)
        Me.txtCartonRefNo.MaxLength = 50
        Me.txtCartonRefNo.Name = "txtCartonRefNo"
        Me.txtCartonRefNo.Size = New System.Drawing.Size(98, 20)
        Me.txtCartonRefNo.TabIndex = 6
        Me.ToolTipRGA.SetToolTip(Me.txtCartonRefNo, "Reference No")
        Me.txtCartonRefNo.Visible = False
        '
        'txtProductCartonRefNo
        '
        Me.txtProductCartonRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtProductCartonRefNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProductCartonRefNo.Location = New System.Drawing.Point(763, 220)
        Me.txtProductCartonRefNo.MaxLength = 50
        Me.txtProductCartonRefNo.Name = "txtProductCartonRefNo"
        Me.txtProductCartonRefNo.Size = New System.Drawing.Size(63, 20)
        Me.txtProductCartonRefNo.TabIndex = 25
        Me.txtProductCartonRefNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtProductCartonRefNo, "Free Qty")
        Me.txtProductCartonRefNo.Visible = False
        '
        'txtProductCartonNo
        '
        Me.txtProductCartonNo.BackColor = System.Drawing.Color.Bisque
        Me.txtProductCartonNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProductCartonNo.Location = New System.Drawing.Point(837, 220)
        Me.txtProductCartonNo.MaxLength = 50
        Me.txtProductCartonNo.Name = "txtProductCartonNo"
        Me.txtProductCartonNo.Size = New System.Drawing.Size(63, 20)
        Me.txtProductCartonNo.TabIndex = 26
        Me.txtProductCartonNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtProductCartonNo, "Free Qty")
        Me.txtProductCartonNo.Visible = False
        '
        'fgDet
        '
        Me.fgDet.Location = New System.Drawing.Point(8, 93)
        Me.fgDet.Name = "fgDet"
        Me.fgDet.OcxState = CType(resources.GetObject("fgDet.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgDet.Size = New System.Drawing.Size(992, 394)
        Me.fgDet.TabIndex = 21
        Me.ToolTipRGA.SetToolTip(Me.fgDet, "RGA Details")
        '
        'flxList
        '
        Me.flxList.Location = New System.Drawing.Point(5, 51)
        Me.flxList.Name = "flxList"
        Me.flxList.OcxState = CType(resources.GetObject("flxList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxList.Size = New System.Drawing.Size(991, 483)
        Me.flxList.TabIndex = 2
        Me.ToolTipRGA.SetToolTip(Me.flxList, "List Of RGA Entries")
        '
        'txtNoofCases
        '
        Me.txtNoofCases.Location = New System.Drawing.Point(889, 12)
        Me.txtNoofCases.Name = "txtNoofCases"
        Me.txtNoofCases.Size = New System.Drawing.Size(97, 20)
        Me.txtNoofCases.TabIndex = 6
        Me.ToolTipRGA.SetToolTip(Me.txtNoofCases, "RGA No")
        '
        'DtpReceivedDate
        '
        Me.DtpReceivedDate.CustomFormat = ""
        Me.DtpReceivedDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpReceivedDate.Location = New System.Drawing.Point(888, 38)
        Me.DtpReceivedDate.Name = "DtpReceivedDate"
        Me.DtpReceivedDate.ShowCheckBox = True
        Me.DtpReceivedDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpReceivedDate.TabIndex = 11
        Me.ToolTipRGA.SetToolTip(Me.DtpReceivedDate, "LR Date")
        Me.DtpReceivedDate.Value = New Date(2015, 4, 4, 0, 0, 0, 0)
        '
        'cmdCreditNoteBulk
        '
        Me.cmdCreditNoteBulk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCreditNoteBulk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreditNoteBulk.Location = New System.Drawing.Point(808, 537)
        Me.cmdCreditNoteBulk.Name = "cmdCreditNoteBulk"
        Me.cmdCreditNoteBulk.Size = New System.Drawing.Size(180, 24)
        Me.cmdCreditNoteBulk.TabIndex = 25
        Me.cmdCreditNoteBulk.Text = "Convert To Credit &Note All"
        Me.cmdCreditNoteBulk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipRGA.SetToolTip(Me.cmdCreditNoteBulk, "Convert To Credit Note")
        '
        'txtSchemePer
        '
        Me.txtSchemePer.BackColor = System.Drawing.Color.Bisque
        Me.txtSchemePer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSchemePer.Location = New System.Drawing.Point(859, 192)
        Me.txtSchemePer.MaxLength = 50
        Me.txtSchemePer.Name = "txtSchemePer"
        Me.txtSchemePer.Size = New System.Drawing.Size(63, 20)
        Me.txtSchemePer.TabIndex = 32
        Me.txtSchemePer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtSchemePer, "Scheme Per")
        Me.txtSchemePer.Visible = False
        '
        'txtDiscRate
        '
        Me.txtDiscRate.BackColor = System.Drawing.Color.Bisque
        Me.txtDiscRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiscRate.Location = New System.Drawing.Point(868, 273)
        Me.txtDiscRate.MaxLength = 50
        Me.txtDiscRate.Name = "txtDiscRate"
        Me.txtDiscRate.Size = New System.Drawing.Size(63, 20)
        Me.txtDiscRate.TabIndex = 33
        Me.txtDiscRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipRGA.SetToolTip(Me.txtDiscRate, "Free Qty")
        Me.txtDiscRate.Visible = False
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Controls.Add(Me.sstabList)
        Me.sstabMain.Location = New System.Drawing.Point(5, 7)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 590)
        Me.sstabMain.TabIndex = 19
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.txtDiscRate)
        Me.sstabDetails.Controls.Add(Me.grpBatch)
        Me.sstabDetails.Controls.Add(Me.txtSchemePer)
        Me.sstabDetails.Controls.Add(Me.GrpOfferRatio)
        Me.sstabDetails.Controls.Add(Me.cmdBatch)
        Me.sstabDetails.Controls.Add(Me.txtProductCartonNo)
        Me.sstabDetails.Controls.Add(Me.txtProductCartonRefNo)
        Me.sstabDetails.Controls.Add(Me.cmdRevRGA)
        Me.sstabDetails.Controls.Add(Me.txtSpDisc)
        Me.sstabDetails.Controls.Add(Me.txtCashdisc)
        Me.sstabDetails.Controls.Add(Me.cmbBatchNo)
        Me.sstabDetails.Controls.Add(Me.CmdView)
        Me.sstabDetails.Controls.Add(Me.txtBatchNumber)
        Me.sstabDetails.Controls.Add(Me.TxtValue)
        Me.sstabDetails.Controls.Add(Me.TxtTax)
        Me.sstabDetails.Controls.Add(Me.TxtPrice)
        Me.sstabDetails.Controls.Add(Me.TxtMrp)
        Me.sstabDetails.Controls.Add(Me.TxtRetFree)
        Me.sstabDetails.Controls.Add(Me.TxtInvQty)
        Me.sstabDetails.Controls.Add(Me.TxtInvFree)
        Me.sstabDetails.Controls.Add(Me.TxtRetQty)
        Me.sstabDetails.Controls.Add(Me.CmbInvoice)
        Me.sstabDetails.Controls.Add(Me.CmbReason)
        Me.sstabDetails.Controls.Add(Me.CmbProduct)
        Me.sstabDetails.Controls.Add(Me.TxtRGAAmount)
        Me.sstabDetails.Controls.Add(Me.txtCrNoteNo)
        Me.sstabDetails.Controls.Add(Me.LblStatus)
        Me.sstabDetails.Controls.Add(Me.cmdCreditNote)
        Me.sstabDetails.Controls.Add(Me.GrpFooter)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Controls.Add(Me.fgDet)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 564)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'grpBatch
        '
        Me.grpBatch.Controls.Add(Me.dgvBatch)
        Me.grpBatch.Controls.Add(Me.cmdOk)
        Me.grpBatch.Controls.Add(Me.Label16)
        Me.grpBatch.Controls.Add(Me.Label15)
        Me.grpBatch.Controls.Add(Me.cmdGetBatches)
        Me.grpBatch.Controls.Add(Me.dtpExpToDate)
        Me.grpBatch.Controls.Add(Me.dtpExpFromDate)
        Me.grpBatch.Location = New System.Drawing.Point(270, 135)
        Me.grpBatch.Name = "grpBatch"
        Me.grpBatch.Size = New System.Drawing.Size(463, 376)
        Me.grpBatch.TabIndex = 29
        Me.grpBatch.TabStop = False
        Me.grpBatch.Text = "Batch Details"
        Me.grpBatch.Visible = False
        '
        'dgvBatch
        '
        Me.dgvBatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBatch.Location = New System.Drawing.Point(8, 41)
        Me.dgvBatch.Name = "dgvBatch"
        Me.dgvBatch.ReadOnly = True
        Me.dgvBatch.Size = New System.Drawing.Size(449, 299)
        Me.dgvBatch.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(183, 347)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(86, 24)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(196, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Expiry To Date"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Expiry From Date"
        '
        'cmdGetBatches
        '
        Me.cmdGetBatches.Location = New System.Drawing.Point(370, 14)
        Me.cmdGetBatches.Name = "cmdGetBatches"
        Me.cmdGetBatches.Size = New System.Drawing.Size(72, 21)
        Me.cmdGetBatches.TabIndex = 3
        Me.cmdGetBatches.Text = "&View"
        Me.cmdGetBatches.UseVisualStyleBackColor = True
        '
        'dtpExpToDate
        '
        Me.dtpExpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpToDate.Location = New System.Drawing.Point(277, 14)
        Me.dtpExpToDate.Name = "dtpExpToDate"
        Me.dtpExpToDate.Size = New System.Drawing.Size(86, 20)
        Me.dtpExpToDate.TabIndex = 2
        '
        'dtpExpFromDate
        '
        Me.dtpExpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpFromDate.Location = New System.Drawing.Point(104, 14)
        Me.dtpExpFromDate.Name = "dtpExpFromDate"
        Me.dtpExpFromDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpExpFromDate.TabIndex = 1
        '
        'GrpOfferRatio
        '
        Me.GrpOfferRatio.Controls.Add(Me.GrdProdRatio)
        Me.GrpOfferRatio.Controls.Add(Me.CmbProd)
        Me.GrpOfferRatio.Controls.Add(Me.Label7)
        Me.GrpOfferRatio.Controls.Add(Me.CmbCust)
        Me.GrpOfferRatio.Controls.Add(Me.CmdCloseOffer)
        Me.GrpOfferRatio.Controls.Add(Me.Label9)
        Me.GrpOfferRatio.Controls.Add(Me.CmdFindOffer)
        Me.GrpOfferRatio.Controls.Add(Me.GrpProdHelp)
        Me.GrpOfferRatio.Location = New System.Drawing.Point(72, 153)
        Me.GrpOfferRatio.Name = "GrpOfferRatio"
        Me.GrpOfferRatio.Size = New System.Drawing.Size(696, 312)
        Me.GrpOfferRatio.TabIndex = 22
        Me.GrpOfferRatio.TabStop = False
        Me.GrpOfferRatio.Text = "Offer Ratio Details"
        '
        'GrdProdRatio
        '
        Me.GrdProdRatio.Location = New System.Drawing.Point(8, 120)
        Me.GrdProdRatio.Name = "GrdProdRatio"
        Me.GrdProdRatio.OcxState = CType(resources.GetObject("GrdProdRatio.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GrdProdRatio.Size = New System.Drawing.Size(680, 168)
        Me.GrdProdRatio.TabIndex = 0
        '
        'CmbProd
        '
        Me.CmbProd.BackColor = System.Drawing.Color.Bisque
        Me.CmbProd.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbProd.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProd.ColumnNum = 4
        Me.CmbProd.ColumnWidth = "220;0;0;0"
        Me.CmbProd.DisplayMember = "Text"
        Me.CmbProd.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProd.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProd.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProd.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbProd.DropDownWidth = 340
        Me.CmbProd.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProd.GridLineHorizontal = True
        Me.CmbProd.GridLineVertical = True
        Me.CmbProd.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbProd.Location = New System.Drawing.Point(80, 40)
        Me.CmbProd.ManagingFastMouseMoving = True
        Me.CmbProd.ManagingFastMouseMovingInterval = 30
        Me.CmbProd.Name = "CmbProd"
        Me.CmbProd.Size = New System.Drawing.Size(296, 21)
        Me.CmbProd.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Product"
        '
        'CmbCust
        '
        Me.CmbCust.BackColor = System.Drawing.Color.Bisque
        Me.CmbCust.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbCust.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCust.ColumnNum = 4
        Me.CmbCust.ColumnWidth = "220;0;0;0"
        Me.CmbCust.DisplayMember = "Text"
        Me.CmbCust.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCust.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCust.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCust.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbCust.DropDownWidth = 340
        Me.CmbCust.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCust.GridLineHorizontal = True
        Me.CmbCust.GridLineVertical = True
        Me.CmbCust.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbCust.Location = New System.Drawing.Point(80, 16)
        Me.CmbCust.ManagingFastMouseMoving = True
        Me.CmbCust.ManagingFastMouseMovingInterval = 30
        Me.CmbCust.Name = "CmbCust"
        Me.CmbCust.Size = New System.Drawing.Size(296, 21)
        Me.CmbCust.TabIndex = 9
        '
        'CmdCloseOffer
        '
        Me.CmdCloseOffer.Location = New System.Drawing.Point(384, 40)
        Me.CmdCloseOffer.Name = "CmdCloseOffer"
        Me.CmdCloseOffer.Size = New System.Drawing.Size(96, 24)
        Me.CmdCloseOffer.TabIndex = 6
        Me.CmdCloseOffer.Text = "Close"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Customer"
        '
        'CmdFindOffer
        '
        Me.CmdFindOffer.Location = New System.Drawing.Point(384, 16)
        Me.CmdFindOffer.Name = "CmdFindOffer"
        Me.CmdFindOffer.Size = New System.Drawing.Size(96, 24)
        Me.CmdFindOffer.TabIndex = 3
        Me.CmdFindOffer.Text = "Find"
        '
        'GrpProdHelp
        '
        Me.GrpProdHelp.Controls.Add(Me.GrdProdHelp)
        Me.GrpProdHelp.Controls.Add(Me.Label8)
        Me.GrpProdHelp.Controls.Add(Me.DtpExpDt)
        Me.GrpProdHelp.Controls.Add(Me.Label6)
        Me.GrpProdHelp.Controls.Add(Me.cmbAccName)
        Me.GrpProdHelp.Controls.Add(Me.CmdClose)
        Me.GrpProdHelp.Controls.Add(Me.Label5)
        Me.GrpProdHelp.Controls.Add(Me.Label2)
        Me.GrpProdHelp.Controls.Add(Me.CmdProdFind)
        Me.GrpProdHelp.Controls.Add(Me.TxtBatches)
        Me.GrpProdHelp.Controls.Add(Me.TxtProd)
        Me.GrpProdHelp.Location = New System.Drawing.Point(24, 128)
        Me.GrpProdHelp.Name = "GrpProdHelp"
        Me.GrpProdHelp.Size = New System.Drawing.Size(556, 299)
        Me.GrpProdHelp.TabIndex = 21
        Me.GrpProdHelp.TabStop = False
        Me.GrpProdHelp.Text = "Product Help"
        '
        'GrdProdHelp
        '
        Me.GrdProdHelp.Location = New System.Drawing.Point(10, 78)
        Me.GrdProdHelp.Name = "GrdProdHelp"
        Me.GrdProdHelp.OcxState = CType(resources.GetObject("GrdProdHelp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GrdProdHelp.Size = New System.Drawing.Size(532, 216)
        Me.GrdProdHelp.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(376, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Exp Date"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(216, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Customer Name"
        '
        'cmbAccName
        '
        Me.cmbAccName.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbAccName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccName.ColumnNum = 4
        Me.cmbAccName.ColumnWidth = "220;0;0;0"
        Me.cmbAccName.DisplayMember = "Text"
        Me.cmbAccName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbAccName.DropDownWidth = 340
        Me.cmbAccName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccName.GridLineHorizontal = True
        Me.cmbAccName.GridLineVertical = True
        Me.cmbAccName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbAccName.Location = New System.Drawing.Point(40, 144)
        Me.cmbAccName.ManagingFastMouseMoving = True
        Me.cmbAccName.ManagingFastMouseMovingInterval = 30
        Me.cmbAccName.Name = "cmbAccName"
        Me.cmbAccName.Size = New System.Drawing.Size(296, 21)
        Me.cmbAccName.TabIndex = 9
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(104, 40)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(96, 24)
        Me.CmdClose.TabIndex = 6
        Me.CmdClose.Text = "Close"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(200, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Batch No"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Product Code"
        '
        'CmdProdFind
        '
        Me.CmdProdFind.Location = New System.Drawing.Point(8, 40)
        Me.CmdProdFind.Name = "CmdProdFind"
        Me.CmdProdFind.Size = New System.Drawing.Size(96, 24)
        Me.CmdProdFind.TabIndex = 3
        Me.CmdProdFind.Text = "Find"
        '
        'TxtBatches
        '
        Me.TxtBatches.Location = New System.Drawing.Point(272, 11)
        Me.TxtBatches.Name = "TxtBatches"
        Me.TxtBatches.Size = New System.Drawing.Size(96, 20)
        Me.TxtBatches.TabIndex = 2
        '
        'TxtProd
        '
        Me.TxtProd.Location = New System.Drawing.Point(88, 10)
        Me.TxtProd.Name = "TxtProd"
        Me.TxtProd.Size = New System.Drawing.Size(96, 20)
        Me.TxtProd.TabIndex = 1
        '
        'cmdBatch
        '
        Me.cmdBatch.Location = New System.Drawing.Point(144, 130)
        Me.cmdBatch.Name = "cmdBatch"
        Me.cmdBatch.Size = New System.Drawing.Size(30, 23)
        Me.cmdBatch.TabIndex = 10
        Me.cmdBatch.Text = "--"
        Me.cmdBatch.Visible = False
        '
        'cmdRevRGA
        '
        Me.cmdRevRGA.Location = New System.Drawing.Point(698, 499)
        Me.cmdRevRGA.Name = "cmdRevRGA"
        Me.cmdRevRGA.Size = New System.Drawing.Size(128, 23)
        Me.cmdRevRGA.TabIndex = 30
        Me.cmdRevRGA.Text = "Reverse RGA"
        Me.cmdRevRGA.UseVisualStyleBackColor = True
        Me.cmdRevRGA.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(192, 132)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(30, 23)
        Me.CmdView.TabIndex = 13
        Me.CmdView.Text = "--"
        Me.CmdView.Visible = False
        '
        'LblStatus
        '
        Me.LblStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.Red
        Me.LblStatus.Location = New System.Drawing.Point(8, 496)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(604, 24)
        Me.LblStatus.TabIndex = 25
        Me.LblStatus.Text = "This RGA has been already cancelled."
        Me.LblStatus.Visible = False
        '
        'GrpFooter
        '
        Me.GrpFooter.Controls.Add(Me.txtRgaValue)
        Me.GrpFooter.Controls.Add(Me.Label14)
        Me.GrpFooter.Controls.Add(Me.txtRemarks)
        Me.GrpFooter.Controls.Add(Me.Label13)
        Me.GrpFooter.Location = New System.Drawing.Point(8, 525)
        Me.GrpFooter.Name = "GrpFooter"
        Me.GrpFooter.Size = New System.Drawing.Size(992, 40)
        Me.GrpFooter.TabIndex = 2
        Me.GrpFooter.TabStop = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(768, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "RGA Value"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(14, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.chkIsPreGST)
        Me.GrpMain.Controls.Add(Me.cmbReasonType)
        Me.GrpMain.Controls.Add(Me.lblReasonType)
        Me.GrpMain.Controls.Add(Me.DtpReceivedDate)
        Me.GrpMain.Controls.Add(Me.Label19)
        Me.GrpMain.Controls.Add(Me.txtNoofCases)
        Me.GrpMain.Controls.Add(Me.Label18)
        Me.GrpMain.Controls.Add(Me.txtCartonNo)
        Me.GrpMain.Controls.Add(Me.txtCartonRefNo)
        Me.GrpMain.Controls.Add(Me.lblCartonNo)
        Me.GrpMain.Controls.Add(Me.lblCartonRefNo)
        Me.GrpMain.Controls.Add(Me.CmbCustCode)
        Me.GrpMain.Controls.Add(Me.Label10)
        Me.GrpMain.Controls.Add(Me.TxtFrieght)
        Me.GrpMain.Controls.Add(Me.CmdOfferRatio)
        Me.GrpMain.Controls.Add(Me.CmdProductHelp)
        Me.GrpMain.Controls.Add(Me.ChkIsVAT)
        Me.GrpMain.Controls.Add(Me.lblApproval)
        Me.GrpMain.Controls.Add(Me.DtpLRDate)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.txtLRNo)
        Me.GrpMain.Controls.Add(Me.CmbCustName)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Controls.Add(Me.DtpRefDate)
        Me.GrpMain.Controls.Add(Me.DtpRGADate)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.TxtRefNo)
        Me.GrpMain.Controls.Add(Me.txtRgaNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.TxtStatus)
        Me.GrpMain.Location = New System.Drawing.Point(7, 1)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 89)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'chkIsPreGST
        '
        Me.chkIsPreGST.AutoSize = True
        Me.chkIsPreGST.Location = New System.Drawing.Point(345, 16)
        Me.chkIsPreGST.Name = "chkIsPreGST"
        Me.chkIsPreGST.Size = New System.Drawing.Size(78, 17)
        Me.chkIsPreGST.TabIndex = 36
        Me.chkIsPreGST.Text = "Is Pre-GST"
        Me.chkIsPreGST.UseVisualStyleBackColor = True
        '
        'cmbReasonType
        '
        Me.cmbReasonType.BackColor = System.Drawing.Color.Bisque
        Me.cmbReasonType.FormattingEnabled = True
        Me.cmbReasonType.Location = New System.Drawing.Point(126, 65)
        Me.cmbReasonType.Name = "cmbReasonType"
        Me.cmbReasonType.Size = New System.Drawing.Size(113, 21)
        Me.cmbReasonType.TabIndex = 12
        Me.cmbReasonType.Visible = False
        '
        'lblReasonType
        '
        Me.lblReasonType.AutoSize = True
        Me.lblReasonType.Location = New System.Drawing.Point(4, 65)
        Me.lblReasonType.Name = "lblReasonType"
        Me.lblReasonType.Size = New System.Drawing.Size(71, 13)
        Me.lblReasonType.TabIndex = 35
        Me.lblReasonType.Text = "Reason Type"
        Me.lblReasonType.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(806, 42)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Received Date"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(806, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "No. Of Cases"
        '
        'lblCartonNo
        '
        Me.lblCartonNo.AutoSize = True
        Me.lblCartonNo.Location = New System.Drawing.Point(809, 43)
        Me.lblCartonNo.Name = "lblCartonNo"
        Me.lblCartonNo.Size = New System.Drawing.Size(55, 13)
        Me.lblCartonNo.TabIndex = 34
        Me.lblCartonNo.Text = "No. Of PC"
        Me.lblCartonNo.Visible = False
        '
        'lblCartonRefNo
        '
        Me.lblCartonRefNo.AutoSize = True
        Me.lblCartonRefNo.Location = New System.Drawing.Point(809, 16)
        Me.lblCartonRefNo.Name = "lblCartonRefNo"
        Me.lblCartonRefNo.Size = New System.Drawing.Size(61, 13)
        Me.lblCartonRefNo.TabIndex = 33
        Me.lblCartonRefNo.Text = "PC Ref No."
        Me.lblCartonRefNo.Visible = False
        '
        'CmbCustCode
        '
        Me.CmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustCode.ColumnNum = 4
        Me.CmbCustCode.ColumnWidth = "113;0;0;0"
        Me.CmbCustCode.DisplayMember = "Text"
        Me.CmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustCode.DropDownWidth = 133
        Me.CmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustCode.GridLineHorizontal = True
        Me.CmbCustCode.GridLineVertical = True
        Me.CmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbCustCode.Location = New System.Drawing.Point(126, 38)
        Me.CmbCustCode.ManagingFastMouseMoving = True
        Me.CmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.CmbCustCode.Name = "CmbCustCode"
        Me.CmbCustCode.Size = New System.Drawing.Size(113, 21)
        Me.CmbCustCode.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(436, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Frieght"
        Me.Label10.Visible = False
        '
        'CmdOfferRatio
        '
        Me.CmdOfferRatio.Location = New System.Drawing.Point(401, 10)
        Me.CmdOfferRatio.Name = "CmdOfferRatio"
        Me.CmdOfferRatio.Size = New System.Drawing.Size(96, 24)
        Me.CmdOfferRatio.TabIndex = 13
        Me.CmdOfferRatio.Text = "OfferRatio"
        Me.CmdOfferRatio.Visible = False
        '
        'CmdProductHelp
        '
        Me.CmdProductHelp.Location = New System.Drawing.Point(439, 9)
        Me.CmdProductHelp.Name = "CmdProductHelp"
        Me.CmdProductHelp.Size = New System.Drawing.Size(80, 24)
        Me.CmdProductHelp.TabIndex = 14
        Me.CmdProductHelp.Text = "ProductHelp"
        Me.CmdProductHelp.Visible = False
        '
        'ChkIsVAT
        '
        Me.ChkIsVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIsVAT.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ChkIsVAT.Location = New System.Drawing.Point(345, 15)
        Me.ChkIsVAT.Name = "ChkIsVAT"
        Me.ChkIsVAT.Size = New System.Drawing.Size(88, 16)
        Me.ChkIsVAT.TabIndex = 9
        Me.ChkIsVAT.Text = "Is VAT"
        Me.ChkIsVAT.Visible = False
        '
        'lblApproval
        '
        Me.lblApproval.Location = New System.Drawing.Point(896, 48)
        Me.lblApproval.Name = "lblApproval"
        Me.lblApproval.Size = New System.Drawing.Size(16, 16)
        Me.lblApproval.TabIndex = 13
        Me.lblApproval.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(509, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "LR No / Date"
        '
        'CmbCustName
        '
        Me.CmbCustName.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 4
        Me.CmbCustName.ColumnWidth = "304;30;0;0"
        Me.CmbCustName.DisplayMember = "Text"
        Me.CmbCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustName.DropDownWidth = 354
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.CmbCustName.Location = New System.Drawing.Point(244, 39)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(265, 21)
        Me.CmbCustName.TabIndex = 8
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(4, 40)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(118, 13)
        Me.lblDestination.TabIndex = 8
        Me.lblDestination.Text = "Customer Code / Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(509, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Ref No / Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "RGA No / Date"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.cmdCreditNoteBulk)
        Me.sstabList.Controls.Add(Me.lblSearchCriteria)
        Me.sstabList.Controls.Add(Me.Label17)
        Me.sstabList.Controls.Add(Me.lblSearch)
        Me.sstabList.Controls.Add(Me.cmdViewRGA)
        Me.sstabList.Controls.Add(Me.Label12)
        Me.sstabList.Controls.Add(Me.Label11)
        Me.sstabList.Controls.Add(Me.dtpToDate)
        Me.sstabList.Controls.Add(Me.dtpFromDate)
        Me.sstabList.Controls.Add(Me.flxList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(1004, 564)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(94, 35)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(469, 199)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 13)
        Me.Label17.TabIndex = 15
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(9, 32)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 13
        Me.lblSearch.Text = "Searching For :"
        '
        'cmdViewRGA
        '
        Me.cmdViewRGA.Location = New System.Drawing.Point(334, 5)
        Me.cmdViewRGA.Name = "cmdViewRGA"
        Me.cmdViewRGA.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewRGA.TabIndex = 12
        Me.cmdViewRGA.Text = "View"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(178, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "To Date :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "From Date :"
        '
        'FrmRGA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1012, 648)
        Me.Controls.Add(Me.sstabMain)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "FrmRGA"
        Me.Text = "Goods Return Advice (RGA)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.fgDet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.sstabDetails.PerformLayout()
        Me.grpBatch.ResumeLayout(False)
        Me.grpBatch.PerformLayout()
        CType(Me.dgvBatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOfferRatio.ResumeLayout(False)
        CType(Me.GrdProdRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProdHelp.ResumeLayout(False)
        Me.GrpProdHelp.PerformLayout()
        CType(Me.GrdProdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFooter.ResumeLayout(False)
        Me.GrpFooter.PerformLayout()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        Me.sstabList.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
