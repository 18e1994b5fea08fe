Partial Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPurchaseReturn))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdTaxDetails = New System.Windows.Forms.Button
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ssTabMain = New System.Windows.Forms.TabControl
        Me.ssTabDetails = New System.Windows.Forms.TabPage
        Me.LblStatus = New System.Windows.Forms.Label
        Me.GrpFooter = New System.Windows.Forms.GroupBox
        Me.txtPurchaseReturnValue = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmbBatch = New IBISComboBox.IBISComboBox
        Me.txtSurcharge = New System.Windows.Forms.TextBox
        Me.txtTOT = New System.Windows.Forms.TextBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.txtBatchNumber = New System.Windows.Forms.TextBox
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.TxtTax = New System.Windows.Forms.TextBox
        Me.TxtPrice = New System.Windows.Forms.TextBox
        Me.TxtMrp = New System.Windows.Forms.TextBox
        Me.TxtRetFree = New System.Windows.Forms.TextBox
        Me.TxtGRNQty = New System.Windows.Forms.TextBox
        Me.TxtGRNFree = New System.Windows.Forms.TextBox
        Me.TxtRetQty = New System.Windows.Forms.TextBox
        Me.CmbGRN = New IBISComboBox.IBISComboBox
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.FgDet = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtTransporter = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbLocName = New IBISComboBox.IBISComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.DtpLRDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtLRNo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDBNTNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DtpPurReturnDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.lblDocNodate = New System.Windows.Forms.Label
        Me.ssTabList = New System.Windows.Forms.TabPage
        Me.FlxList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2.SuspendLayout()
        Me.ssTabMain.SuspendLayout()
        Me.ssTabDetails.SuspendLayout()
        Me.GrpFooter.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.FgDet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ssTabList.SuspendLayout()
        CType(Me.FlxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdTaxDetails)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 587)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        '
        'cmdTaxDetails
        '
        Me.cmdTaxDetails.Location = New System.Drawing.Point(653, 15)
        Me.cmdTaxDetails.Name = "cmdTaxDetails"
        Me.cmdTaxDetails.Size = New System.Drawing.Size(122, 24)
        Me.cmdTaxDetails.TabIndex = 36
        Me.cmdTaxDetails.Text = "Tax Details"
        Me.cmdTaxDetails.UseVisualStyleBackColor = True
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(952, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 31
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(926, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 30
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(902, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 29
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(878, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 28
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(854, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 27
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(830, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 26
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(804, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 25
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(779, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(641, 20)
        Me.txtInformation.TabIndex = 35
        Me.txtInformation.Text = "Purchase Return"
        '
        'ssTabMain
        '
        Me.ssTabMain.Controls.Add(Me.ssTabDetails)
        Me.ssTabMain.Controls.Add(Me.ssTabList)
        Me.ssTabMain.Location = New System.Drawing.Point(4, 0)
        Me.ssTabMain.Name = "ssTabMain"
        Me.ssTabMain.SelectedIndex = 0
        Me.ssTabMain.Size = New System.Drawing.Size(1014, 587)
        Me.ssTabMain.TabIndex = 22
        '
        'ssTabDetails
        '
        Me.ssTabDetails.BackColor = System.Drawing.SystemColors.Control
        Me.ssTabDetails.Controls.Add(Me.LblStatus)
        Me.ssTabDetails.Controls.Add(Me.GrpFooter)
        Me.ssTabDetails.Controls.Add(Me.Panel2)
        Me.ssTabDetails.Controls.Add(Me.Panel1)
        Me.ssTabDetails.Location = New System.Drawing.Point(4, 22)
        Me.ssTabDetails.Name = "ssTabDetails"
        Me.ssTabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabDetails.Size = New System.Drawing.Size(1006, 561)
        Me.ssTabDetails.TabIndex = 0
        Me.ssTabDetails.Text = "Details"
        '
        'LblStatus
        '
        Me.LblStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.Red
        Me.LblStatus.Location = New System.Drawing.Point(10, 493)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(604, 24)
        Me.LblStatus.TabIndex = 26
        Me.LblStatus.Text = "This Purchase Return has been already cancelled."
        Me.LblStatus.Visible = False
        '
        'GrpFooter
        '
        Me.GrpFooter.Controls.Add(Me.txtPurchaseReturnValue)
        Me.GrpFooter.Controls.Add(Me.Label14)
        Me.GrpFooter.Controls.Add(Me.txtRemarks)
        Me.GrpFooter.Controls.Add(Me.Label13)
        Me.GrpFooter.Location = New System.Drawing.Point(7, 514)
        Me.GrpFooter.Name = "GrpFooter"
        Me.GrpFooter.Size = New System.Drawing.Size(992, 40)
        Me.GrpFooter.TabIndex = 3
        Me.GrpFooter.TabStop = False
        '
        'txtPurchaseReturnValue
        '
        Me.txtPurchaseReturnValue.Location = New System.Drawing.Point(861, 14)
        Me.txtPurchaseReturnValue.Name = "txtPurchaseReturnValue"
        Me.txtPurchaseReturnValue.Size = New System.Drawing.Size(125, 20)
        Me.txtPurchaseReturnValue.TabIndex = 23
        Me.txtPurchaseReturnValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(742, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(127, 16)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Purchase Ret. Value :"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(55, 12)
        Me.txtRemarks.MaxLength = 2000
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(683, 20)
        Me.txtRemarks.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(3, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Remarks :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbBatch)
        Me.Panel2.Controls.Add(Me.txtSurcharge)
        Me.Panel2.Controls.Add(Me.txtTOT)
        Me.Panel2.Controls.Add(Me.CmdView)
        Me.Panel2.Controls.Add(Me.txtBatchNumber)
        Me.Panel2.Controls.Add(Me.TxtValue)
        Me.Panel2.Controls.Add(Me.TxtTax)
        Me.Panel2.Controls.Add(Me.TxtPrice)
        Me.Panel2.Controls.Add(Me.TxtMrp)
        Me.Panel2.Controls.Add(Me.TxtRetFree)
        Me.Panel2.Controls.Add(Me.TxtGRNQty)
        Me.Panel2.Controls.Add(Me.TxtGRNFree)
        Me.Panel2.Controls.Add(Me.TxtRetQty)
        Me.Panel2.Controls.Add(Me.CmbGRN)
        Me.Panel2.Controls.Add(Me.cmbReason)
        Me.Panel2.Controls.Add(Me.cmbProduct)
        Me.Panel2.Controls.Add(Me.FgDet)
        Me.Panel2.Location = New System.Drawing.Point(6, 107)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(994, 383)
        Me.Panel2.TabIndex = 2
        '
        'cmbBatch
        '
        Me.cmbBatch.BackColor = System.Drawing.Color.Bisque
        Me.cmbBatch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbBatch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatch.ColumnNum = 4
        Me.cmbBatch.ColumnWidth = "304;30;0;0"
        Me.cmbBatch.DisplayMember = "Text"
        Me.cmbBatch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatch.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbBatch.DropDownWidth = 354
        Me.cmbBatch.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatch.GridLineHorizontal = True
        Me.cmbBatch.GridLineVertical = True
        Me.cmbBatch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBatch.Location = New System.Drawing.Point(119, 162)
        Me.cmbBatch.ManagingFastMouseMoving = True
        Me.cmbBatch.ManagingFastMouseMovingInterval = 30
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Size = New System.Drawing.Size(105, 21)
        Me.cmbBatch.TabIndex = 12
        '
        'txtSurcharge
        '
        Me.txtSurcharge.BackColor = System.Drawing.Color.Bisque
        Me.txtSurcharge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSurcharge.Location = New System.Drawing.Point(545, 251)
        Me.txtSurcharge.MaxLength = 5
        Me.txtSurcharge.Name = "txtSurcharge"
        Me.txtSurcharge.Size = New System.Drawing.Size(58, 20)
        Me.txtSurcharge.TabIndex = 22
        Me.txtSurcharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSurcharge.Visible = False
        '
        'txtTOT
        '
        Me.txtTOT.BackColor = System.Drawing.Color.Bisque
        Me.txtTOT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTOT.Location = New System.Drawing.Point(467, 192)
        Me.txtTOT.MaxLength = 5
        Me.txtTOT.Name = "txtTOT"
        Me.txtTOT.Size = New System.Drawing.Size(58, 20)
        Me.txtTOT.TabIndex = 23
        Me.txtTOT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTOT.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(214, 159)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(30, 23)
        Me.CmdView.TabIndex = 13
        Me.CmdView.Text = "--"
        Me.CmdView.Visible = False
        '
        'txtBatchNumber
        '
        Me.txtBatchNumber.BackColor = System.Drawing.Color.Bisque
        Me.txtBatchNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBatchNumber.Location = New System.Drawing.Point(119, 159)
        Me.txtBatchNumber.MaxLength = 20
        Me.txtBatchNumber.Name = "txtBatchNumber"
        Me.txtBatchNumber.Size = New System.Drawing.Size(90, 20)
        Me.txtBatchNumber.TabIndex = 12
        Me.txtBatchNumber.Visible = False
        '
        'TxtValue
        '
        Me.TxtValue.BackColor = System.Drawing.Color.Bisque
        Me.TxtValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtValue.Location = New System.Drawing.Point(737, 162)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(63, 20)
        Me.TxtValue.TabIndex = 24
        Me.TxtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtValue.Visible = False
        '
        'TxtTax
        '
        Me.TxtTax.BackColor = System.Drawing.Color.Bisque
        Me.TxtTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTax.Location = New System.Drawing.Point(673, 162)
        Me.TxtTax.MaxLength = 5
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(58, 20)
        Me.TxtTax.TabIndex = 21
        Me.TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTax.Visible = False
        '
        'TxtPrice
        '
        Me.TxtPrice.BackColor = System.Drawing.Color.Bisque
        Me.TxtPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrice.Location = New System.Drawing.Point(609, 162)
        Me.TxtPrice.MaxLength = 9
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(58, 20)
        Me.TxtPrice.TabIndex = 20
        Me.TxtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPrice.Visible = False
        '
        'TxtMrp
        '
        Me.TxtMrp.BackColor = System.Drawing.Color.Bisque
        Me.TxtMrp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrp.Location = New System.Drawing.Point(545, 162)
        Me.TxtMrp.MaxLength = 9
        Me.TxtMrp.Name = "TxtMrp"
        Me.TxtMrp.Size = New System.Drawing.Size(58, 20)
        Me.TxtMrp.TabIndex = 19
        Me.TxtMrp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMrp.Visible = False
        '
        'TxtRetFree
        '
        Me.TxtRetFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetFree.Location = New System.Drawing.Point(417, 162)
        Me.TxtRetFree.MaxLength = 9
        Me.TxtRetFree.Name = "TxtRetFree"
        Me.TxtRetFree.Size = New System.Drawing.Size(58, 20)
        Me.TxtRetFree.TabIndex = 17
        Me.TxtRetFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRetFree.Visible = False
        '
        'TxtGRNQty
        '
        Me.TxtGRNQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtGRNQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtGRNQty.Location = New System.Drawing.Point(356, 162)
        Me.TxtGRNQty.MaxLength = 9
        Me.TxtGRNQty.Name = "TxtGRNQty"
        Me.TxtGRNQty.Size = New System.Drawing.Size(58, 20)
        Me.TxtGRNQty.TabIndex = 16
        Me.TxtGRNQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtGRNQty.Visible = False
        '
        'TxtGRNFree
        '
        Me.TxtGRNFree.BackColor = System.Drawing.Color.Bisque
        Me.TxtGRNFree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtGRNFree.Location = New System.Drawing.Point(292, 162)
        Me.TxtGRNFree.MaxLength = 9
        Me.TxtGRNFree.Name = "TxtGRNFree"
        Me.TxtGRNFree.Size = New System.Drawing.Size(58, 20)
        Me.TxtGRNFree.TabIndex = 15
        Me.TxtGRNFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtGRNFree.Visible = False
        '
        'TxtRetQty
        '
        Me.TxtRetQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtRetQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRetQty.Location = New System.Drawing.Point(481, 162)
        Me.TxtRetQty.MaxLength = 9
        Me.TxtRetQty.Name = "TxtRetQty"
        Me.TxtRetQty.Size = New System.Drawing.Size(58, 20)
        Me.TxtRetQty.TabIndex = 18
        Me.TxtRetQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRetQty.Visible = False
        '
        'CmbGRN
        '
        Me.CmbGRN.BackColor = System.Drawing.Color.Bisque
        Me.CmbGRN.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbGRN.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbGRN.ColumnNum = 4
        Me.CmbGRN.ColumnWidth = "126;0;0;0"
        Me.CmbGRN.DisplayMember = "Text"
        Me.CmbGRN.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbGRN.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbGRN.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbGRN.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbGRN.DropDownWidth = 80
        Me.CmbGRN.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbGRN.GridLineHorizontal = True
        Me.CmbGRN.GridLineVertical = True
        Me.CmbGRN.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbGRN.Location = New System.Drawing.Point(246, 159)
        Me.CmbGRN.ManagingFastMouseMoving = True
        Me.CmbGRN.ManagingFastMouseMovingInterval = 30
        Me.CmbGRN.Name = "CmbGRN"
        Me.CmbGRN.Size = New System.Drawing.Size(40, 21)
        Me.CmbGRN.TabIndex = 14
        Me.CmbGRN.Visible = False
        '
        'cmbReason
        '
        Me.cmbReason.BackColor = System.Drawing.Color.Bisque
        Me.cmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReason.ColumnNum = 4
        Me.cmbReason.ColumnWidth = "304;30;0;0"
        Me.cmbReason.DisplayMember = "Text"
        Me.cmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbReason.DropDownWidth = 354
        Me.cmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReason.GridLineHorizontal = True
        Me.cmbReason.GridLineVertical = True
        Me.cmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReason.Location = New System.Drawing.Point(806, 162)
        Me.cmbReason.ManagingFastMouseMoving = True
        Me.cmbReason.ManagingFastMouseMovingInterval = 30
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(97, 21)
        Me.cmbReason.TabIndex = 25
        '
        'cmbProduct
        '
        Me.cmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.cmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProduct.ColumnNum = 4
        Me.cmbProduct.ColumnWidth = "304;30;0;0"
        Me.cmbProduct.DisplayMember = "Text"
        Me.cmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbProduct.DropDownWidth = 354
        Me.cmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProduct.GridLineHorizontal = True
        Me.cmbProduct.GridLineVertical = True
        Me.cmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProduct.Location = New System.Drawing.Point(9, 159)
        Me.cmbProduct.ManagingFastMouseMoving = True
        Me.cmbProduct.ManagingFastMouseMovingInterval = 30
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(105, 21)
        Me.cmbProduct.TabIndex = 11
        '
        'FgDet
        '
        Me.FgDet.Location = New System.Drawing.Point(6, 7)
        Me.FgDet.Name = "FgDet"
        Me.FgDet.OcxState = CType(resources.GetObject("FgDet.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgDet.Size = New System.Drawing.Size(986, 370)
        Me.FgDet.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtTransporter)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cmbLocName)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.DtpLRDate)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtLRNo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.CmbCustName)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.DtpRefDate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtRefNo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtDBNTNo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DtpPurReturnDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDocNo)
        Me.Panel1.Controls.Add(Me.lblDocNodate)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(994, 93)
        Me.Panel1.TabIndex = 1
        '
        'txtTransporter
        '
        Me.txtTransporter.BackColor = System.Drawing.Color.Bisque
        Me.txtTransporter.Location = New System.Drawing.Point(611, 60)
        Me.txtTransporter.Name = "txtTransporter"
        Me.txtTransporter.Size = New System.Drawing.Size(220, 20)
        Me.txtTransporter.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(528, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Transporter  :"
        '
        'cmbLocName
        '
        Me.cmbLocName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLocName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbLocName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocName.ColumnNum = 4
        Me.cmbLocName.ColumnWidth = "304;30;0;0"
        Me.cmbLocName.DisplayMember = "Text"
        Me.cmbLocName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbLocName.DropDownWidth = 354
        Me.cmbLocName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocName.GridLineHorizontal = True
        Me.cmbLocName.GridLineVertical = True
        Me.cmbLocName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLocName.Location = New System.Drawing.Point(130, 60)
        Me.cmbLocName.ManagingFastMouseMoving = True
        Me.cmbLocName.ManagingFastMouseMovingInterval = 30
        Me.cmbLocName.Name = "cmbLocName"
        Me.cmbLocName.Size = New System.Drawing.Size(396, 21)
        Me.cmbLocName.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Location Code / Name :"
        '
        'DtpLRDate
        '
        Me.DtpLRDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpLRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLRDate.Location = New System.Drawing.Point(730, 32)
        Me.DtpLRDate.Name = "DtpLRDate"
        Me.DtpLRDate.ShowCheckBox = True
        Me.DtpLRDate.Size = New System.Drawing.Size(101, 20)
        Me.DtpLRDate.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(716, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "/"
        '
        'txtLRNo
        '
        Me.txtLRNo.BackColor = System.Drawing.Color.Bisque
        Me.txtLRNo.Location = New System.Drawing.Point(611, 32)
        Me.txtLRNo.Name = "txtLRNo"
        Me.txtLRNo.Size = New System.Drawing.Size(104, 20)
        Me.txtLRNo.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(528, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "LR No./ Date :"
        '
        'CmbCustName
        '
        Me.CmbCustName.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 4
        Me.CmbCustName.ColumnWidth = "304;30;0;0"
        Me.CmbCustName.DisplayMember = "Text"
        Me.CmbCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.CmbCustName.DropDownWidth = 354
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbCustName.Location = New System.Drawing.Point(130, 32)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(396, 21)
        Me.CmbCustName.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Supplier Code / Name :"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(730, 6)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(101, 20)
        Me.DtpRefDate.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(716, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "/"
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(611, 6)
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(104, 20)
        Me.txtRefNo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(528, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Ref. No/ Date :"
        '
        'txtDBNTNo
        '
        Me.txtDBNTNo.Location = New System.Drawing.Point(426, 6)
        Me.txtDBNTNo.Name = "txtDBNTNo"
        Me.txtDBNTNo.Size = New System.Drawing.Size(100, 20)
        Me.txtDBNTNo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(340, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Debit Note No. :"
        '
        'DtpPurReturnDate
        '
        Me.DtpPurReturnDate.CustomFormat = "dd/MM/yyyy"
        Me.DtpPurReturnDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPurReturnDate.Location = New System.Drawing.Point(240, 6)
        Me.DtpPurReturnDate.Name = "DtpPurReturnDate"
        Me.DtpPurReturnDate.ShowCheckBox = True
        Me.DtpPurReturnDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpPurReturnDate.TabIndex = 2
        Me.DtpPurReturnDate.UseWaitCursor = True
        Me.DtpPurReturnDate.Value = New Date(2009, 12, 18, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(227, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "/"
        '
        'txtDocNo
        '
        Me.txtDocNo.Location = New System.Drawing.Point(130, 6)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(97, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'lblDocNodate
        '
        Me.lblDocNodate.AutoSize = True
        Me.lblDocNodate.Location = New System.Drawing.Point(6, 9)
        Me.lblDocNodate.Name = "lblDocNodate"
        Me.lblDocNodate.Size = New System.Drawing.Size(121, 13)
        Me.lblDocNodate.TabIndex = 0
        Me.lblDocNodate.Text = "Pur. Return No. / Date :"
        '
        'ssTabList
        '
        Me.ssTabList.Controls.Add(Me.FlxList)
        Me.ssTabList.Location = New System.Drawing.Point(4, 22)
        Me.ssTabList.Name = "ssTabList"
        Me.ssTabList.Padding = New System.Windows.Forms.Padding(3)
        Me.ssTabList.Size = New System.Drawing.Size(1006, 561)
        Me.ssTabList.TabIndex = 1
        Me.ssTabList.Text = "List"
        Me.ssTabList.UseVisualStyleBackColor = True
        '
        'FlxList
        '
        Me.FlxList.Location = New System.Drawing.Point(8, 15)
        Me.FlxList.Name = "FlxList"
        Me.FlxList.OcxState = CType(resources.GetObject("FlxList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxList.Size = New System.Drawing.Size(992, 540)
        Me.FlxList.TabIndex = 0
        '
        'FrmPurchaseReturn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 635)
        Me.Controls.Add(Me.ssTabMain)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "FrmPurchaseReturn"
        Me.Text = "Purchase Return"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ssTabMain.ResumeLayout(False)
        Me.ssTabDetails.ResumeLayout(False)
        Me.GrpFooter.ResumeLayout(False)
        Me.GrpFooter.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.FgDet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ssTabList.ResumeLayout(False)
        CType(Me.FlxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
