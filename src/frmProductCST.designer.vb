<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductCST
#Region "Windows Form Designer generated code "
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductCST))
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.lblSearch = New System.Windows.Forms.Label
		Me.lblSearchCriteria = New System.Windows.Forms.Label
		Me.cmdApply = New System.Windows.Forms.Button
		Me.CmbProdName = New IBISComboBox.IBISComboBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdGetProducts = New System.Windows.Forms.Button
		Me.cmbDivision = New IBISComboBox.IBISComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtstate = New System.Windows.Forms.TextBox
		Me.txtflxOldCST = New System.Windows.Forms.TextBox
		Me.txtflxCST = New System.Windows.Forms.TextBox
		Me.CmdApplyToAll = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtOldCST = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.txtCST = New System.Windows.Forms.TextBox
		Me.cmbState = New IBISComboBox.IBISComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmbLocation = New IBISComboBox.IBISComboBox
		Me.lblCustomer = New System.Windows.Forms.Label
		Me.lblCustCode = New System.Windows.Forms.Label
		Me.flxTax = New AxMSFlexGridLib.AxMSFlexGrid
		Me.FraProductAnal = New System.Windows.Forms.GroupBox
		Me.ToolTipProdCST = New System.Windows.Forms.ToolTip(Me.components)
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdSave = New System.Windows.Forms.Button
		Me.CmdEdit = New System.Windows.Forms.Button
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.txtInformation = New System.Windows.Forms.TextBox
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		CType(Me.flxTax, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Location = New System.Drawing.Point(8, 8)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(830, 560)
		Me.TabControl1.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.GroupBox1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(822, 534)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Details"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.lblSearch)
		Me.GroupBox1.Controls.Add(Me.lblSearchCriteria)
		Me.GroupBox1.Controls.Add(Me.cmdApply)
		Me.GroupBox1.Controls.Add(Me.CmbProdName)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.cmdGetProducts)
		Me.GroupBox1.Controls.Add(Me.cmbDivision)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.txtstate)
		Me.GroupBox1.Controls.Add(Me.txtflxOldCST)
		Me.GroupBox1.Controls.Add(Me.txtflxCST)
		Me.GroupBox1.Controls.Add(Me.CmdApplyToAll)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.txtOldCST)
		Me.GroupBox1.Controls.Add(Me.Label5)
		Me.GroupBox1.Controls.Add(Me.txtCST)
		Me.GroupBox1.Controls.Add(Me.cmbState)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.cmbLocation)
		Me.GroupBox1.Controls.Add(Me.lblCustomer)
		Me.GroupBox1.Controls.Add(Me.lblCustCode)
		Me.GroupBox1.Controls.Add(Me.flxTax)
		Me.GroupBox1.Location = New System.Drawing.Point(2, 0)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(811, 528)
		Me.GroupBox1.TabIndex = 49
		Me.GroupBox1.TabStop = False
		'
		'lblSearch
		'
		Me.lblSearch.Location = New System.Drawing.Point(10, 97)
		Me.lblSearch.Name = "lblSearch"
		Me.lblSearch.Size = New System.Drawing.Size(80, 15)
		Me.lblSearch.TabIndex = 58
		Me.lblSearch.Text = "Searching For:"
		Me.lblSearch.Visible = False
		'
		'lblSearchCriteria
		'
		Me.lblSearchCriteria.Location = New System.Drawing.Point(94, 97)
		Me.lblSearchCriteria.Name = "lblSearchCriteria"
		Me.lblSearchCriteria.Size = New System.Drawing.Size(70, 16)
		Me.lblSearchCriteria.TabIndex = 59
		Me.lblSearchCriteria.Visible = False
		'
		'cmdApply
		'
		Me.cmdApply.Location = New System.Drawing.Point(341, 69)
		Me.cmdApply.Name = "cmdApply"
		Me.cmdApply.Size = New System.Drawing.Size(76, 23)
		Me.cmdApply.TabIndex = 8
		Me.cmdApply.Text = "Apply"
		'
		'CmbProdName
		'
		Me.CmbProdName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
		Me.CmbProdName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.CmbProdName.ColumnNum = 4
		Me.CmbProdName.ColumnWidth = "300;100;0;0"
		Me.CmbProdName.DisplayMember = "Text"
		Me.CmbProdName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.CmbProdName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.CmbProdName.DropDownForeColor = System.Drawing.Color.Black
		Me.CmbProdName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.CmbProdName.DropDownWidth = 400
		Me.CmbProdName.GridLineColor = System.Drawing.Color.LightGray
		Me.CmbProdName.GridLineHorizontal = True
		Me.CmbProdName.GridLineVertical = True
		Me.CmbProdName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboSVuoto
		Me.CmbProdName.Location = New System.Drawing.Point(95, 42)
		Me.CmbProdName.ManagingFastMouseMoving = True
		Me.CmbProdName.ManagingFastMouseMovingInterval = 30
		Me.CmbProdName.Name = "CmbProdName"
		Me.CmbProdName.Size = New System.Drawing.Size(322, 21)
		Me.CmbProdName.TabIndex = 3
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(10, 45)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(81, 13)
		Me.Label4.TabIndex = 57
		Me.Label4.Text = "Product Name :"
		'
		'cmdGetProducts
		'
		Me.cmdGetProducts.Location = New System.Drawing.Point(718, 14)
		Me.cmdGetProducts.Name = "cmdGetProducts"
		Me.cmdGetProducts.Size = New System.Drawing.Size(78, 23)
		Me.cmdGetProducts.TabIndex = 2
		Me.cmdGetProducts.Text = "Get Products"
		'
		'cmbDivision
		'
		Me.cmbDivision.BackColor = System.Drawing.Color.Bisque
		Me.cmbDivision.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
		Me.cmbDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbDivision.ColumnNum = 4
		Me.cmbDivision.ColumnWidth = "300;0;0;0"
		Me.cmbDivision.DisplayMember = "Text"
		Me.cmbDivision.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbDivision.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbDivision.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbDivision.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbDivision.DropDownWidth = 300
		Me.cmbDivision.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbDivision.GridLineHorizontal = True
		Me.cmbDivision.GridLineVertical = True
		Me.cmbDivision.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboSVuoto
		Me.cmbDivision.Location = New System.Drawing.Point(475, 14)
		Me.cmbDivision.ManagingFastMouseMoving = True
		Me.cmbDivision.ManagingFastMouseMovingInterval = 30
		Me.cmbDivision.Name = "cmbDivision"
		Me.cmbDivision.Size = New System.Drawing.Size(229, 21)
		Me.cmbDivision.TabIndex = 1
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(423, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(50, 13)
		Me.Label3.TabIndex = 54
		Me.Label3.Text = "Division :"
		'
		'txtstate
		'
		Me.txtstate.Location = New System.Drawing.Point(475, 70)
		Me.txtstate.Name = "txtstate"
		Me.txtstate.Size = New System.Drawing.Size(192, 20)
		Me.txtstate.TabIndex = 42
		Me.txtstate.Visible = False
		'
		'txtflxOldCST
		'
		Me.txtflxOldCST.Location = New System.Drawing.Point(380, 201)
		Me.txtflxOldCST.Name = "txtflxOldCST"
		Me.txtflxOldCST.Size = New System.Drawing.Size(64, 20)
		Me.txtflxOldCST.TabIndex = 41
		Me.txtflxOldCST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtflxOldCST.Visible = False
		'
		'txtflxCST
		'
		Me.txtflxCST.Location = New System.Drawing.Point(258, 201)
		Me.txtflxCST.Name = "txtflxCST"
		Me.txtflxCST.Size = New System.Drawing.Size(64, 20)
		Me.txtflxCST.TabIndex = 40
		Me.txtflxCST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtflxCST.Visible = False
		'
		'CmdApplyToAll
		'
		Me.CmdApplyToAll.Location = New System.Drawing.Point(718, 41)
		Me.CmdApplyToAll.Name = "CmdApplyToAll"
		Me.CmdApplyToAll.Size = New System.Drawing.Size(78, 23)
		Me.CmdApplyToAll.TabIndex = 5
		Me.CmdApplyToAll.Text = "Apply"
		Me.ToolTipProdCST.SetToolTip(Me.CmdApplyToAll, "View / Apply to all products")
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(179, 73)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(70, 13)
		Me.Label2.TabIndex = 32
		Me.Label2.Text = "Old CST (%) :"
		'
		'txtOldCST
		'
		Me.txtOldCST.BackColor = System.Drawing.SystemColors.Window
		Me.txtOldCST.Location = New System.Drawing.Point(253, 70)
		Me.txtOldCST.Name = "txtOldCST"
		Me.txtOldCST.Size = New System.Drawing.Size(82, 20)
		Me.txtOldCST.TabIndex = 7
		Me.txtOldCST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTipProdCST.SetToolTip(Me.txtOldCST, "Old CST Rate for Returns")
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(10, 73)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(51, 13)
		Me.Label5.TabIndex = 30
		Me.Label5.Text = "CST (%) :"
		'
		'txtCST
		'
		Me.txtCST.BackColor = System.Drawing.SystemColors.Window
		Me.txtCST.Location = New System.Drawing.Point(95, 70)
		Me.txtCST.Name = "txtCST"
		Me.txtCST.Size = New System.Drawing.Size(82, 20)
		Me.txtCST.TabIndex = 6
		Me.txtCST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTipProdCST.SetToolTip(Me.txtCST, "Central Sales Tax (%)")
		'
		'cmbState
		'
		Me.cmbState.BackColor = System.Drawing.Color.Bisque
		Me.cmbState.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
		Me.cmbState.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbState.ColumnNum = 4
		Me.cmbState.ColumnWidth = "259;0;0;0"
		Me.cmbState.DisplayMember = "Text"
		Me.cmbState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbState.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbState.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbState.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbState.DropDownWidth = 190
		Me.cmbState.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbState.GridLineHorizontal = True
		Me.cmbState.GridLineVertical = True
		Me.cmbState.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboSVuoto
		Me.cmbState.Location = New System.Drawing.Point(475, 41)
		Me.cmbState.ManagingFastMouseMoving = True
		Me.cmbState.ManagingFastMouseMovingInterval = 30
		Me.cmbState.Name = "cmbState"
		Me.cmbState.Size = New System.Drawing.Size(229, 21)
		Me.cmbState.TabIndex = 4
		Me.ToolTipProdCST.SetToolTip(Me.cmbState, "Location State")
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(420, 45)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(54, 13)
		Me.Label1.TabIndex = 23
		Me.Label1.Text = "To State :"
		'
		'cmbLocation
		'
		Me.cmbLocation.BackColor = System.Drawing.Color.Bisque
		Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso
		Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cmbLocation.ColumnNum = 4
		Me.cmbLocation.ColumnWidth = "300;0;0;50"
		Me.cmbLocation.DisplayMember = "Text"
		Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
		Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.cmbLocation.DropDownWidth = 450
		Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
		Me.cmbLocation.GridLineHorizontal = True
		Me.cmbLocation.GridLineVertical = True
		Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboSVuoto
		Me.cmbLocation.Location = New System.Drawing.Point(95, 14)
		Me.cmbLocation.ManagingFastMouseMoving = True
		Me.cmbLocation.ManagingFastMouseMovingInterval = 30
		Me.cmbLocation.Name = "cmbLocation"
		Me.cmbLocation.Size = New System.Drawing.Size(322, 21)
		Me.cmbLocation.TabIndex = 0
		Me.ToolTipProdCST.SetToolTip(Me.cmbLocation, "Location ")
		'
		'lblCustomer
		'
		Me.lblCustomer.AutoSize = True
		Me.lblCustomer.Location = New System.Drawing.Point(425, 73)
		Me.lblCustomer.Name = "lblCustomer"
		Me.lblCustomer.Size = New System.Drawing.Size(32, 13)
		Me.lblCustomer.TabIndex = 19
		Me.lblCustomer.Text = "State"
		Me.lblCustomer.Visible = False
		'
		'lblCustCode
		'
		Me.lblCustCode.AutoSize = True
		Me.lblCustCode.Location = New System.Drawing.Point(10, 18)
		Me.lblCustCode.Name = "lblCustCode"
		Me.lblCustCode.Size = New System.Drawing.Size(54, 13)
		Me.lblCustCode.TabIndex = 16
		Me.lblCustCode.Text = "Location :"
		'
		'flxTax
		'
		Me.flxTax.Location = New System.Drawing.Point(8, 112)
		Me.flxTax.Name = "flxTax"
		Me.flxTax.OcxState = CType(resources.GetObject("flxTax.OcxState"), System.Windows.Forms.AxHost.State)
		Me.flxTax.Size = New System.Drawing.Size(797, 399)
		Me.flxTax.TabIndex = 9
		Me.ToolTipProdCST.SetToolTip(Me.flxTax, "Product wise CST (%) for selected ""To State""")
		'
		'FraProductAnal
		'
		Me.FraProductAnal.Location = New System.Drawing.Point(8, 8)
		Me.FraProductAnal.Name = "FraProductAnal"
		Me.FraProductAnal.Size = New System.Drawing.Size(712, 566)
		Me.FraProductAnal.TabIndex = 47
		Me.FraProductAnal.TabStop = False
		'
		'CmdCancel
		'
		Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
		Me.CmdCancel.Location = New System.Drawing.Point(688, 16)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
		Me.CmdCancel.TabIndex = 12
		Me.ToolTipProdCST.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
		'
		'CmdSave
		'
		Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
		Me.CmdSave.Location = New System.Drawing.Point(664, 16)
		Me.CmdSave.Name = "CmdSave"
		Me.CmdSave.Size = New System.Drawing.Size(24, 24)
		Me.CmdSave.TabIndex = 11
		Me.ToolTipProdCST.SetToolTip(Me.CmdSave, "Save")
		'
		'CmdEdit
		'
		Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
		Me.CmdEdit.Location = New System.Drawing.Point(640, 16)
		Me.CmdEdit.Name = "CmdEdit"
		Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
		Me.CmdEdit.TabIndex = 10
		Me.ToolTipProdCST.SetToolTip(Me.CmdEdit, "Edit")
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.CmdCancel)
		Me.GroupBox2.Controls.Add(Me.CmdSave)
		Me.GroupBox2.Controls.Add(Me.CmdEdit)
		Me.GroupBox2.Controls.Add(Me.txtInformation)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 568)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(728, 48)
		Me.GroupBox2.TabIndex = 51
		Me.GroupBox2.TabStop = False
		'
		'txtInformation
		'
		Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
		Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtInformation.Location = New System.Drawing.Point(8, 16)
		Me.txtInformation.Name = "txtInformation"
		Me.txtInformation.ReadOnly = True
		Me.txtInformation.Size = New System.Drawing.Size(624, 20)
		Me.txtInformation.TabIndex = 24
		Me.txtInformation.Text = "Product CST"
		'
		'frmProductCST
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(845, 621)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.TabControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmProductCST"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Product CST"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.flxTax, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents FraProductAnal As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtstate As System.Windows.Forms.TextBox
    Friend WithEvents txtflxOldCST As System.Windows.Forms.TextBox
    Friend WithEvents txtflxCST As System.Windows.Forms.TextBox
    Friend WithEvents CmdApplyToAll As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOldCST As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCST As System.Windows.Forms.TextBox
    Friend WithEvents cmbState As IBISComboBox.IBISComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblCustCode As System.Windows.Forms.Label
    Friend WithEvents flxTax As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents ToolTipProdCST As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmbDivision As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdGetProducts As System.Windows.Forms.Button
    Friend WithEvents CmbProdName As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
#End Region
End Class
