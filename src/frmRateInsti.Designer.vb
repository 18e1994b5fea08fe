Partial Class frmRateInsti
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRateInsti))
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.FraProductAnal = New System.Windows.Forms.GroupBox
		Me.dtRefDate = New System.Windows.Forms.DateTimePicker
		Me.Label6 = New System.Windows.Forms.Label
		Me.TxtRefNo = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmbDoctorName = New IBISComboBox.IBISComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmbDivision = New IBISComboBox.IBISComboBox
		Me.lblDivision = New System.Windows.Forms.Label
		Me.cmbProd_name = New IBISComboBox.IBISComboBox
		Me.mskUpTo = New System.Windows.Forms.DateTimePicker
		Me.mskFrom = New System.Windows.Forms.DateTimePicker
		Me.txtInstPrice = New System.Windows.Forms.TextBox
		Me.cmdView = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.cmbInstName = New IBISComboBox.IBISComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmbPlantName = New IBISComboBox.IBISComboBox
		Me.lblCustCode = New System.Windows.Forms.Label
		Me.flxInstPrice = New AxMSFlexGridLib.AxMSFlexGrid
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.FlxList = New AxMSFlexGridLib.AxMSFlexGrid
		Me.ToolTipRateInsti = New System.Windows.Forms.ToolTip(Me.components)
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdSave = New System.Windows.Forms.Button
		Me.CmdEdit = New System.Windows.Forms.Button
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.CmdFind = New System.Windows.Forms.Button
		Me.txtInformation = New System.Windows.Forms.TextBox
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.FraProductAnal.SuspendLayout()
		CType(Me.flxInstPrice, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage2.SuspendLayout()
		CType(Me.FlxList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.ItemSize = New System.Drawing.Size(0, 18)
		Me.TabControl1.Location = New System.Drawing.Point(8, 8)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(699, 560)
		Me.TabControl1.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.FraProductAnal)
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(691, 534)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Details"
		'
		'FraProductAnal
		'
		Me.FraProductAnal.Controls.Add(Me.dtRefDate)
		Me.FraProductAnal.Controls.Add(Me.Label6)
		Me.FraProductAnal.Controls.Add(Me.TxtRefNo)
		Me.FraProductAnal.Controls.Add(Me.Label4)
		Me.FraProductAnal.Controls.Add(Me.cmbDoctorName)
		Me.FraProductAnal.Controls.Add(Me.Label3)
		Me.FraProductAnal.Controls.Add(Me.cmbDivision)
		Me.FraProductAnal.Controls.Add(Me.lblDivision)
		Me.FraProductAnal.Controls.Add(Me.cmbProd_name)
		Me.FraProductAnal.Controls.Add(Me.mskUpTo)
		Me.FraProductAnal.Controls.Add(Me.mskFrom)
		Me.FraProductAnal.Controls.Add(Me.txtInstPrice)
		Me.FraProductAnal.Controls.Add(Me.cmdView)
		Me.FraProductAnal.Controls.Add(Me.Label2)
		Me.FraProductAnal.Controls.Add(Me.Label5)
		Me.FraProductAnal.Controls.Add(Me.cmbInstName)
		Me.FraProductAnal.Controls.Add(Me.Label1)
		Me.FraProductAnal.Controls.Add(Me.cmbPlantName)
		Me.FraProductAnal.Controls.Add(Me.lblCustCode)
		Me.FraProductAnal.Controls.Add(Me.flxInstPrice)
		Me.FraProductAnal.Location = New System.Drawing.Point(4, 0)
		Me.FraProductAnal.Name = "FraProductAnal"
		Me.FraProductAnal.Size = New System.Drawing.Size(684, 528)
		Me.FraProductAnal.TabIndex = 51
		Me.FraProductAnal.TabStop = False
		'
		'dtRefDate
		'
		Me.dtRefDate.Checked = False
		Me.dtRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dtRefDate.Location = New System.Drawing.Point(255, 98)
		Me.dtRefDate.Name = "dtRefDate"
		Me.dtRefDate.Size = New System.Drawing.Size(99, 20)
		Me.dtRefDate.TabIndex = 39
		Me.ToolTipRateInsti.SetToolTip(Me.dtRefDate, "Ref Date")
		Me.dtRefDate.Value = New Date(2007, 3, 8, 0, 0, 0, 0)
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(200, 101)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(50, 13)
		Me.Label6.TabIndex = 38
		Me.Label6.Text = "Ref Date"
		'
		'TxtRefNo
		'
		Me.TxtRefNo.Location = New System.Drawing.Point(98, 98)
		Me.TxtRefNo.MaxLength = 100
		Me.TxtRefNo.Name = "TxtRefNo"
		Me.TxtRefNo.Size = New System.Drawing.Size(101, 20)
		Me.TxtRefNo.TabIndex = 37
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(14, 102)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(44, 13)
		Me.Label4.TabIndex = 36
		Me.Label4.Text = "Ref No "
		'
		'cmbDoctorName
		'
		Me.cmbDoctorName.BackColor = System.Drawing.Color.White
		Me.cmbDoctorName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.CNETCB_E
		Me.cmbDoctorName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbDoctorName.ColumnNum = 2
		Me.cmbDoctorName.ColumnWidth = "400;0"
		Me.cmbDoctorName.DisplayMember = "Text"
		Me.cmbDoctorName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbDoctorName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbDoctorName.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbDoctorName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbDoctorName.DropDownWidth = 421
		Me.cmbDoctorName.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbDoctorName.GridLineHorizontal = True
		Me.cmbDoctorName.GridLineVertical = True
		Me.cmbDoctorName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
		Me.cmbDoctorName.Location = New System.Drawing.Point(507, 43)
		Me.cmbDoctorName.ManagingFastMouseMoving = True
		Me.cmbDoctorName.ManagingFastMouseMovingInterval = 30
		Me.cmbDoctorName.Name = "cmbDoctorName"
		Me.cmbDoctorName.Size = New System.Drawing.Size(160, 21)
		Me.cmbDoctorName.TabIndex = 4
		Me.ToolTipRateInsti.SetToolTip(Me.cmbDoctorName, "Doctor Name")
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(460, 47)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(42, 13)
		Me.Label3.TabIndex = 35
		Me.Label3.Text = "Doctor "
		'
		'cmbDivision
		'
		Me.cmbDivision.BackColor = System.Drawing.Color.Bisque
		Me.cmbDivision.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.CNETCB_E
		Me.cmbDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbDivision.ColumnNum = 4
		Me.cmbDivision.ColumnWidth = "400;1;0;0"
		Me.cmbDivision.DisplayMember = "Text"
		Me.cmbDivision.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbDivision.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbDivision.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbDivision.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbDivision.DropDownWidth = 350
		Me.cmbDivision.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbDivision.GridLineHorizontal = True
		Me.cmbDivision.GridLineVertical = True
		Me.cmbDivision.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
		Me.cmbDivision.Location = New System.Drawing.Point(507, 16)
		Me.cmbDivision.ManagingFastMouseMoving = True
		Me.cmbDivision.ManagingFastMouseMovingInterval = 30
		Me.cmbDivision.Name = "cmbDivision"
		Me.cmbDivision.Size = New System.Drawing.Size(160, 21)
		Me.cmbDivision.TabIndex = 2
		Me.ToolTipRateInsti.SetToolTip(Me.cmbDivision, "Location Code/Name")
		Me.cmbDivision.Visible = False
		'
		'lblDivision
		'
		Me.lblDivision.AutoSize = True
		Me.lblDivision.Location = New System.Drawing.Point(460, 20)
		Me.lblDivision.Name = "lblDivision"
		Me.lblDivision.Size = New System.Drawing.Size(44, 13)
		Me.lblDivision.TabIndex = 33
		Me.lblDivision.Text = "Division"
		Me.lblDivision.Visible = False
		'
		'cmbProd_name
		'
		Me.cmbProd_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.CNETCB_E
		Me.cmbProd_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbProd_name.ColumnNum = 4
		Me.cmbProd_name.ColumnWidth = "300;100;0;0"
		Me.cmbProd_name.DisplayMember = "Text"
		Me.cmbProd_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbProd_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbProd_name.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbProd_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbProd_name.DropDownWidth = 400
		Me.cmbProd_name.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbProd_name.GridLineHorizontal = True
		Me.cmbProd_name.GridLineVertical = True
		Me.cmbProd_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
		Me.cmbProd_name.Location = New System.Drawing.Point(176, 273)
		Me.cmbProd_name.ManagingFastMouseMoving = True
		Me.cmbProd_name.ManagingFastMouseMovingInterval = 30
		Me.cmbProd_name.Name = "cmbProd_name"
		Me.cmbProd_name.Size = New System.Drawing.Size(164, 21)
		Me.cmbProd_name.TabIndex = 6
		'
		'mskUpTo
		'
		Me.mskUpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.mskUpTo.Location = New System.Drawing.Point(255, 72)
		Me.mskUpTo.Name = "mskUpTo"
		Me.mskUpTo.ShowCheckBox = True
		Me.mskUpTo.Size = New System.Drawing.Size(99, 20)
		Me.mskUpTo.TabIndex = 5
		Me.ToolTipRateInsti.SetToolTip(Me.mskUpTo, "Valid Up to (Date)")
		Me.mskUpTo.Value = New Date(2007, 3, 8, 0, 0, 0, 0)
		'
		'mskFrom
		'
		Me.mskFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.mskFrom.Location = New System.Drawing.Point(98, 72)
		Me.mskFrom.Name = "mskFrom"
		Me.mskFrom.ShowCheckBox = True
		Me.mskFrom.Size = New System.Drawing.Size(101, 20)
		Me.mskFrom.TabIndex = 4
		Me.ToolTipRateInsti.SetToolTip(Me.mskFrom, "Valid From (Date)")
		Me.mskFrom.Value = New Date(2007, 3, 8, 0, 0, 0, 0)
		'
		'txtInstPrice
		'
		Me.txtInstPrice.Location = New System.Drawing.Point(160, 240)
		Me.txtInstPrice.Name = "txtInstPrice"
		Me.txtInstPrice.Size = New System.Drawing.Size(64, 20)
		Me.txtInstPrice.TabIndex = 7
		Me.txtInstPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTipRateInsti.SetToolTip(Me.txtInstPrice, "Price applicable to Institution")
		'
		'cmdView
		'
		Me.cmdView.Location = New System.Drawing.Point(375, 71)
		Me.cmdView.Name = "cmdView"
		Me.cmdView.Size = New System.Drawing.Size(75, 23)
		Me.cmdView.TabIndex = 6
		Me.cmdView.Text = "View"
		Me.ToolTipRateInsti.SetToolTip(Me.cmdView, "View Details")
		Me.cmdView.Visible = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(200, 76)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(46, 13)
		Me.Label2.TabIndex = 32
		Me.Label2.Text = "To Date"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(14, 76)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(56, 13)
		Me.Label5.TabIndex = 30
		Me.Label5.Text = "From Date"
		'
		'cmbInstName
		'
		Me.cmbInstName.BackColor = System.Drawing.Color.White
		Me.cmbInstName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.CNETCB_E
		Me.cmbInstName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbInstName.ColumnNum = 4
		Me.cmbInstName.ColumnWidth = "300;100;0;0"
		Me.cmbInstName.DisplayMember = "Text"
		Me.cmbInstName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbInstName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbInstName.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbInstName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbInstName.DropDownWidth = 400
		Me.cmbInstName.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbInstName.GridLineHorizontal = True
		Me.cmbInstName.GridLineVertical = True
		Me.cmbInstName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
		Me.cmbInstName.Location = New System.Drawing.Point(98, 43)
		Me.cmbInstName.ManagingFastMouseMoving = True
		Me.cmbInstName.ManagingFastMouseMovingInterval = 30
		Me.cmbInstName.Name = "cmbInstName"
		Me.cmbInstName.Size = New System.Drawing.Size(352, 21)
		Me.cmbInstName.TabIndex = 3
		Me.ToolTipRateInsti.SetToolTip(Me.cmbInstName, "Customer Name")
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(14, 47)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(82, 13)
		Me.Label1.TabIndex = 23
		Me.Label1.Text = "Customer Name"
		'
		'cmbPlantName
		'
		Me.cmbPlantName.BackColor = System.Drawing.Color.Bisque
		Me.cmbPlantName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.CNETCB_E
		Me.cmbPlantName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbPlantName.ColumnNum = 4
		Me.cmbPlantName.ColumnWidth = "400;1;0;0"
		Me.cmbPlantName.DisplayMember = "Text"
		Me.cmbPlantName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbPlantName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbPlantName.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbPlantName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbPlantName.DropDownWidth = 350
		Me.cmbPlantName.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbPlantName.GridLineHorizontal = True
		Me.cmbPlantName.GridLineVertical = True
		Me.cmbPlantName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
		Me.cmbPlantName.Location = New System.Drawing.Point(98, 16)
		Me.cmbPlantName.ManagingFastMouseMoving = True
		Me.cmbPlantName.ManagingFastMouseMovingInterval = 30
		Me.cmbPlantName.Name = "cmbPlantName"
		Me.cmbPlantName.Size = New System.Drawing.Size(352, 21)
		Me.cmbPlantName.TabIndex = 1
		Me.ToolTipRateInsti.SetToolTip(Me.cmbPlantName, "Location Code/Name")
		'
		'lblCustCode
		'
		Me.lblCustCode.AutoSize = True
		Me.lblCustCode.Location = New System.Drawing.Point(14, 20)
		Me.lblCustCode.Name = "lblCustCode"
		Me.lblCustCode.Size = New System.Drawing.Size(48, 13)
		Me.lblCustCode.TabIndex = 16
		Me.lblCustCode.Text = "Location"
		'
		'flxInstPrice
		'
		Me.flxInstPrice.Location = New System.Drawing.Point(8, 131)
		Me.flxInstPrice.Name = "flxInstPrice"
		Me.flxInstPrice.OcxState = CType(resources.GetObject("flxInstPrice.OcxState"), System.Windows.Forms.AxHost.State)
		Me.flxInstPrice.Size = New System.Drawing.Size(670, 394)
		Me.flxInstPrice.TabIndex = 9
		Me.ToolTipRateInsti.SetToolTip(Me.flxInstPrice, "Material Price applicable to a Institution")
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.FlxList)
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(691, 534)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "List"
		'
		'FlxList
		'
		Me.FlxList.Location = New System.Drawing.Point(0, 0)
		Me.FlxList.Name = "FlxList"
		Me.FlxList.OcxState = CType(resources.GetObject("FlxList.OcxState"), System.Windows.Forms.AxHost.State)
		Me.FlxList.Size = New System.Drawing.Size(672, 536)
		Me.FlxList.TabIndex = 10
		Me.ToolTipRateInsti.SetToolTip(Me.FlxList, "Material Price applicable to a Institution")
		'
		'CmdCancel
		'
		Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
		Me.CmdCancel.Location = New System.Drawing.Point(640, 16)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
		Me.CmdCancel.TabIndex = 11
		Me.ToolTipRateInsti.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
		'
		'CmdSave
		'
		Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
		Me.CmdSave.Location = New System.Drawing.Point(616, 16)
		Me.CmdSave.Name = "CmdSave"
		Me.CmdSave.Size = New System.Drawing.Size(24, 24)
		Me.CmdSave.TabIndex = 10
		Me.ToolTipRateInsti.SetToolTip(Me.CmdSave, "Save")
		'
		'CmdEdit
		'
		Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
		Me.CmdEdit.Location = New System.Drawing.Point(565, 16)
		Me.CmdEdit.Name = "CmdEdit"
		Me.CmdEdit.Size = New System.Drawing.Size(27, 24)
		Me.CmdEdit.TabIndex = 1
		Me.ToolTipRateInsti.SetToolTip(Me.CmdEdit, "Edit")
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.CmdFind)
		Me.GroupBox2.Controls.Add(Me.CmdCancel)
		Me.GroupBox2.Controls.Add(Me.CmdSave)
		Me.GroupBox2.Controls.Add(Me.CmdEdit)
		Me.GroupBox2.Controls.Add(Me.txtInformation)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(680, 48)
		Me.GroupBox2.TabIndex = 53
		Me.GroupBox2.TabStop = False
		'
		'CmdFind
		'
		Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
		Me.CmdFind.Location = New System.Drawing.Point(592, 16)
		Me.CmdFind.Name = "CmdFind"
		Me.CmdFind.Size = New System.Drawing.Size(24, 24)
		Me.CmdFind.TabIndex = 28
		'
		'txtInformation
		'
		Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
		Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtInformation.Location = New System.Drawing.Point(8, 16)
		Me.txtInformation.Name = "txtInformation"
		Me.txtInformation.ReadOnly = True
		Me.txtInformation.Size = New System.Drawing.Size(552, 20)
		Me.txtInformation.TabIndex = 24
		Me.txtInformation.Text = "Product Special Price"
		'
		'frmRateInsti
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(719, 621)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.TabControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmRateInsti"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Special Price"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.FraProductAnal.ResumeLayout(False)
		Me.FraProductAnal.PerformLayout()
		CType(Me.flxInstPrice, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPage2.ResumeLayout(False)
		CType(Me.FlxList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents FraProductAnal As System.Windows.Forms.GroupBox
	Friend WithEvents cmbProd_name As IBISComboBox.IBISComboBox
	Friend WithEvents mskUpTo As System.Windows.Forms.DateTimePicker
	Friend WithEvents mskFrom As System.Windows.Forms.DateTimePicker
	Friend WithEvents txtInstPrice As System.Windows.Forms.TextBox
	Friend WithEvents cmdView As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents cmbInstName As IBISComboBox.IBISComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cmbPlantName As IBISComboBox.IBISComboBox
	Friend WithEvents lblCustCode As System.Windows.Forms.Label
	Friend WithEvents flxInstPrice As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents ToolTipRateInsti As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents CmdCancel As System.Windows.Forms.Button
	Friend WithEvents CmdSave As System.Windows.Forms.Button
	Friend WithEvents CmdEdit As System.Windows.Forms.Button
	Friend WithEvents txtInformation As System.Windows.Forms.TextBox
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents FlxList As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents lblDivision As System.Windows.Forms.Label
	Friend WithEvents cmbDivision As IBISComboBox.IBISComboBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cmbDoctorName As IBISComboBox.IBISComboBox
	Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents dtRefDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents CmdFind As System.Windows.Forms.Button
#End Region 
End Class
