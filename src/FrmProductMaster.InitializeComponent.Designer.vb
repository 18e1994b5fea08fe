Partial Public Class FrmProductMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProductMaster))
        Me.tabProduct = New System.Windows.Forms.TabControl()
        Me.TabDetail = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbProductAttributes = New IBISComboBox.IBISComboBox()
        Me.flxProductAttributes = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.cmbBatchMask = New IBISComboBox.IBISComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmbBatch = New IBISComboBox.IBISComboBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.cmbProdName = New IBISComboBox.IBISComboBox()
        Me.txtFreeQty = New System.Windows.Forms.TextBox()
        Me.FlxProductDetails = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtHSNCode = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkScheduled = New System.Windows.Forms.CheckBox()
        Me.txtLicenseNo = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtStckMargin = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkCombiPack = New System.Windows.Forms.CheckBox()
        Me.txtRgaUom = New System.Windows.Forms.TextBox()
        Me.txtRgaUnits = New System.Windows.Forms.TextBox()
        Me.txtgra_units = New System.Windows.Forms.TextBox()
        Me.txtgra_Uom = New System.Windows.Forms.TextBox()
        Me.txtSo_Units = New System.Windows.Forms.TextBox()
        Me.txtSo_UOM = New System.Windows.Forms.TextBox()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.lblProductID = New System.Windows.Forms.Label()
        Me.cmbProdIdentity = New System.Windows.Forms.ComboBox()
        Me.txtProductID = New System.Windows.Forms.TextBox()
        Me.txtprod_name = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCartonPerShipper = New System.Windows.Forms.TextBox()
        Me.txtPacksPerCarton = New System.Windows.Forms.TextBox()
        Me.txtweight = New System.Windows.Forms.TextBox()
        Me.txtprod_near_exp_month = New System.Windows.Forms.TextBox()
        Me.txtprod_exp_month = New System.Windows.Forms.TextBox()
        Me.txtuom = New System.Windows.Forms.TextBox()
        Me.txtprodshortCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtprod_short_name = New System.Windows.Forms.TextBox()
        Me.chkucp = New System.Windows.Forms.CheckBox()
        Me.ChkIsActive = New System.Windows.Forms.CheckBox()
        Me.chkbatch_item = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabList = New System.Windows.Forms.TabPage()
        Me.lblSearchCriteria = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.flxProductList = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.TabHidden = New System.Windows.Forms.TabPage()
        Me.txtshipper_units = New System.Windows.Forms.TextBox()
        Me.txtShipperName = New System.Windows.Forms.TextBox()
        Me.txtvolume = New System.Windows.Forms.TextBox()
        Me.txtOldSalesTaxRate = New System.Windows.Forms.TextBox()
        Me.IbisComboBox5 = New IBISComboBox.IBISComboBox()
        Me.IbisComboBox4 = New IBISComboBox.IBISComboBox()
        Me.IbisComboBox3 = New IBISComboBox.IBISComboBox()
        Me.IbisComboBox2 = New IBISComboBox.IBISComboBox()
        Me.icmbprod_anal_id = New IBISComboBox.IBISComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.fgrComposite = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.pctRed = New System.Windows.Forms.PictureBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.ToolTipProduct = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRetailConvFactor = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tabProduct.SuspendLayout()
        Me.TabDetail.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.flxProductAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.FlxProductDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabList.SuspendLayout()
        CType(Me.flxProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabHidden.SuspendLayout()
        CType(Me.fgrComposite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabProduct
        '
        Me.tabProduct.Controls.Add(Me.TabDetail)
        Me.tabProduct.Controls.Add(Me.TabList)
        Me.tabProduct.Controls.Add(Me.TabHidden)
        Me.tabProduct.ItemSize = New System.Drawing.Size(44, 18)
        Me.tabProduct.Location = New System.Drawing.Point(8, 8)
        Me.tabProduct.Name = "tabProduct"
        Me.tabProduct.SelectedIndex = 0
        Me.tabProduct.Size = New System.Drawing.Size(712, 560)
        Me.tabProduct.TabIndex = 10
        '
        'TabDetail
        '
        Me.TabDetail.Controls.Add(Me.TabControl1)
        Me.TabDetail.Controls.Add(Me.Panel1)
        Me.TabDetail.Location = New System.Drawing.Point(4, 22)
        Me.TabDetail.Name = "TabDetail"
        Me.TabDetail.Size = New System.Drawing.Size(704, 534)
        Me.TabDetail.TabIndex = 0
        Me.TabDetail.Text = "Details"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(7, 193)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(689, 336)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(681, 310)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Attribute Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.cmbProductAttributes)
        Me.Panel2.Controls.Add(Me.flxProductAttributes)
        Me.Panel2.Controls.Add(Me.cmbBatchMask)
        Me.Panel2.Location = New System.Drawing.Point(5, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 299)
        Me.Panel2.TabIndex = 2
        '
        'cmbProductAttributes
        '
        Me.cmbProductAttributes.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbProductAttributes.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProductAttributes.ColumnNum = 4
        Me.cmbProductAttributes.ColumnWidth = "121;0;0;0"
        Me.cmbProductAttributes.DisplayMember = "Text"
        Me.cmbProductAttributes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProductAttributes.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProductAttributes.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProductAttributes.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Droplist
        Me.cmbProductAttributes.DropDownWidth = 121
        Me.cmbProductAttributes.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProductAttributes.GridLineHorizontal = False
        Me.cmbProductAttributes.GridLineVertical = False
        Me.cmbProductAttributes.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProductAttributes.Location = New System.Drawing.Point(344, 228)
        Me.cmbProductAttributes.ManagingFastMouseMoving = True
        Me.cmbProductAttributes.ManagingFastMouseMovingInterval = 30
        Me.cmbProductAttributes.Name = "cmbProductAttributes"
        Me.cmbProductAttributes.Size = New System.Drawing.Size(120, 21)
        Me.cmbProductAttributes.TabIndex = 1
        Me.ToolTipProduct.SetToolTip(Me.cmbProductAttributes, "Product Attributes")
        '
        'flxProductAttributes
        '
        Me.flxProductAttributes.Location = New System.Drawing.Point(6, 7)
        Me.flxProductAttributes.Name = "flxProductAttributes"
        Me.flxProductAttributes.OcxState = CType(resources.GetObject("flxProductAttributes.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxProductAttributes.Size = New System.Drawing.Size(659, 288)
        Me.flxProductAttributes.TabIndex = 3
        '
        'cmbBatchMask
        '
        Me.cmbBatchMask.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.cmbBatchMask.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatchMask.ColumnNum = 1
        Me.cmbBatchMask.ColumnWidth = "121"
        Me.cmbBatchMask.DisplayMember = "Text"
        Me.cmbBatchMask.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatchMask.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cmbBatchMask.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatchMask.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatchMask.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Droplist
        Me.cmbBatchMask.DropDownWidth = 121
        Me.cmbBatchMask.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatchMask.GridLineHorizontal = False
        Me.cmbBatchMask.GridLineVertical = False
        Me.cmbBatchMask.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cmbBatchMask.HighlightBorderOnMouseEvents = True
        Me.cmbBatchMask.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBatchMask.Location = New System.Drawing.Point(344, 168)
        Me.cmbBatchMask.ManagingFastMouseMoving = True
        Me.cmbBatchMask.ManagingFastMouseMovingInterval = 30
        Me.cmbBatchMask.Name = "cmbBatchMask"
        Me.cmbBatchMask.NormalBorderColor = System.Drawing.Color.Black
        Me.cmbBatchMask.Size = New System.Drawing.Size(72, 21)
        Me.cmbBatchMask.TabIndex = 2
        Me.cmbBatchMask.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(681, 310)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "CombiPack Details"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.cmbBatch)
        Me.Panel3.Controls.Add(Me.txtQty)
        Me.Panel3.Controls.Add(Me.cmbProdName)
        Me.Panel3.Controls.Add(Me.txtFreeQty)
        Me.Panel3.Controls.Add(Me.FlxProductDetails)
        Me.Panel3.Location = New System.Drawing.Point(6, 6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(669, 337)
        Me.Panel3.TabIndex = 6
        '
        'cmbBatch
        '
        Me.cmbBatch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbBatch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBatch.ColumnNum = 4
        Me.cmbBatch.ColumnWidth = "121;0;0;0"
        Me.cmbBatch.DisplayMember = "Text"
        Me.cmbBatch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBatch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBatch.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Droplist
        Me.cmbBatch.DropDownWidth = 121
        Me.cmbBatch.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBatch.GridLineHorizontal = True
        Me.cmbBatch.GridLineVertical = True
        Me.cmbBatch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBatch.Location = New System.Drawing.Point(173, 184)
        Me.cmbBatch.ManagingFastMouseMoving = True
        Me.cmbBatch.ManagingFastMouseMovingInterval = 30
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Size = New System.Drawing.Size(120, 21)
        Me.cmbBatch.TabIndex = 2
        Me.ToolTipProduct.SetToolTip(Me.cmbBatch, "Product Attributes")
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(311, 185)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(55, 20)
        Me.txtQty.TabIndex = 3
        Me.txtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbProdName
        '
        Me.cmbProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Standard
        Me.cmbProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProdName.ColumnNum = 4
        Me.cmbProdName.ColumnWidth = "121;0;0;0"
        Me.cmbProdName.DisplayMember = "Text"
        Me.cmbProdName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProdName.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Droplist
        Me.cmbProdName.DropDownWidth = 121
        Me.cmbProdName.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProdName.GridLineHorizontal = True
        Me.cmbProdName.GridLineVertical = True
        Me.cmbProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProdName.Location = New System.Drawing.Point(47, 184)
        Me.cmbProdName.ManagingFastMouseMoving = True
        Me.cmbProdName.ManagingFastMouseMovingInterval = 30
        Me.cmbProdName.Name = "cmbProdName"
        Me.cmbProdName.Size = New System.Drawing.Size(120, 21)
        Me.cmbProdName.TabIndex = 1
        Me.ToolTipProduct.SetToolTip(Me.cmbProdName, "Product Attributes")
        '
        'txtFreeQty
        '
        Me.txtFreeQty.Location = New System.Drawing.Point(389, 185)
        Me.txtFreeQty.Name = "txtFreeQty"
        Me.txtFreeQty.Size = New System.Drawing.Size(50, 20)
        Me.txtFreeQty.TabIndex = 4
        Me.txtFreeQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FlxProductDetails
        '
        Me.FlxProductDetails.Location = New System.Drawing.Point(3, 3)
        Me.FlxProductDetails.Name = "FlxProductDetails"
        Me.FlxProductDetails.OcxState = CType(resources.GetObject("FlxProductDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxProductDetails.Size = New System.Drawing.Size(661, 329)
        Me.FlxProductDetails.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtRetailConvFactor)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.txtHSNCode)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.chkScheduled)
        Me.Panel1.Controls.Add(Me.txtLicenseNo)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.txtStckMargin)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.chkCombiPack)
        Me.Panel1.Controls.Add(Me.txtRgaUom)
        Me.Panel1.Controls.Add(Me.txtRgaUnits)
        Me.Panel1.Controls.Add(Me.txtgra_units)
        Me.Panel1.Controls.Add(Me.txtgra_Uom)
        Me.Panel1.Controls.Add(Me.txtSo_Units)
        Me.Panel1.Controls.Add(Me.txtSo_UOM)
        Me.Panel1.Controls.Add(Me.lblProductName)
        Me.Panel1.Controls.Add(Me.lblProductID)
        Me.Panel1.Controls.Add(Me.cmbProdIdentity)
        Me.Panel1.Controls.Add(Me.txtProductID)
        Me.Panel1.Controls.Add(Me.txtprod_name)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtCartonPerShipper)
        Me.Panel1.Controls.Add(Me.txtPacksPerCarton)
        Me.Panel1.Controls.Add(Me.txtweight)
        Me.Panel1.Controls.Add(Me.txtprod_near_exp_month)
        Me.Panel1.Controls.Add(Me.txtprod_exp_month)
        Me.Panel1.Controls.Add(Me.txtuom)
        Me.Panel1.Controls.Add(Me.txtprodshortCode)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtprod_short_name)
        Me.Panel1.Controls.Add(Me.chkucp)
        Me.Panel1.Controls.Add(Me.ChkIsActive)
        Me.Panel1.Controls.Add(Me.chkbatch_item)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(688, 176)
        Me.Panel1.TabIndex = 0
        '
        'txtHSNCode
        '
        Me.txtHSNCode.BackColor = System.Drawing.Color.Bisque
        Me.txtHSNCode.Location = New System.Drawing.Point(136, 144)
        Me.txtHSNCode.MaxLength = 20
        Me.txtHSNCode.Name = "txtHSNCode"
        Me.txtHSNCode.Size = New System.Drawing.Size(110, 20)
        Me.txtHSNCode.TabIndex = 40
        Me.ToolTipProduct.SetToolTip(Me.txtHSNCode, "Packs Per Carton")
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(24, 144)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(104, 16)
        Me.Label21.TabIndex = 39
        Me.Label21.Text = "HSN Code :"
        '
        'chkScheduled
        '
        Me.chkScheduled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkScheduled.Location = New System.Drawing.Point(602, 92)
        Me.chkScheduled.Name = "chkScheduled"
        Me.chkScheduled.Size = New System.Drawing.Size(80, 19)
        Me.chkScheduled.TabIndex = 35
        Me.chkScheduled.Text = "Scheduled :"
        Me.ToolTipProduct.SetToolTip(Me.chkScheduled, "Scheduled")
        '
        'txtLicenseNo
        '
        Me.txtLicenseNo.Location = New System.Drawing.Point(577, 117)
        Me.txtLicenseNo.MaxLength = 20
        Me.txtLicenseNo.Name = "txtLicenseNo"
        Me.txtLicenseNo.Size = New System.Drawing.Size(104, 20)
        Me.txtLicenseNo.TabIndex = 38
        Me.ToolTipProduct.SetToolTip(Me.txtLicenseNo, "Cartons Per Shipper")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(490, 120)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 16)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "License No :"
        '
        'txtStckMargin
        '
        Me.txtStckMargin.Location = New System.Drawing.Point(336, 117)
        Me.txtStckMargin.MaxLength = 3
        Me.txtStckMargin.Name = "txtStckMargin"
        Me.txtStckMargin.Size = New System.Drawing.Size(146, 20)
        Me.txtStckMargin.TabIndex = 37
        Me.txtStckMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtStckMargin, "Stockist Margin")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(246, 117)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 16)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Stck. Margin :"
        '
        'chkCombiPack
        '
        Me.chkCombiPack.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkCombiPack.Location = New System.Drawing.Point(506, 92)
        Me.chkCombiPack.Name = "chkCombiPack"
        Me.chkCombiPack.Size = New System.Drawing.Size(93, 17)
        Me.chkCombiPack.TabIndex = 34
        Me.chkCombiPack.Text = "Combi Pack :"
        Me.chkCombiPack.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtRgaUom
        '
        Me.txtRgaUom.Location = New System.Drawing.Point(320, 112)
        Me.txtRgaUom.Name = "txtRgaUom"
        Me.txtRgaUom.Size = New System.Drawing.Size(24, 20)
        Me.txtRgaUom.TabIndex = 33
        Me.txtRgaUom.Visible = False
        '
        'txtRgaUnits
        '
        Me.txtRgaUnits.Location = New System.Drawing.Point(539, 142)
        Me.txtRgaUnits.Name = "txtRgaUnits"
        Me.txtRgaUnits.Size = New System.Drawing.Size(24, 20)
        Me.txtRgaUnits.TabIndex = 32
        Me.txtRgaUnits.Visible = False
        '
        'txtgra_units
        '
        Me.txtgra_units.Location = New System.Drawing.Point(531, 142)
        Me.txtgra_units.Name = "txtgra_units"
        Me.txtgra_units.Size = New System.Drawing.Size(100, 20)
        Me.txtgra_units.TabIndex = 31
        Me.txtgra_units.Visible = False
        '
        'txtgra_Uom
        '
        Me.txtgra_Uom.Location = New System.Drawing.Point(523, 142)
        Me.txtgra_Uom.Name = "txtgra_Uom"
        Me.txtgra_Uom.Size = New System.Drawing.Size(100, 20)
        Me.txtgra_Uom.TabIndex = 30
        Me.txtgra_Uom.Visible = False
        '
        'txtSo_Units
        '
        Me.txtSo_Units.Location = New System.Drawing.Point(523, 142)
        Me.txtSo_Units.Name = "txtSo_Units"
        Me.txtSo_Units.Size = New System.Drawing.Size(100, 20)
        Me.txtSo_Units.TabIndex = 29
        Me.txtSo_Units.Visible = False
        '
        'txtSo_UOM
        '
        Me.txtSo_UOM.Location = New System.Drawing.Point(488, 143)
        Me.txtSo_UOM.Name = "txtSo_UOM"
        Me.txtSo_UOM.Size = New System.Drawing.Size(24, 20)
        Me.txtSo_UOM.TabIndex = 28
        Me.txtSo_UOM.Visible = False
        '
        'lblProductName
        '
        Me.lblProductName.Location = New System.Drawing.Point(416, 112)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(32, 16)
        Me.lblProductName.TabIndex = 27
        Me.lblProductName.Text = "Label19"
        Me.lblProductName.Visible = False
        '
        'lblProductID
        '
        Me.lblProductID.Location = New System.Drawing.Point(280, 120)
        Me.lblProductID.Name = "lblProductID"
        Me.lblProductID.Size = New System.Drawing.Size(40, 16)
        Me.lblProductID.TabIndex = 26
        Me.lblProductID.Visible = False
        '
        'cmbProdIdentity
        '
        Me.cmbProdIdentity.BackColor = System.Drawing.Color.Bisque
        Me.cmbProdIdentity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProdIdentity.Location = New System.Drawing.Point(336, 88)
        Me.cmbProdIdentity.Name = "cmbProdIdentity"
        Me.cmbProdIdentity.Size = New System.Drawing.Size(112, 21)
        Me.cmbProdIdentity.TabIndex = 11
        Me.ToolTipProduct.SetToolTip(Me.cmbProdIdentity, "Product Identity")
        '
        'txtProductID
        '
        Me.txtProductID.Location = New System.Drawing.Point(360, 112)
        Me.txtProductID.Name = "txtProductID"
        Me.txtProductID.Size = New System.Drawing.Size(24, 20)
        Me.txtProductID.TabIndex = 24
        Me.txtProductID.Visible = False
        '
        'txtprod_name
        '
        Me.txtprod_name.BackColor = System.Drawing.Color.Bisque
        Me.txtprod_name.Location = New System.Drawing.Point(272, 6)
        Me.txtprod_name.MaxLength = 100
        Me.txtprod_name.Name = "txtprod_name"
        Me.txtprod_name.Size = New System.Drawing.Size(410, 20)
        Me.txtprod_name.TabIndex = 2
        Me.ToolTipProduct.SetToolTip(Me.txtprod_name, "Product Name")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(256, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(8, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "/"
        '
        'txtCartonPerShipper
        '
        Me.txtCartonPerShipper.Location = New System.Drawing.Point(136, 117)
        Me.txtCartonPerShipper.MaxLength = 10
        Me.txtCartonPerShipper.Name = "txtCartonPerShipper"
        Me.txtCartonPerShipper.Size = New System.Drawing.Size(110, 20)
        Me.txtCartonPerShipper.TabIndex = 36
        Me.txtCartonPerShipper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtCartonPerShipper, "Cartons Per Shipper")
        '
        'txtPacksPerCarton
        '
        Me.txtPacksPerCarton.Location = New System.Drawing.Point(136, 90)
        Me.txtPacksPerCarton.MaxLength = 10
        Me.txtPacksPerCarton.Name = "txtPacksPerCarton"
        Me.txtPacksPerCarton.Size = New System.Drawing.Size(110, 20)
        Me.txtPacksPerCarton.TabIndex = 10
        Me.txtPacksPerCarton.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtPacksPerCarton, "Packs Per Carton")
        '
        'txtweight
        '
        Me.txtweight.Location = New System.Drawing.Point(577, 64)
        Me.txtweight.MaxLength = 10
        Me.txtweight.Name = "txtweight"
        Me.txtweight.Size = New System.Drawing.Size(104, 20)
        Me.txtweight.TabIndex = 9
        Me.txtweight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtweight, "Weight in Kg")
        '
        'txtprod_near_exp_month
        '
        Me.txtprod_near_exp_month.Location = New System.Drawing.Point(336, 62)
        Me.txtprod_near_exp_month.MaxLength = 3
        Me.txtprod_near_exp_month.Name = "txtprod_near_exp_month"
        Me.txtprod_near_exp_month.Size = New System.Drawing.Size(146, 20)
        Me.txtprod_near_exp_month.TabIndex = 8
        Me.txtprod_near_exp_month.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtprod_near_exp_month, "Product Near Expiry")
        '
        'txtprod_exp_month
        '
        Me.txtprod_exp_month.Location = New System.Drawing.Point(136, 62)
        Me.txtprod_exp_month.MaxLength = 3
        Me.txtprod_exp_month.Name = "txtprod_exp_month"
        Me.txtprod_exp_month.Size = New System.Drawing.Size(110, 20)
        Me.txtprod_exp_month.TabIndex = 7
        Me.txtprod_exp_month.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtprod_exp_month, "Shelf Life In Months")
        '
        'txtuom
        '
        Me.txtuom.BackColor = System.Drawing.Color.Bisque
        Me.txtuom.Location = New System.Drawing.Point(336, 32)
        Me.txtuom.MaxLength = 10
        Me.txtuom.Name = "txtuom"
        Me.txtuom.Size = New System.Drawing.Size(146, 20)
        Me.txtuom.TabIndex = 4
        Me.ToolTipProduct.SetToolTip(Me.txtuom, "Unit Of Measurement")
        '
        'txtprodshortCode
        '
        Me.txtprodshortCode.Location = New System.Drawing.Point(136, 34)
        Me.txtprodshortCode.MaxLength = 50
        Me.txtprodshortCode.Name = "txtprodshortCode"
        Me.txtprodshortCode.Size = New System.Drawing.Size(110, 20)
        Me.txtprodshortCode.TabIndex = 3
        Me.ToolTipProduct.SetToolTip(Me.txtprodshortCode, "Product Short name")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Cartons Per Shipper :"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(248, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Product Identity :"
        '
        'txtprod_short_name
        '
        Me.txtprod_short_name.BackColor = System.Drawing.Color.Bisque
        Me.txtprod_short_name.Location = New System.Drawing.Point(136, 6)
        Me.txtprod_short_name.MaxLength = 50
        Me.txtprod_short_name.Name = "txtprod_short_name"
        Me.txtprod_short_name.Size = New System.Drawing.Size(110, 20)
        Me.txtprod_short_name.TabIndex = 1
        Me.ToolTipProduct.SetToolTip(Me.txtprod_short_name, "Product Code")
        '
        'chkucp
        '
        Me.chkucp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkucp.Location = New System.Drawing.Point(448, 92)
        Me.chkucp.Name = "chkucp"
        Me.chkucp.Size = New System.Drawing.Size(54, 17)
        Me.chkucp.TabIndex = 12
        Me.chkucp.Text = "UCP :"
        Me.ToolTipProduct.SetToolTip(Me.chkucp, "UCP")
        '
        'ChkIsActive
        '
        Me.ChkIsActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkIsActive.Location = New System.Drawing.Point(608, 32)
        Me.ChkIsActive.Name = "ChkIsActive"
        Me.ChkIsActive.Size = New System.Drawing.Size(72, 24)
        Me.ChkIsActive.TabIndex = 6
        Me.ChkIsActive.Text = "Active :"
        Me.ToolTipProduct.SetToolTip(Me.ChkIsActive, "IsActive")
        '
        'chkbatch_item
        '
        Me.chkbatch_item.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkbatch_item.Location = New System.Drawing.Point(488, 32)
        Me.chkbatch_item.Name = "chkbatch_item"
        Me.chkbatch_item.Size = New System.Drawing.Size(102, 24)
        Me.chkbatch_item.TabIndex = 5
        Me.chkbatch_item.Text = "Batch Control :"
        Me.ToolTipProduct.SetToolTip(Me.chkbatch_item, "Batch Control")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(24, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Shelf Life (Months):"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(248, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Near Exp Mths :"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Packs Per Carton :"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(488, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Weight(Kg) :"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(248, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "UOM :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Product Short Name :"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Product Code/Name :"
        '
        'TabList
        '
        Me.TabList.Controls.Add(Me.lblSearchCriteria)
        Me.TabList.Controls.Add(Me.lblSearch)
        Me.TabList.Controls.Add(Me.flxProductList)
        Me.TabList.Location = New System.Drawing.Point(4, 22)
        Me.TabList.Name = "TabList"
        Me.TabList.Size = New System.Drawing.Size(704, 534)
        Me.TabList.TabIndex = 1
        Me.TabList.Text = "List"
        Me.TabList.Visible = False
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(88, 9)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 2
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(3, 9)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 1
        Me.lblSearch.Text = "Searching For :"
        '
        'flxProductList
        '
        Me.flxProductList.Location = New System.Drawing.Point(4, 30)
        Me.flxProductList.Name = "flxProductList"
        Me.flxProductList.OcxState = CType(resources.GetObject("flxProductList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxProductList.Size = New System.Drawing.Size(695, 498)
        Me.flxProductList.TabIndex = 0
        '
        'TabHidden
        '
        Me.TabHidden.Controls.Add(Me.txtshipper_units)
        Me.TabHidden.Controls.Add(Me.txtShipperName)
        Me.TabHidden.Controls.Add(Me.txtvolume)
        Me.TabHidden.Controls.Add(Me.txtOldSalesTaxRate)
        Me.TabHidden.Controls.Add(Me.IbisComboBox5)
        Me.TabHidden.Controls.Add(Me.IbisComboBox4)
        Me.TabHidden.Controls.Add(Me.IbisComboBox3)
        Me.TabHidden.Controls.Add(Me.IbisComboBox2)
        Me.TabHidden.Controls.Add(Me.icmbprod_anal_id)
        Me.TabHidden.Controls.Add(Me.Label18)
        Me.TabHidden.Controls.Add(Me.Label17)
        Me.TabHidden.Controls.Add(Me.Label16)
        Me.TabHidden.Controls.Add(Me.Label15)
        Me.TabHidden.Controls.Add(Me.Label14)
        Me.TabHidden.Controls.Add(Me.Label13)
        Me.TabHidden.Controls.Add(Me.Label12)
        Me.TabHidden.Controls.Add(Me.Label11)
        Me.TabHidden.Controls.Add(Me.fgrComposite)
        Me.TabHidden.Location = New System.Drawing.Point(4, 22)
        Me.TabHidden.Name = "TabHidden"
        Me.TabHidden.Size = New System.Drawing.Size(704, 534)
        Me.TabHidden.TabIndex = 2
        Me.TabHidden.Text = "Hidden"
        Me.TabHidden.Visible = False
        '
        'txtshipper_units
        '
        Me.txtshipper_units.Location = New System.Drawing.Point(224, 16)
        Me.txtshipper_units.Name = "txtshipper_units"
        Me.txtshipper_units.Size = New System.Drawing.Size(56, 20)
        Me.txtshipper_units.TabIndex = 17
        '
        'txtShipperName
        '
        Me.txtShipperName.Location = New System.Drawing.Point(144, 16)
        Me.txtShipperName.Name = "txtShipperName"
        Me.txtShipperName.Size = New System.Drawing.Size(72, 20)
        Me.txtShipperName.TabIndex = 16
        '
        'txtvolume
        '
        Me.txtvolume.Location = New System.Drawing.Point(392, 16)
        Me.txtvolume.Name = "txtvolume"
        Me.txtvolume.Size = New System.Drawing.Size(88, 20)
        Me.txtvolume.TabIndex = 15
        '
        'txtOldSalesTaxRate
        '
        Me.txtOldSalesTaxRate.Location = New System.Drawing.Point(416, 72)
        Me.txtOldSalesTaxRate.Name = "txtOldSalesTaxRate"
        Me.txtOldSalesTaxRate.Size = New System.Drawing.Size(72, 20)
        Me.txtOldSalesTaxRate.TabIndex = 14
        '
        'IbisComboBox5
        '
        Me.IbisComboBox5.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.IbisComboBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.IbisComboBox5.ColumnNum = 1
        Me.IbisComboBox5.ColumnWidth = "121"
        Me.IbisComboBox5.DisplayMember = "Text"
        Me.IbisComboBox5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IbisComboBox5.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.IbisComboBox5.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IbisComboBox5.DropDownForeColor = System.Drawing.Color.Black
        Me.IbisComboBox5.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.IbisComboBox5.DropDownWidth = 141
        Me.IbisComboBox5.GridLineColor = System.Drawing.Color.LightGray
        Me.IbisComboBox5.GridLineHorizontal = False
        Me.IbisComboBox5.GridLineVertical = False
        Me.IbisComboBox5.HighlightBorderColor = System.Drawing.Color.Blue
        Me.IbisComboBox5.HighlightBorderOnMouseEvents = True
        Me.IbisComboBox5.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.IbisComboBox5.Location = New System.Drawing.Point(152, 376)
        Me.IbisComboBox5.ManagingFastMouseMoving = True
        Me.IbisComboBox5.ManagingFastMouseMovingInterval = 30
        Me.IbisComboBox5.Name = "IbisComboBox5"
        Me.IbisComboBox5.NormalBorderColor = System.Drawing.Color.Black
        Me.IbisComboBox5.Size = New System.Drawing.Size(121, 21)
        Me.IbisComboBox5.TabIndex = 12
        '
        'IbisComboBox4
        '
        Me.IbisComboBox4.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.IbisComboBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.IbisComboBox4.ColumnNum = 1
        Me.IbisComboBox4.ColumnWidth = "121"
        Me.IbisComboBox4.DisplayMember = "Text"
        Me.IbisComboBox4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IbisComboBox4.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.IbisComboBox4.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IbisComboBox4.DropDownForeColor = System.Drawing.Color.Black
        Me.IbisComboBox4.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.IbisComboBox4.DropDownWidth = 141
        Me.IbisComboBox4.GridLineColor = System.Drawing.Color.LightGray
        Me.IbisComboBox4.GridLineHorizontal = False
        Me.IbisComboBox4.GridLineVertical = False
        Me.IbisComboBox4.HighlightBorderColor = System.Drawing.Color.Blue
        Me.IbisComboBox4.HighlightBorderOnMouseEvents = True
        Me.IbisComboBox4.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.IbisComboBox4.Location = New System.Drawing.Point(152, 344)
        Me.IbisComboBox4.ManagingFastMouseMoving = True
        Me.IbisComboBox4.ManagingFastMouseMovingInterval = 30
        Me.IbisComboBox4.Name = "IbisComboBox4"
        Me.IbisComboBox4.NormalBorderColor = System.Drawing.Color.Black
        Me.IbisComboBox4.Size = New System.Drawing.Size(121, 21)
        Me.IbisComboBox4.TabIndex = 11
        '
        'IbisComboBox3
        '
        Me.IbisComboBox3.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.IbisComboBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.IbisComboBox3.ColumnNum = 1
        Me.IbisComboBox3.ColumnWidth = "121"
        Me.IbisComboBox3.DisplayMember = "Text"
        Me.IbisComboBox3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IbisComboBox3.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.IbisComboBox3.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IbisComboBox3.DropDownForeColor = System.Drawing.Color.Black
        Me.IbisComboBox3.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.IbisComboBox3.DropDownWidth = 141
        Me.IbisComboBox3.GridLineColor = System.Drawing.Color.LightGray
        Me.IbisComboBox3.GridLineHorizontal = False
        Me.IbisComboBox3.GridLineVertical = False
        Me.IbisComboBox3.HighlightBorderColor = System.Drawing.Color.Blue
        Me.IbisComboBox3.HighlightBorderOnMouseEvents = True
        Me.IbisComboBox3.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.IbisComboBox3.Location = New System.Drawing.Point(152, 304)
        Me.IbisComboBox3.ManagingFastMouseMoving = True
        Me.IbisComboBox3.ManagingFastMouseMovingInterval = 30
        Me.IbisComboBox3.Name = "IbisComboBox3"
        Me.IbisComboBox3.NormalBorderColor = System.Drawing.Color.Black
        Me.IbisComboBox3.Size = New System.Drawing.Size(121, 21)
        Me.IbisComboBox3.TabIndex = 10
        '
        'IbisComboBox2
        '
        Me.IbisComboBox2.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.IbisComboBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.IbisComboBox2.ColumnNum = 1
        Me.IbisComboBox2.ColumnWidth = "121"
        Me.IbisComboBox2.DisplayMember = "Text"
        Me.IbisComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.IbisComboBox2.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.IbisComboBox2.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.IbisComboBox2.DropDownForeColor = System.Drawing.Color.Black
        Me.IbisComboBox2.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.IbisComboBox2.DropDownWidth = 141
        Me.IbisComboBox2.GridLineColor = System.Drawing.Color.LightGray
        Me.IbisComboBox2.GridLineHorizontal = False
        Me.IbisComboBox2.GridLineVertical = False
        Me.IbisComboBox2.HighlightBorderColor = System.Drawing.Color.Blue
        Me.IbisComboBox2.HighlightBorderOnMouseEvents = True
        Me.IbisComboBox2.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.IbisComboBox2.Location = New System.Drawing.Point(160, 264)
        Me.IbisComboBox2.ManagingFastMouseMoving = True
        Me.IbisComboBox2.ManagingFastMouseMovingInterval = 30
        Me.IbisComboBox2.Name = "IbisComboBox2"
        Me.IbisComboBox2.NormalBorderColor = System.Drawing.Color.Black
        Me.IbisComboBox2.Size = New System.Drawing.Size(121, 21)
        Me.IbisComboBox2.TabIndex = 9
        '
        'icmbprod_anal_id
        '
        Me.icmbprod_anal_id.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[custom]
        Me.icmbprod_anal_id.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbprod_anal_id.ColumnNum = 1
        Me.icmbprod_anal_id.ColumnWidth = "121"
        Me.icmbprod_anal_id.DisplayMember = "Text"
        Me.icmbprod_anal_id.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbprod_anal_id.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.icmbprod_anal_id.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbprod_anal_id.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbprod_anal_id.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.icmbprod_anal_id.DropDownWidth = 141
        Me.icmbprod_anal_id.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbprod_anal_id.GridLineHorizontal = False
        Me.icmbprod_anal_id.GridLineVertical = False
        Me.icmbprod_anal_id.HighlightBorderColor = System.Drawing.Color.Blue
        Me.icmbprod_anal_id.HighlightBorderOnMouseEvents = True
        Me.icmbprod_anal_id.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbprod_anal_id.Location = New System.Drawing.Point(152, 232)
        Me.icmbprod_anal_id.ManagingFastMouseMoving = True
        Me.icmbprod_anal_id.ManagingFastMouseMovingInterval = 30
        Me.icmbprod_anal_id.Name = "icmbprod_anal_id"
        Me.icmbprod_anal_id.NormalBorderColor = System.Drawing.Color.Black
        Me.icmbprod_anal_id.Size = New System.Drawing.Size(121, 21)
        Me.icmbprod_anal_id.TabIndex = 8
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(32, 384)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 23)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Analysis 5 :"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(32, 344)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 23)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Analysis 4 :"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(32, 304)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 23)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Analysis 3 :"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(40, 264)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 23)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Analysis 2 :"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(32, 232)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 23)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Analysis 1 :"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(296, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 23)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Sales Tax (%) :"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(312, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 23)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Volume :"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(32, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Shipper UOM :"
        '
        'fgrComposite
        '
        Me.fgrComposite.Location = New System.Drawing.Point(24, 104)
        Me.fgrComposite.Name = "fgrComposite"
        Me.fgrComposite.OcxState = CType(resources.GetObject("fgrComposite.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgrComposite.Size = New System.Drawing.Size(464, 72)
        Me.fgrComposite.TabIndex = 13
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(712, 48)
        Me.GroupBox2.TabIndex = 11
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
        Me.ToolTipProduct.SetToolTip(Me.CmdDosPrint, "Print")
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
        Me.CmdCancel.Location = New System.Drawing.Point(648, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTipProduct.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(624, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        Me.ToolTipProduct.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(600, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 5
        Me.ToolTipProduct.SetToolTip(Me.cmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(576, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTipProduct.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(552, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 3
        Me.ToolTipProduct.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(528, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 2
        Me.ToolTipProduct.SetToolTip(Me.CmdEdit, "Edit")
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(504, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        Me.ToolTipProduct.SetToolTip(Me.cmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(488, 20)
        Me.txtInformation.TabIndex = 24
        '
        'txtRetailConvFactor
        '
        Me.txtRetailConvFactor.Location = New System.Drawing.Point(360, 142)
        Me.txtRetailConvFactor.MaxLength = 10
        Me.txtRetailConvFactor.Name = "txtRetailConvFactor"
        Me.txtRetailConvFactor.Size = New System.Drawing.Size(122, 20)
        Me.txtRetailConvFactor.TabIndex = 42
        Me.txtRetailConvFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipProduct.SetToolTip(Me.txtRetailConvFactor, "Cartons Per Shipper")
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(252, 146)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(107, 16)
        Me.Label22.TabIndex = 41
        Me.Label22.Text = "Retail Conv. Factor :"
        '
        'FrmProductMaster
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(728, 621)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabProduct)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProductMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Product"
        Me.tabProduct.ResumeLayout(False)
        Me.TabDetail.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.flxProductAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.FlxProductDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabList.ResumeLayout(False)
        Me.TabList.PerformLayout()
        CType(Me.flxProductList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabHidden.ResumeLayout(False)
        Me.TabHidden.PerformLayout()
        CType(Me.fgrComposite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
