<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSalesTaxMaster
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ssTabDetails As System.Windows.Forms.TabPage
    Friend WithEvents ssTabList As System.Windows.Forms.TabPage
    Friend WithEvents flxSalesTax As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblSalesTax As System.Windows.Forms.Label
    Friend WithEvents lblFormName As System.Windows.Forms.Label
    Friend WithEvents lblTaxBase As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblTaxRate As System.Windows.Forms.Label
    Friend WithEvents txttax_form_id As System.Windows.Forms.TextBox
    Friend WithEvents txttax_form_name As System.Windows.Forms.TextBox
    Friend WithEvents cmbBillingBase As IBISComboBox.IBISComboBox
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents txttax_rate As System.Windows.Forms.TextBox
    Friend WithEvents chkFormReq As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents tabSalesTax As System.Windows.Forms.TabControl
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSalesTaxMaster))
        Me.tabSalesTax = New System.Windows.Forms.TabControl
        Me.ssTabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GrpTaxDetails = New System.Windows.Forms.GroupBox
        Me.chkTaxonFree = New System.Windows.Forms.CheckBox
        Me.ChkTaxOnMRP = New System.Windows.Forms.CheckBox
        Me.RdbOther = New System.Windows.Forms.RadioButton
        Me.RdbTaxOnMaster = New System.Windows.Forms.RadioButton
        Me.chkFormReq = New System.Windows.Forms.CheckBox
        Me.txttax_rate = New System.Windows.Forms.TextBox
        Me.cmbLocation = New IBISComboBox.IBISComboBox
        Me.cmbBillingBase = New IBISComboBox.IBISComboBox
        Me.txttax_form_name = New System.Windows.Forms.TextBox
        Me.txttax_form_id = New System.Windows.Forms.TextBox
        Me.lblTaxRate = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblTaxBase = New System.Windows.Forms.Label
        Me.lblFormName = New System.Windows.Forms.Label
        Me.lblSalesTax = New System.Windows.Forms.Label
        Me.ssTabList = New System.Windows.Forms.TabPage
        Me.flxSalesTax = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipSalesTax = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabSalesTax.SuspendLayout()
        Me.ssTabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.GrpTaxDetails.SuspendLayout()
        Me.ssTabList.SuspendLayout()
        CType(Me.flxSalesTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabSalesTax
        '
        Me.tabSalesTax.Controls.Add(Me.ssTabDetails)
        Me.tabSalesTax.Controls.Add(Me.ssTabList)
        Me.tabSalesTax.Location = New System.Drawing.Point(8, 8)
        Me.tabSalesTax.Name = "tabSalesTax"
        Me.tabSalesTax.SelectedIndex = 0
        Me.tabSalesTax.Size = New System.Drawing.Size(680, 560)
        Me.tabSalesTax.TabIndex = 0
        '
        'ssTabDetails
        '
        Me.ssTabDetails.Controls.Add(Me.GrpMain)
        Me.ssTabDetails.Location = New System.Drawing.Point(4, 22)
        Me.ssTabDetails.Name = "ssTabDetails"
        Me.ssTabDetails.Size = New System.Drawing.Size(672, 534)
        Me.ssTabDetails.TabIndex = 0
        Me.ssTabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.GrpTaxDetails)
        Me.GrpMain.Controls.Add(Me.chkFormReq)
        Me.GrpMain.Controls.Add(Me.txttax_rate)
        Me.GrpMain.Controls.Add(Me.cmbLocation)
        Me.GrpMain.Controls.Add(Me.cmbBillingBase)
        Me.GrpMain.Controls.Add(Me.txttax_form_name)
        Me.GrpMain.Controls.Add(Me.txttax_form_id)
        Me.GrpMain.Controls.Add(Me.lblTaxRate)
        Me.GrpMain.Controls.Add(Me.lblLocation)
        Me.GrpMain.Controls.Add(Me.lblTaxBase)
        Me.GrpMain.Controls.Add(Me.lblFormName)
        Me.GrpMain.Controls.Add(Me.lblSalesTax)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(669, 528)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(64, 259)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Tax Details :"
        '
        'GrpTaxDetails
        '
        Me.GrpTaxDetails.Controls.Add(Me.chkTaxonFree)
        Me.GrpTaxDetails.Controls.Add(Me.ChkTaxOnMRP)
        Me.GrpTaxDetails.Controls.Add(Me.RdbOther)
        Me.GrpTaxDetails.Controls.Add(Me.RdbTaxOnMaster)
        Me.GrpTaxDetails.Location = New System.Drawing.Point(160, 250)
        Me.GrpTaxDetails.Name = "GrpTaxDetails"
        Me.GrpTaxDetails.Size = New System.Drawing.Size(199, 96)
        Me.GrpTaxDetails.TabIndex = 14
        Me.GrpTaxDetails.TabStop = False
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
        Me.RdbTaxOnMaster.Size = New System.Drawing.Size(151, 17)
        Me.RdbTaxOnMaster.TabIndex = 0
        Me.RdbTaxOnMaster.TabStop = True
        Me.RdbTaxOnMaster.Text = "Tax From Customer Master"
        Me.RdbTaxOnMaster.UseVisualStyleBackColor = True
        '
        'chkFormReq
        '
        Me.chkFormReq.Location = New System.Drawing.Point(65, 349)
        Me.chkFormReq.Name = "chkFormReq"
        Me.chkFormReq.Size = New System.Drawing.Size(136, 24)
        Me.chkFormReq.TabIndex = 11
        Me.chkFormReq.Text = "Form Required"
        Me.ToolTipSalesTax.SetToolTip(Me.chkFormReq, "Form Required")
        '
        'txttax_rate
        '
        Me.txttax_rate.Location = New System.Drawing.Point(160, 229)
        Me.txttax_rate.MaxLength = 5
        Me.txttax_rate.Name = "txttax_rate"
        Me.txttax_rate.Size = New System.Drawing.Size(56, 20)
        Me.txttax_rate.TabIndex = 10
        Me.ToolTipSalesTax.SetToolTip(Me.txttax_rate, "Tax Rate Percentage")
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.None
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 4
        Me.cmbLocation.ColumnWidth = "220;100;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLocation.DropDownWidth = 340
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = True
        Me.cmbLocation.GridLineVertical = True
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLocation.Location = New System.Drawing.Point(160, 203)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(256, 21)
        Me.cmbLocation.TabIndex = 9
        Me.cmbLocation.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipSalesTax.SetToolTip(Me.cmbLocation, "Location")
        '
        'cmbBillingBase
        '
        Me.cmbBillingBase.BackColor = System.Drawing.SystemColors.Window
        Me.cmbBillingBase.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.None
        Me.cmbBillingBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBillingBase.ColumnNum = 4
        Me.cmbBillingBase.ColumnWidth = "220;100;0;0"
        Me.cmbBillingBase.DisplayMember = "Text"
        Me.cmbBillingBase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBillingBase.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBillingBase.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBillingBase.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbBillingBase.DropDownWidth = 340
        Me.cmbBillingBase.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBillingBase.GridLineHorizontal = True
        Me.cmbBillingBase.GridLineVertical = True
        Me.cmbBillingBase.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBillingBase.Location = New System.Drawing.Point(160, 176)
        Me.cmbBillingBase.ManagingFastMouseMoving = True
        Me.cmbBillingBase.ManagingFastMouseMovingInterval = 30
        Me.cmbBillingBase.Name = "cmbBillingBase"
        Me.cmbBillingBase.Size = New System.Drawing.Size(256, 21)
        Me.cmbBillingBase.TabIndex = 8
        Me.cmbBillingBase.Tag = "SndTransporter.LOC_ID"
        Me.ToolTipSalesTax.SetToolTip(Me.cmbBillingBase, "Tax Base")
        '
        'txttax_form_name
        '
        Me.txttax_form_name.Location = New System.Drawing.Point(160, 152)
        Me.txttax_form_name.MaxLength = 25
        Me.txttax_form_name.Name = "txttax_form_name"
        Me.txttax_form_name.Size = New System.Drawing.Size(256, 20)
        Me.txttax_form_name.TabIndex = 7
        Me.ToolTipSalesTax.SetToolTip(Me.txttax_form_name, "Tax Form Name")
        '
        'txttax_form_id
        '
        Me.txttax_form_id.Location = New System.Drawing.Point(160, 128)
        Me.txttax_form_id.Name = "txttax_form_id"
        Me.txttax_form_id.Size = New System.Drawing.Size(64, 20)
        Me.txttax_form_id.TabIndex = 6
        Me.ToolTipSalesTax.SetToolTip(Me.txttax_form_id, "Tax Form ID")
        '
        'lblTaxRate
        '
        Me.lblTaxRate.AutoSize = True
        Me.lblTaxRate.Location = New System.Drawing.Point(64, 233)
        Me.lblTaxRate.Name = "lblTaxRate"
        Me.lblTaxRate.Size = New System.Drawing.Size(74, 13)
        Me.lblTaxRate.TabIndex = 4
        Me.lblTaxRate.Text = "Tax Rate (%) :"
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(64, 207)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(48, 13)
        Me.lblLocation.TabIndex = 3
        Me.lblLocation.Text = "Location"
        '
        'lblTaxBase
        '
        Me.lblTaxBase.AutoSize = True
        Me.lblTaxBase.Location = New System.Drawing.Point(64, 180)
        Me.lblTaxBase.Name = "lblTaxBase"
        Me.lblTaxBase.Size = New System.Drawing.Size(58, 13)
        Me.lblTaxBase.TabIndex = 2
        Me.lblTaxBase.Text = "Tax Base :"
        '
        'lblFormName
        '
        Me.lblFormName.AutoSize = True
        Me.lblFormName.Location = New System.Drawing.Point(64, 156)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(67, 13)
        Me.lblFormName.TabIndex = 1
        Me.lblFormName.Text = "Form Name :"
        '
        'lblSalesTax
        '
        Me.lblSalesTax.AutoSize = True
        Me.lblSalesTax.Location = New System.Drawing.Point(64, 132)
        Me.lblSalesTax.Name = "lblSalesTax"
        Me.lblSalesTax.Size = New System.Drawing.Size(74, 13)
        Me.lblSalesTax.TabIndex = 0
        Me.lblSalesTax.Text = "Tax Form  ID :"
        '
        'ssTabList
        '
        Me.ssTabList.Controls.Add(Me.flxSalesTax)
        Me.ssTabList.Location = New System.Drawing.Point(4, 22)
        Me.ssTabList.Name = "ssTabList"
        Me.ssTabList.Size = New System.Drawing.Size(672, 534)
        Me.ssTabList.TabIndex = 1
        Me.ssTabList.Text = "List"
        '
        'flxSalesTax
        '
        Me.flxSalesTax.Location = New System.Drawing.Point(4, 0)
        Me.flxSalesTax.Name = "flxSalesTax"
        Me.flxSalesTax.OcxState = CType(resources.GetObject("flxSalesTax.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxSalesTax.Size = New System.Drawing.Size(960, 544)
        Me.flxSalesTax.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox1.Controls.Add(Me.CmdCancel)
        Me.GroupBox1.Controls.Add(Me.CmdPrint)
        Me.GroupBox1.Controls.Add(Me.CmdFind)
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.txtInformation)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 568)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(640, 12)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 34
        Me.ToolTipSalesTax.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(616, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 32
        Me.ToolTipSalesTax.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(592, 12)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 31
        Me.ToolTipSalesTax.SetToolTip(Me.CmdPrint, "Export to Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(568, 12)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 30
        Me.ToolTipSalesTax.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(544, 12)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 29
        Me.ToolTipSalesTax.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(520, 12)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 28
        Me.ToolTipSalesTax.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(496, 12)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 27
        Me.ToolTipSalesTax.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(472, 12)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 26
        Me.ToolTipSalesTax.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(5, 12)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(443, 20)
        Me.txtInformation.TabIndex = 33
        Me.txtInformation.Text = "Sales Tax Master"
        '
        'frmSalesTaxMaster
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 621)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tabSalesTax)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSalesTaxMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SalesTaxMaster"
        Me.tabSalesTax.ResumeLayout(False)
        Me.ssTabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.GrpTaxDetails.ResumeLayout(False)
        Me.GrpTaxDetails.PerformLayout()
        Me.ssTabList.ResumeLayout(False)
        CType(Me.flxSalesTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	#End Region 
    Friend WithEvents chkTaxonFree As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTaxOnMRP As System.Windows.Forms.CheckBox
    Friend WithEvents RdbOther As System.Windows.Forms.RadioButton
    Friend WithEvents RdbTaxOnMaster As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrpTaxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTipSalesTax As System.Windows.Forms.ToolTip
End Class
