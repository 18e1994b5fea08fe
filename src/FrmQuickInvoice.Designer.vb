Partial Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmQuickInvoice))
        Me.tbMain = New System.Windows.Forms.TabControl()
        Me.tbDetails = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtOrderValue = New System.Windows.Forms.TextBox()
        Me.cmdDeleteProduct = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdPack = New System.Windows.Forms.Button()
        Me.txtCgst = New System.Windows.Forms.TextBox()
        Me.txtSgst = New System.Windows.Forms.TextBox()
        Me.txtIgst = New System.Windows.Forms.TextBox()
        Me.txtOctroi = New System.Windows.Forms.TextBox()
        Me.txtTax = New System.Windows.Forms.TextBox()
        Me.cmbProdCode = New IBISComboBox.IBISComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdGetBatch = New System.Windows.Forms.Button()
        Me.txtPrice = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdAddProduct = New System.Windows.Forms.Button()
        Me.txtAvlQty = New System.Windows.Forms.TextBox()
        Me.cmbBatch = New IBISComboBox.IBISComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtOrdQty = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbProdName = New IBISComboBox.IBISComboBox()
        Me.dgrdOrder = New System.Windows.Forms.DataGridView()
        Me.dgFreeDetails = New System.Windows.Forms.DataGridView()
        Me.GrpMain = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSPDisc = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTradeDisc = New System.Windows.Forms.TextBox()
        Me.cmdGetCustDet = New System.Windows.Forms.Button()
        Me.cmbCustCode = New IBISComboBox.IBISComboBox()
        Me.lblCashDisc = New System.Windows.Forms.Label()
        Me.txtCashDisc = New System.Windows.Forms.TextBox()
        Me.chkCashDisc = New System.Windows.Forms.CheckBox()
        Me.chkSpecialPrice = New System.Windows.Forms.CheckBox()
        Me.chkOctroi = New System.Windows.Forms.CheckBox()
        Me.CmbCustName = New IBISComboBox.IBISComboBox()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.DtpRefDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpDocDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.tbMain.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFreeDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpMain.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbMain
        '
        Me.tbMain.Controls.Add(Me.tbDetails)
        Me.tbMain.Location = New System.Drawing.Point(7, 7)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(1011, 570)
        Me.tbMain.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Controls.Add(Me.GrpMain)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(1003, 544)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(994, 469)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 11)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtOrderValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmdDeleteProduct)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgrdOrder)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgFreeDetails)
        Me.SplitContainer1.Size = New System.Drawing.Size(982, 452)
        Me.SplitContainer1.SplitterDistance = 301
        Me.SplitContainer1.TabIndex = 0
        '
        'txtOrderValue
        '
        Me.txtOrderValue.BackColor = System.Drawing.Color.Bisque
        Me.txtOrderValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOrderValue.Location = New System.Drawing.Point(826, 274)
        Me.txtOrderValue.MaxLength = 7
        Me.txtOrderValue.Name = "txtOrderValue"
        Me.txtOrderValue.ReadOnly = True
        Me.txtOrderValue.Size = New System.Drawing.Size(145, 20)
        Me.txtOrderValue.TabIndex = 4
        Me.txtOrderValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdDeleteProduct
        '
        Me.cmdDeleteProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteProduct.Location = New System.Drawing.Point(9, 273)
        Me.cmdDeleteProduct.Name = "cmdDeleteProduct"
        Me.cmdDeleteProduct.Size = New System.Drawing.Size(135, 23)
        Me.cmdDeleteProduct.TabIndex = 2
        Me.cmdDeleteProduct.Text = "&Delete Product"
        Me.cmdDeleteProduct.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(755, 278)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Order Value:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdPack)
        Me.GroupBox2.Controls.Add(Me.txtCgst)
        Me.GroupBox2.Controls.Add(Me.txtSgst)
        Me.GroupBox2.Controls.Add(Me.txtIgst)
        Me.GroupBox2.Controls.Add(Me.txtOctroi)
        Me.GroupBox2.Controls.Add(Me.txtTax)
        Me.GroupBox2.Controls.Add(Me.cmbProdCode)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmdGetBatch)
        Me.GroupBox2.Controls.Add(Me.txtPrice)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmdAddProduct)
        Me.GroupBox2.Controls.Add(Me.txtAvlQty)
        Me.GroupBox2.Controls.Add(Me.cmbBatch)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TxtOrdQty)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CmbProdName)
        Me.GroupBox2.Location = New System.Drawing.Point(-2, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(999, 61)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'cmdPack
        '
        Me.cmdPack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPack.Location = New System.Drawing.Point(747, 32)
        Me.cmdPack.Name = "cmdPack"
        Me.cmdPack.Size = New System.Drawing.Size(180, 23)
        Me.cmdPack.TabIndex = 15
        Me.cmdPack.Text = "Add Pack"
        Me.cmdPack.UseVisualStyleBackColor = True
        Me.cmdPack.Visible = False
        '
        'txtCgst
        '
        Me.txtCgst.BackColor = System.Drawing.Color.Bisque
        Me.txtCgst.Enabled = False
        Me.txtCgst.Location = New System.Drawing.Point(828, 34)
        Me.txtCgst.Name = "txtCgst"
        Me.txtCgst.Size = New System.Drawing.Size(28, 20)
        Me.txtCgst.TabIndex = 15
        Me.txtCgst.Text = "CGST"
        Me.txtCgst.Visible = False
        '
        'txtSgst
        '
        Me.txtSgst.BackColor = System.Drawing.Color.Bisque
        Me.txtSgst.Enabled = False
        Me.txtSgst.Location = New System.Drawing.Point(865, 34)
        Me.txtSgst.Name = "txtSgst"
        Me.txtSgst.Size = New System.Drawing.Size(28, 20)
        Me.txtSgst.TabIndex = 16
        Me.txtSgst.Text = "SGST"
        Me.txtSgst.Visible = False
        '
        'txtIgst
        '
        Me.txtIgst.BackColor = System.Drawing.Color.Bisque
        Me.txtIgst.Enabled = False
        Me.txtIgst.Location = New System.Drawing.Point(899, 33)
        Me.txtIgst.Name = "txtIgst"
        Me.txtIgst.Size = New System.Drawing.Size(28, 20)
        Me.txtIgst.TabIndex = 17
        Me.txtIgst.Text = "IGST"
        Me.txtIgst.Visible = False
        '
        'txtOctroi
        '
        Me.txtOctroi.BackColor = System.Drawing.Color.Bisque
        Me.txtOctroi.Enabled = False
        Me.txtOctroi.Location = New System.Drawing.Point(944, 10)
        Me.txtOctroi.Name = "txtOctroi"
        Me.txtOctroi.Size = New System.Drawing.Size(29, 20)
        Me.txtOctroi.TabIndex = 6
        Me.txtOctroi.Text = "oct%"
        Me.txtOctroi.Visible = False
        '
        'txtTax
        '
        Me.txtTax.BackColor = System.Drawing.Color.Bisque
        Me.txtTax.Enabled = False
        Me.txtTax.Location = New System.Drawing.Point(945, 34)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.Size = New System.Drawing.Size(28, 20)
        Me.txtTax.TabIndex = 14
        Me.txtTax.Text = "tax%"
        Me.txtTax.Visible = False
        '
        'cmbProdCode
        '
        CType(Me.cmbProdCode, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbProdCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoSottile
        Me.cmbProdCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProdCode.ColumnNum = 4
        Me.cmbProdCode.ColumnWidth = "124;0;0;0"
        CType(Me.cmbProdCode, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbProdCode, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProdCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProdCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProdCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Elenco
        CType(Me.cmbProdCode, System.Windows.Forms.ComboBox).DropDownWidth = 144
        Me.cmbProdCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProdCode.GridLineHorizontal = True
        Me.cmbProdCode.GridLineVertical = True
        Me.cmbProdCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Statico
        Me.cmbProdCode.Location = New System.Drawing.Point(102, 7)
        Me.cmbProdCode.ManagingFastMouseMoving = True
        Me.cmbProdCode.ManagingFastMouseMovingInterval = 30
        Me.cmbProdCode.Name = "cmbProdCode"
        Me.cmbProdCode.Size = New System.Drawing.Size(145, 21)
        Me.cmbProdCode.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(768, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Batch :"
        '
        'cmdGetBatch
        '
        Me.cmdGetBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetBatch.Location = New System.Drawing.Point(734, 7)
        Me.cmdGetBatch.Name = "cmdGetBatch"
        Me.cmdGetBatch.Size = New System.Drawing.Size(27, 22)
        Me.cmdGetBatch.TabIndex = 3
        Me.cmdGetBatch.Text = ".."
        Me.cmdGetBatch.UseVisualStyleBackColor = True
        '
        'txtPrice
        '
        Me.txtPrice.BackColor = System.Drawing.Color.Bisque
        Me.txtPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPrice.Location = New System.Drawing.Point(291, 34)
        Me.txtPrice.MaxLength = 7
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.ReadOnly = True
        Me.txtPrice.Size = New System.Drawing.Size(118, 20)
        Me.txtPrice.TabIndex = 10
        Me.txtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(417, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Order Qty:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(255, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Price:"
        '
        'cmdAddProduct
        '
        Me.cmdAddProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddProduct.Location = New System.Drawing.Point(634, 34)
        Me.cmdAddProduct.Name = "cmdAddProduct"
        Me.cmdAddProduct.Size = New System.Drawing.Size(94, 23)
        Me.cmdAddProduct.TabIndex = 13
        Me.cmdAddProduct.Text = "&Add Product"
        Me.cmdAddProduct.UseVisualStyleBackColor = True
        '
        'txtAvlQty
        '
        Me.txtAvlQty.BackColor = System.Drawing.Color.Bisque
        Me.txtAvlQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAvlQty.Location = New System.Drawing.Point(102, 34)
        Me.txtAvlQty.MaxLength = 7
        Me.txtAvlQty.Name = "txtAvlQty"
        Me.txtAvlQty.ReadOnly = True
        Me.txtAvlQty.Size = New System.Drawing.Size(145, 20)
        Me.txtAvlQty.TabIndex = 8
        Me.txtAvlQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbBatch
        '
        CType(Me.cmbBatch, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbBatch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoSottile
        Me.cmbBatch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatch.ColumnNum = 4
        Me.cmbBatch.ColumnWidth = "300;0;0;0"
        CType(Me.cmbBatch, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbBatch, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatch.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Elenco
        CType(Me.cmbBatch, System.Windows.Forms.ComboBox).DropDownWidth = 200
        Me.cmbBatch.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatch.GridLineHorizontal = True
        Me.cmbBatch.GridLineVertical = True
        Me.cmbBatch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Statico
        Me.cmbBatch.Location = New System.Drawing.Point(811, 7)
        Me.cmbBatch.ManagingFastMouseMoving = True
        Me.cmbBatch.ManagingFastMouseMovingInterval = 30
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Size = New System.Drawing.Size(127, 21)
        Me.cmbBatch.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Prod Code/Name:"
        '
        'TxtOrdQty
        '
        Me.TxtOrdQty.BackColor = System.Drawing.Color.Bisque
        Me.TxtOrdQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOrdQty.Location = New System.Drawing.Point(478, 34)
        Me.TxtOrdQty.MaxLength = 7
        Me.TxtOrdQty.Name = "TxtOrdQty"
        Me.TxtOrdQty.Size = New System.Drawing.Size(150, 20)
        Me.TxtOrdQty.TabIndex = 12
        Me.TxtOrdQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Available Qty:"
        '
        'CmbProdName
        '
        CType(Me.CmbProdName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.CmbProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoSottile
        Me.CmbProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbProdName.ColumnNum = 4
        Me.CmbProdName.ColumnWidth = "300;0;0;0"
        CType(Me.CmbProdName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.CmbProdName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbProdName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Elenco
        CType(Me.CmbProdName, System.Windows.Forms.ComboBox).DropDownWidth = 200
        Me.CmbProdName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbProdName.GridLineHorizontal = True
        Me.CmbProdName.GridLineVertical = True
        Me.CmbProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Statico
        Me.CmbProdName.Location = New System.Drawing.Point(255, 8)
        Me.CmbProdName.ManagingFastMouseMoving = True
        Me.CmbProdName.ManagingFastMouseMovingInterval = 30
        Me.CmbProdName.Name = "CmbProdName"
        Me.CmbProdName.Size = New System.Drawing.Size(476, 21)
        Me.CmbProdName.TabIndex = 2
        '
        'dgrdOrder
        '
        Me.dgrdOrder.AllowUserToAddRows = False
        Me.dgrdOrder.AllowUserToDeleteRows = False
        Me.dgrdOrder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOrder.Location = New System.Drawing.Point(6, 71)
        Me.dgrdOrder.Name = "dgrdOrder"
        Me.dgrdOrder.Size = New System.Drawing.Size(965, 199)
        Me.dgrdOrder.TabIndex = 1
        '
        'dgFreeDetails
        '
        Me.dgFreeDetails.AllowUserToAddRows = False
        Me.dgFreeDetails.AllowUserToDeleteRows = False
        Me.dgFreeDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFreeDetails.Location = New System.Drawing.Point(6, 8)
        Me.dgFreeDetails.Name = "dgFreeDetails"
        Me.dgFreeDetails.Size = New System.Drawing.Size(969, 131)
        Me.dgFreeDetails.TabIndex = 0
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.Label9)
        Me.GrpMain.Controls.Add(Me.txtSPDisc)
        Me.GrpMain.Controls.Add(Me.Label8)
        Me.GrpMain.Controls.Add(Me.txtTradeDisc)
        Me.GrpMain.Controls.Add(Me.cmdGetCustDet)
        Me.GrpMain.Controls.Add(Me.cmbCustCode)
        Me.GrpMain.Controls.Add(Me.lblCashDisc)
        Me.GrpMain.Controls.Add(Me.txtCashDisc)
        Me.GrpMain.Controls.Add(Me.chkCashDisc)
        Me.GrpMain.Controls.Add(Me.chkSpecialPrice)
        Me.GrpMain.Controls.Add(Me.chkOctroi)
        Me.GrpMain.Controls.Add(Me.CmbCustName)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Controls.Add(Me.DtpRefDate)
        Me.GrpMain.Controls.Add(Me.DtpDocDate)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.txtRefNo)
        Me.GrpMain.Controls.Add(Me.txtDocNo)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Location = New System.Drawing.Point(2, -1)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(995, 65)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(894, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "SpD %"
        Me.Label9.Visible = False
        '
        'txtSPDisc
        '
        Me.txtSPDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtSPDisc.Enabled = False
        Me.txtSPDisc.Location = New System.Drawing.Point(934, 39)
        Me.txtSPDisc.MaxLength = 200
        Me.txtSPDisc.Name = "txtSPDisc"
        Me.txtSPDisc.Size = New System.Drawing.Size(46, 20)
        Me.txtSPDisc.TabIndex = 0
        Me.txtSPDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSPDisc.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(804, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "TrD %"
        Me.Label8.Visible = False
        '
        'txtTradeDisc
        '
        Me.txtTradeDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtTradeDisc.Enabled = False
        Me.txtTradeDisc.Location = New System.Drawing.Point(845, 40)
        Me.txtTradeDisc.MaxLength = 200
        Me.txtTradeDisc.Name = "txtTradeDisc"
        Me.txtTradeDisc.Size = New System.Drawing.Size(46, 20)
        Me.txtTradeDisc.TabIndex = 17
        Me.txtTradeDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTradeDisc.Visible = False
        '
        'cmdGetCustDet
        '
        Me.cmdGetCustDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetCustDet.Location = New System.Drawing.Point(435, 39)
        Me.cmdGetCustDet.Name = "cmdGetCustDet"
        Me.cmdGetCustDet.Size = New System.Drawing.Size(27, 22)
        Me.cmdGetCustDet.TabIndex = 9
        Me.cmdGetCustDet.Text = ".."
        Me.cmdGetCustDet.UseVisualStyleBackColor = True
        '
        'cmbCustCode
        '
        CType(Me.cmbCustCode, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoSottile
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 5
        Me.cmbCustCode.ColumnWidth = "111;0;0;0;0"
        CType(Me.cmbCustCode, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.cmbCustCode, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Elenco
        CType(Me.cmbCustCode, System.Windows.Forms.ComboBox).DropDownWidth = 131
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Statico
        Me.cmbCustCode.Location = New System.Drawing.Point(98, 39)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(111, 21)
        Me.cmbCustCode.TabIndex = 7
        '
        'lblCashDisc
        '
        Me.lblCashDisc.AutoSize = True
        Me.lblCashDisc.Location = New System.Drawing.Point(716, 44)
        Me.lblCashDisc.Name = "lblCashDisc"
        Me.lblCashDisc.Size = New System.Drawing.Size(33, 13)
        Me.lblCashDisc.TabIndex = 14
        Me.lblCashDisc.Text = "CD %"
        Me.lblCashDisc.Visible = False
        '
        'txtCashDisc
        '
        Me.txtCashDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtCashDisc.Enabled = False
        Me.txtCashDisc.Location = New System.Drawing.Point(753, 40)
        Me.txtCashDisc.MaxLength = 200
        Me.txtCashDisc.Name = "txtCashDisc"
        Me.txtCashDisc.Size = New System.Drawing.Size(46, 20)
        Me.txtCashDisc.TabIndex = 15
        Me.txtCashDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCashDisc.Visible = False
        '
        'chkCashDisc
        '
        Me.chkCashDisc.AutoSize = True
        Me.chkCashDisc.Location = New System.Drawing.Point(634, 43)
        Me.chkCashDisc.Name = "chkCashDisc"
        Me.chkCashDisc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkCashDisc.Size = New System.Drawing.Size(77, 17)
        Me.chkCashDisc.TabIndex = 13
        Me.chkCashDisc.Text = "Cash Disc "
        Me.chkCashDisc.Visible = False
        '
        'chkSpecialPrice
        '
        Me.chkSpecialPrice.AutoSize = True
        Me.chkSpecialPrice.Location = New System.Drawing.Point(543, 43)
        Me.chkSpecialPrice.Name = "chkSpecialPrice"
        Me.chkSpecialPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSpecialPrice.Size = New System.Drawing.Size(88, 17)
        Me.chkSpecialPrice.TabIndex = 12
        Me.chkSpecialPrice.Text = "Special Price"
        Me.chkSpecialPrice.Visible = False
        '
        'chkOctroi
        '
        Me.chkOctroi.AutoSize = True
        Me.chkOctroi.Location = New System.Drawing.Point(464, 43)
        Me.chkOctroi.Name = "chkOctroi"
        Me.chkOctroi.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkOctroi.Size = New System.Drawing.Size(77, 17)
        Me.chkOctroi.TabIndex = 11
        Me.chkOctroi.Text = "Octroi  (%) "
        Me.chkOctroi.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOctroi.Visible = False
        '
        'CmbCustName
        '
        CType(Me.CmbCustName, System.Windows.Forms.ComboBox).BackColor = System.Drawing.Color.Bisque
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoSottile
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 5
        Me.CmbCustName.ColumnWidth = "218;0;0;0;0"
        CType(Me.CmbCustName, System.Windows.Forms.ListControl).DisplayMember = "Text"
        CType(Me.CmbCustName, System.Windows.Forms.ComboBox).DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Elenco
        CType(Me.CmbCustName, System.Windows.Forms.ComboBox).DropDownWidth = 218
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Statico
        Me.CmbCustName.Location = New System.Drawing.Point(213, 39)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(218, 21)
        Me.CmbCustName.TabIndex = 8
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(6, 44)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(89, 13)
        Me.lblDestination.TabIndex = 6
        Me.lblDestination.Text = "Cust Code/Name"
        '
        'DtpRefDate
        '
        Me.DtpRefDate.CalendarMonthBackground = System.Drawing.Color.Bisque
        Me.DtpRefDate.CalendarTitleForeColor = System.Drawing.Color.Bisque
        Me.DtpRefDate.CustomFormat = ""
        Me.DtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRefDate.Location = New System.Drawing.Point(520, 13)
        Me.DtpRefDate.Name = "DtpRefDate"
        Me.DtpRefDate.ShowCheckBox = True
        Me.DtpRefDate.Size = New System.Drawing.Size(98, 20)
        Me.DtpRefDate.TabIndex = 5
        '
        'DtpDocDate
        '
        Me.DtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocDate.Location = New System.Drawing.Point(213, 13)
        Me.DtpDocDate.Name = "DtpDocDate"
        Me.DtpDocDate.ShowCheckBox = True
        Me.DtpDocDate.Size = New System.Drawing.Size(95, 20)
        Me.DtpDocDate.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(351, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Ref No / Date"
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.White
        Me.txtRefNo.Location = New System.Drawing.Point(435, 13)
        Me.txtRefNo.MaxLength = 200
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(82, 20)
        Me.txtRefNo.TabIndex = 4
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(98, 13)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(111, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No / Date"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtRemarks)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 583)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(93, 15)
        Me.txtRemarks.MaxLength = 50
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(545, 20)
        Me.txtRemarks.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(5, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Customer Name :"
        '
        'CmdCancel
        '
        Me.CmdCancel.Enabled = False
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(982, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 9
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(957, 12)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 6
        '
        'CmdAdd
        '
        Me.CmdAdd.Enabled = False
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(933, 12)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 3
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(641, 15)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(286, 20)
        Me.txtInformation.TabIndex = 2
        '
        'FrmQuickInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 641)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.tbMain)
        Me.KeyPreview = True
        Me.Name = "FrmQuickInvoice"
        Me.Text = "Retail Invoice"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbMain.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgrdOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFreeDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
