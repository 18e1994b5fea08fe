<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMkthHierarchy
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMkthHierarchy))
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.CmdDOSPrint = New System.Windows.Forms.Button
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdPrint = New System.Windows.Forms.Button
		Me.CmdFind = New System.Windows.Forms.Button
		Me.CmdSave = New System.Windows.Forms.Button
		Me.CmdDelete = New System.Windows.Forms.Button
		Me.CmdEdit = New System.Windows.Forms.Button
		Me.CmdAdd = New System.Windows.Forms.Button
		Me.txtInformation = New System.Windows.Forms.TextBox
		Me.sstabMain = New System.Windows.Forms.TabControl
		Me.sstabDetails = New System.Windows.Forms.TabPage
		Me.lblSearchCriteria = New System.Windows.Forms.Label
		Me.lblSearch = New System.Windows.Forms.Label
		Me.fgrMktAnalysis = New AxMSFlexGridLib.AxMSFlexGrid
		Me.GrpMain = New System.Windows.Forms.GroupBox
		Me.icmbHeadQuarters = New IBISComboBox.IBISComboBox
		Me.txtFreeLimitPer = New System.Windows.Forms.TextBox
		Me.lblFreeLimitPer = New System.Windows.Forms.Label
		Me.lblFreeLimit = New System.Windows.Forms.Label
		Me.lblHQ = New System.Windows.Forms.Label
		Me.txtFreeValue = New System.Windows.Forms.TextBox
		Me.chkActive = New System.Windows.Forms.CheckBox
		Me.iCmbMKTH_ANAL_PARENT = New IBISComboBox.IBISComboBox
		Me.LblMKTH_ANAL_PARENT = New System.Windows.Forms.Label
		Me.txtMKTH_ANAL_ID = New System.Windows.Forms.TextBox
		Me.lblEmail = New System.Windows.Forms.Label
		Me.txtEmail = New System.Windows.Forms.TextBox
		Me.lblContactNo = New System.Windows.Forms.Label
		Me.txtContactno = New System.Windows.Forms.TextBox
		Me.iCmbMKTH_ATTB_ID = New IBISComboBox.IBISComboBox
		Me.CmdGetInfo = New System.Windows.Forms.Button
		Me.ibisProdCategory = New System.Windows.Forms.Label
		Me.lblDestination = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtMKTH_ANAL_CODE = New System.Windows.Forms.TextBox
		Me.txtMKTH_ANAL_NAME = New System.Windows.Forms.TextBox
		Me.ChkPool = New System.Windows.Forms.CheckBox
		Me.lblNoofFso = New System.Windows.Forms.Label
		Me.txtNoofFso = New System.Windows.Forms.TextBox
		Me.fraParent = New System.Windows.Forms.Panel
		Me.fraHq = New System.Windows.Forms.Panel
		Me.ToolTipHeirarchy = New System.Windows.Forms.ToolTip(Me.components)
		Me.GroupBox2.SuspendLayout()
		Me.sstabMain.SuspendLayout()
		Me.sstabDetails.SuspendLayout()
		CType(Me.fgrMktAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GrpMain.SuspendLayout()
		Me.fraParent.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.CmdDOSPrint)
		Me.GroupBox2.Controls.Add(Me.CmdCancel)
		Me.GroupBox2.Controls.Add(Me.CmdPrint)
		Me.GroupBox2.Controls.Add(Me.CmdFind)
		Me.GroupBox2.Controls.Add(Me.CmdSave)
		Me.GroupBox2.Controls.Add(Me.CmdDelete)
		Me.GroupBox2.Controls.Add(Me.CmdEdit)
		Me.GroupBox2.Controls.Add(Me.CmdAdd)
		Me.GroupBox2.Controls.Add(Me.txtInformation)
		Me.GroupBox2.Location = New System.Drawing.Point(5, 547)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(678, 48)
		Me.GroupBox2.TabIndex = 3
		Me.GroupBox2.TabStop = False
		'
		'CmdDOSPrint
		'
		Me.CmdDOSPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdDOSPrint.Image = CType(resources.GetObject("CmdDOSPrint.Image"), System.Drawing.Image)
		Me.CmdDOSPrint.Location = New System.Drawing.Point(645, 16)
		Me.CmdDOSPrint.Name = "CmdDOSPrint"
		Me.CmdDOSPrint.Size = New System.Drawing.Size(24, 24)
		Me.CmdDOSPrint.TabIndex = 18
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdDOSPrint, "Print")
		'
		'CmdCancel
		'
		Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
		Me.CmdCancel.Location = New System.Drawing.Point(621, 16)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
		Me.CmdCancel.TabIndex = 17
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
		'
		'CmdPrint
		'
		Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
		Me.CmdPrint.Location = New System.Drawing.Point(597, 16)
		Me.CmdPrint.Name = "CmdPrint"
		Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
		Me.CmdPrint.TabIndex = 16
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdPrint, "Export To Excel")
		'
		'CmdFind
		'
		Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
		Me.CmdFind.Location = New System.Drawing.Point(573, 16)
		Me.CmdFind.Name = "CmdFind"
		Me.CmdFind.Size = New System.Drawing.Size(24, 24)
		Me.CmdFind.TabIndex = 15
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdFind, "Find")
		'
		'CmdSave
		'
		Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
		Me.CmdSave.Location = New System.Drawing.Point(549, 16)
		Me.CmdSave.Name = "CmdSave"
		Me.CmdSave.Size = New System.Drawing.Size(24, 24)
		Me.CmdSave.TabIndex = 14
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdSave, "Save")
		'
		'CmdDelete
		'
		Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
		Me.CmdDelete.Location = New System.Drawing.Point(525, 16)
		Me.CmdDelete.Name = "CmdDelete"
		Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
		Me.CmdDelete.TabIndex = 13
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdDelete, "Delete")
		'
		'CmdEdit
		'
		Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
		Me.CmdEdit.Location = New System.Drawing.Point(501, 16)
		Me.CmdEdit.Name = "CmdEdit"
		Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
		Me.CmdEdit.TabIndex = 12
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdEdit, "Edit")
		'
		'CmdAdd
		'
		Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
		Me.CmdAdd.Location = New System.Drawing.Point(477, 16)
		Me.CmdAdd.Name = "CmdAdd"
		Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
		Me.CmdAdd.TabIndex = 11
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdAdd, "Add")
		'
		'txtInformation
		'
		Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
		Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtInformation.Location = New System.Drawing.Point(8, 16)
		Me.txtInformation.Name = "txtInformation"
		Me.txtInformation.ReadOnly = True
		Me.txtInformation.Size = New System.Drawing.Size(464, 20)
		Me.txtInformation.TabIndex = 24
		Me.txtInformation.Text = "Marketing Heirarchy"
		Me.ToolTipHeirarchy.SetToolTip(Me.txtInformation, "Information Status")
		'
		'sstabMain
		'
		Me.sstabMain.Controls.Add(Me.sstabDetails)
		Me.sstabMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sstabMain.Location = New System.Drawing.Point(5, 8)
		Me.sstabMain.Name = "sstabMain"
		Me.sstabMain.SelectedIndex = 0
		Me.sstabMain.Size = New System.Drawing.Size(679, 542)
		Me.sstabMain.TabIndex = 2
		'
		'sstabDetails
		'
		Me.sstabDetails.Controls.Add(Me.lblSearchCriteria)
		Me.sstabDetails.Controls.Add(Me.lblSearch)
		Me.sstabDetails.Controls.Add(Me.fgrMktAnalysis)
		Me.sstabDetails.Controls.Add(Me.GrpMain)
		Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
		Me.sstabDetails.Name = "sstabDetails"
		Me.sstabDetails.Size = New System.Drawing.Size(671, 516)
		Me.sstabDetails.TabIndex = 0
		Me.sstabDetails.Text = "Details"
		'
		'lblSearchCriteria
		'
		Me.lblSearchCriteria.AutoSize = True
		Me.lblSearchCriteria.Location = New System.Drawing.Point(89, 149)
		Me.lblSearchCriteria.Name = "lblSearchCriteria"
		Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
		Me.lblSearchCriteria.TabIndex = 2
		'
		'lblSearch
		'
		Me.lblSearch.AutoSize = True
		Me.lblSearch.Location = New System.Drawing.Point(4, 149)
		Me.lblSearch.Name = "lblSearch"
		Me.lblSearch.Size = New System.Drawing.Size(79, 13)
		Me.lblSearch.TabIndex = 1
		Me.lblSearch.Text = "Searching For :"
		Me.lblSearch.Visible = False
		'
		'fgrMktAnalysis
		'
		Me.fgrMktAnalysis.Location = New System.Drawing.Point(4, 167)
		Me.fgrMktAnalysis.Name = "fgrMktAnalysis"
		Me.fgrMktAnalysis.OcxState = CType(resources.GetObject("fgrMktAnalysis.OcxState"), System.Windows.Forms.AxHost.State)
		Me.fgrMktAnalysis.Size = New System.Drawing.Size(665, 347)
		Me.fgrMktAnalysis.TabIndex = 3
		Me.ToolTipHeirarchy.SetToolTip(Me.fgrMktAnalysis, "Marketing Details")
		'
		'GrpMain
		'
		Me.GrpMain.Controls.Add(Me.icmbHeadQuarters)
		Me.GrpMain.Controls.Add(Me.txtFreeLimitPer)
		Me.GrpMain.Controls.Add(Me.lblFreeLimitPer)
		Me.GrpMain.Controls.Add(Me.lblFreeLimit)
		Me.GrpMain.Controls.Add(Me.lblHQ)
		Me.GrpMain.Controls.Add(Me.txtFreeValue)
		Me.GrpMain.Controls.Add(Me.chkActive)
		Me.GrpMain.Controls.Add(Me.iCmbMKTH_ANAL_PARENT)
		Me.GrpMain.Controls.Add(Me.LblMKTH_ANAL_PARENT)
		Me.GrpMain.Controls.Add(Me.txtMKTH_ANAL_ID)
		Me.GrpMain.Controls.Add(Me.lblEmail)
		Me.GrpMain.Controls.Add(Me.txtEmail)
		Me.GrpMain.Controls.Add(Me.lblContactNo)
		Me.GrpMain.Controls.Add(Me.txtContactno)
		Me.GrpMain.Controls.Add(Me.iCmbMKTH_ATTB_ID)
		Me.GrpMain.Controls.Add(Me.CmdGetInfo)
		Me.GrpMain.Controls.Add(Me.ibisProdCategory)
		Me.GrpMain.Controls.Add(Me.lblDestination)
		Me.GrpMain.Controls.Add(Me.Label3)
		Me.GrpMain.Controls.Add(Me.txtMKTH_ANAL_CODE)
		Me.GrpMain.Controls.Add(Me.txtMKTH_ANAL_NAME)
		Me.GrpMain.Controls.Add(Me.ChkPool)
		Me.GrpMain.Controls.Add(Me.lblNoofFso)
		Me.GrpMain.Controls.Add(Me.txtNoofFso)
		Me.GrpMain.Controls.Add(Me.fraParent)
		Me.GrpMain.Location = New System.Drawing.Point(4, 5)
		Me.GrpMain.Name = "GrpMain"
		Me.GrpMain.Size = New System.Drawing.Size(665, 137)
		Me.GrpMain.TabIndex = 0
		Me.GrpMain.TabStop = False
		'
		'icmbHeadQuarters
		'
		Me.icmbHeadQuarters.BackColor = System.Drawing.Color.Bisque
		Me.icmbHeadQuarters.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
		Me.icmbHeadQuarters.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.icmbHeadQuarters.ColumnNum = 4
		Me.icmbHeadQuarters.ColumnWidth = "128;0;0;0"
		Me.icmbHeadQuarters.DisplayMember = "Text"
		Me.icmbHeadQuarters.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.icmbHeadQuarters.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.icmbHeadQuarters.DropDownForeColor = System.Drawing.Color.Black
		Me.icmbHeadQuarters.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.icmbHeadQuarters.DropDownWidth = 148
		Me.icmbHeadQuarters.GridLineColor = System.Drawing.Color.LightGray
		Me.icmbHeadQuarters.GridLineHorizontal = False
		Me.icmbHeadQuarters.GridLineVertical = False
		Me.icmbHeadQuarters.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ANNO
		Me.icmbHeadQuarters.Location = New System.Drawing.Point(339, 39)
		Me.icmbHeadQuarters.ManagingFastMouseMoving = True
		Me.icmbHeadQuarters.ManagingFastMouseMovingInterval = 30
		Me.icmbHeadQuarters.Name = "icmbHeadQuarters"
		Me.icmbHeadQuarters.Size = New System.Drawing.Size(250, 21)
		Me.icmbHeadQuarters.TabIndex = 11
		Me.ToolTipHeirarchy.SetToolTip(Me.icmbHeadQuarters, "Head Quarter")
		'
		'txtFreeLimitPer
		'
		Me.txtFreeLimitPer.BackColor = System.Drawing.Color.Bisque
		Me.txtFreeLimitPer.Location = New System.Drawing.Point(525, 40)
		Me.txtFreeLimitPer.MaxLength = 50
		Me.txtFreeLimitPer.Name = "txtFreeLimitPer"
		Me.txtFreeLimitPer.Size = New System.Drawing.Size(64, 20)
		Me.txtFreeLimitPer.TabIndex = 10
		Me.txtFreeLimitPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTipHeirarchy.SetToolTip(Me.txtFreeLimitPer, "Name")
		Me.txtFreeLimitPer.Visible = False
		'
		'lblFreeLimitPer
		'
		Me.lblFreeLimitPer.AutoSize = True
		Me.lblFreeLimitPer.Location = New System.Drawing.Point(427, 43)
		Me.lblFreeLimitPer.Name = "lblFreeLimitPer"
		Me.lblFreeLimitPer.Size = New System.Drawing.Size(92, 13)
		Me.lblFreeLimitPer.TabIndex = 9
		Me.lblFreeLimitPer.Text = "Free Limit Sales %"
		Me.lblFreeLimitPer.Visible = False
		'
		'lblFreeLimit
		'
		Me.lblFreeLimit.AutoSize = True
		Me.lblFreeLimit.Location = New System.Drawing.Point(283, 42)
		Me.lblFreeLimit.Name = "lblFreeLimit"
		Me.lblFreeLimit.Size = New System.Drawing.Size(52, 13)
		Me.lblFreeLimit.TabIndex = 7
		Me.lblFreeLimit.Text = "Free Limit"
		Me.lblFreeLimit.Visible = False
		'
		'lblHQ
		'
		Me.lblHQ.AutoSize = True
		Me.lblHQ.Location = New System.Drawing.Point(283, 40)
		Me.lblHQ.Name = "lblHQ"
		Me.lblHQ.Size = New System.Drawing.Size(23, 13)
		Me.lblHQ.TabIndex = 40
		Me.lblHQ.Text = "HQ"
		'
		'txtFreeValue
		'
		Me.txtFreeValue.BackColor = System.Drawing.Color.Bisque
		Me.txtFreeValue.Location = New System.Drawing.Point(339, 40)
		Me.txtFreeValue.MaxLength = 50
		Me.txtFreeValue.Name = "txtFreeValue"
		Me.txtFreeValue.Size = New System.Drawing.Size(82, 20)
		Me.txtFreeValue.TabIndex = 8
		Me.txtFreeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTipHeirarchy.SetToolTip(Me.txtFreeValue, "Name")
		Me.txtFreeValue.Visible = False
		'
		'chkActive
		'
		Me.chkActive.Location = New System.Drawing.Point(592, 15)
		Me.chkActive.Name = "chkActive"
		Me.chkActive.Size = New System.Drawing.Size(72, 24)
		Me.chkActive.TabIndex = 4
		Me.chkActive.Text = "IsActive"
		'
		'iCmbMKTH_ANAL_PARENT
		'
		Me.iCmbMKTH_ANAL_PARENT.BackColor = System.Drawing.Color.Bisque
		Me.iCmbMKTH_ANAL_PARENT.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
		Me.iCmbMKTH_ANAL_PARENT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.iCmbMKTH_ANAL_PARENT.ColumnNum = 4
		Me.iCmbMKTH_ANAL_PARENT.ColumnWidth = "128;0;90;0"
		Me.iCmbMKTH_ANAL_PARENT.DisplayMember = "Text"
		Me.iCmbMKTH_ANAL_PARENT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.iCmbMKTH_ANAL_PARENT.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.iCmbMKTH_ANAL_PARENT.DropDownForeColor = System.Drawing.Color.Black
		Me.iCmbMKTH_ANAL_PARENT.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.iCmbMKTH_ANAL_PARENT.DropDownWidth = 200
		Me.iCmbMKTH_ANAL_PARENT.GridLineColor = System.Drawing.Color.LightGray
		Me.iCmbMKTH_ANAL_PARENT.GridLineHorizontal = True
		Me.iCmbMKTH_ANAL_PARENT.GridLineVertical = True
		Me.iCmbMKTH_ANAL_PARENT.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ANNO
		Me.iCmbMKTH_ANAL_PARENT.Location = New System.Drawing.Point(339, 15)
		Me.iCmbMKTH_ANAL_PARENT.ManagingFastMouseMoving = True
		Me.iCmbMKTH_ANAL_PARENT.ManagingFastMouseMovingInterval = 30
		Me.iCmbMKTH_ANAL_PARENT.Name = "iCmbMKTH_ANAL_PARENT"
		Me.iCmbMKTH_ANAL_PARENT.Size = New System.Drawing.Size(250, 21)
		Me.iCmbMKTH_ANAL_PARENT.TabIndex = 3
		'
		'LblMKTH_ANAL_PARENT
		'
		Me.LblMKTH_ANAL_PARENT.AutoSize = True
		Me.LblMKTH_ANAL_PARENT.Location = New System.Drawing.Point(283, 17)
		Me.LblMKTH_ANAL_PARENT.Name = "LblMKTH_ANAL_PARENT"
		Me.LblMKTH_ANAL_PARENT.Size = New System.Drawing.Size(39, 13)
		Me.LblMKTH_ANAL_PARENT.TabIndex = 2
		Me.LblMKTH_ANAL_PARENT.Text = "PCode"
		'
		'txtMKTH_ANAL_ID
		'
		Me.txtMKTH_ANAL_ID.BackColor = System.Drawing.Color.Bisque
		Me.txtMKTH_ANAL_ID.Location = New System.Drawing.Point(720, 96)
		Me.txtMKTH_ANAL_ID.MaxLength = 200
		Me.txtMKTH_ANAL_ID.Name = "txtMKTH_ANAL_ID"
		Me.txtMKTH_ANAL_ID.Size = New System.Drawing.Size(144, 20)
		Me.txtMKTH_ANAL_ID.TabIndex = 34
		Me.txtMKTH_ANAL_ID.Visible = False
		'
		'lblEmail
		'
		Me.lblEmail.AutoSize = True
		Me.lblEmail.Location = New System.Drawing.Point(16, 111)
		Me.lblEmail.Name = "lblEmail"
		Me.lblEmail.Size = New System.Drawing.Size(44, 13)
		Me.lblEmail.TabIndex = 18
		Me.lblEmail.Text = "Email Id"
		'
		'txtEmail
		'
		Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
		Me.txtEmail.Location = New System.Drawing.Point(80, 111)
		Me.txtEmail.MaxLength = 90
		Me.txtEmail.Name = "txtEmail"
		Me.txtEmail.Size = New System.Drawing.Size(200, 20)
		Me.txtEmail.TabIndex = 19
		Me.ToolTipHeirarchy.SetToolTip(Me.txtEmail, "Email ID")
		'
		'lblContactNo
		'
		Me.lblContactNo.AutoSize = True
		Me.lblContactNo.Location = New System.Drawing.Point(16, 87)
		Me.lblContactNo.Name = "lblContactNo"
		Me.lblContactNo.Size = New System.Drawing.Size(61, 13)
		Me.lblContactNo.TabIndex = 14
		Me.lblContactNo.Text = "Contact No"
		'
		'txtContactno
		'
		Me.txtContactno.BackColor = System.Drawing.SystemColors.Window
		Me.txtContactno.Location = New System.Drawing.Point(80, 87)
		Me.txtContactno.MaxLength = 90
		Me.txtContactno.Name = "txtContactno"
		Me.txtContactno.Size = New System.Drawing.Size(200, 20)
		Me.txtContactno.TabIndex = 15
		Me.ToolTipHeirarchy.SetToolTip(Me.txtContactno, "Contact No")
		'
		'iCmbMKTH_ATTB_ID
		'
		Me.iCmbMKTH_ATTB_ID.BackColor = System.Drawing.Color.Bisque
		Me.iCmbMKTH_ATTB_ID.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
		Me.iCmbMKTH_ATTB_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.iCmbMKTH_ATTB_ID.ColumnNum = 4
		Me.iCmbMKTH_ATTB_ID.ColumnWidth = "128;0;0;0"
		Me.iCmbMKTH_ATTB_ID.DisplayMember = "Text"
		Me.iCmbMKTH_ATTB_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.iCmbMKTH_ATTB_ID.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.iCmbMKTH_ATTB_ID.DropDownForeColor = System.Drawing.Color.Black
		Me.iCmbMKTH_ATTB_ID.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
		Me.iCmbMKTH_ATTB_ID.DropDownWidth = 150
		Me.iCmbMKTH_ATTB_ID.GridLineColor = System.Drawing.Color.LightGray
		Me.iCmbMKTH_ATTB_ID.GridLineHorizontal = True
		Me.iCmbMKTH_ATTB_ID.GridLineVertical = False
		Me.iCmbMKTH_ATTB_ID.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ANNO
		Me.iCmbMKTH_ATTB_ID.Location = New System.Drawing.Point(80, 15)
		Me.iCmbMKTH_ATTB_ID.ManagingFastMouseMoving = True
		Me.iCmbMKTH_ATTB_ID.ManagingFastMouseMovingInterval = 30
		Me.iCmbMKTH_ATTB_ID.Name = "iCmbMKTH_ATTB_ID"
		Me.iCmbMKTH_ATTB_ID.Size = New System.Drawing.Size(200, 21)
		Me.iCmbMKTH_ATTB_ID.TabIndex = 1
		Me.ToolTipHeirarchy.SetToolTip(Me.iCmbMKTH_ATTB_ID, "Attribute")
		'
		'CmdGetInfo
		'
		Me.CmdGetInfo.Enabled = False
		Me.CmdGetInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdGetInfo.Location = New System.Drawing.Point(536, 79)
		Me.CmdGetInfo.Name = "CmdGetInfo"
		Me.CmdGetInfo.Size = New System.Drawing.Size(32, 24)
		Me.CmdGetInfo.TabIndex = 21
		Me.CmdGetInfo.Text = ".."
		Me.ToolTipHeirarchy.SetToolTip(Me.CmdGetInfo, "View Details")
		Me.CmdGetInfo.Visible = False
		'
		'ibisProdCategory
		'
		Me.ibisProdCategory.AutoSize = True
		Me.ibisProdCategory.Location = New System.Drawing.Point(16, 15)
		Me.ibisProdCategory.Name = "ibisProdCategory"
		Me.ibisProdCategory.Size = New System.Drawing.Size(46, 13)
		Me.ibisProdCategory.TabIndex = 0
		Me.ibisProdCategory.Text = "Attribute"
		'
		'lblDestination
		'
		Me.lblDestination.AutoSize = True
		Me.lblDestination.Location = New System.Drawing.Point(16, 63)
		Me.lblDestination.Name = "lblDestination"
		Me.lblDestination.Size = New System.Drawing.Size(35, 13)
		Me.lblDestination.TabIndex = 12
		Me.lblDestination.Text = "Name"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(16, 39)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(32, 13)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Code"
		'
		'txtMKTH_ANAL_CODE
		'
		Me.txtMKTH_ANAL_CODE.BackColor = System.Drawing.Color.Bisque
		Me.txtMKTH_ANAL_CODE.Location = New System.Drawing.Point(80, 39)
		Me.txtMKTH_ANAL_CODE.MaxLength = 10
		Me.txtMKTH_ANAL_CODE.Name = "txtMKTH_ANAL_CODE"
		Me.txtMKTH_ANAL_CODE.Size = New System.Drawing.Size(200, 20)
		Me.txtMKTH_ANAL_CODE.TabIndex = 6
		Me.ToolTipHeirarchy.SetToolTip(Me.txtMKTH_ANAL_CODE, "Code")
		'
		'txtMKTH_ANAL_NAME
		'
		Me.txtMKTH_ANAL_NAME.BackColor = System.Drawing.Color.Bisque
		Me.txtMKTH_ANAL_NAME.Location = New System.Drawing.Point(80, 63)
		Me.txtMKTH_ANAL_NAME.MaxLength = 50
		Me.txtMKTH_ANAL_NAME.Name = "txtMKTH_ANAL_NAME"
		Me.txtMKTH_ANAL_NAME.Size = New System.Drawing.Size(200, 20)
		Me.txtMKTH_ANAL_NAME.TabIndex = 13
		Me.ToolTipHeirarchy.SetToolTip(Me.txtMKTH_ANAL_NAME, "Name")
		'
		'ChkPool
		'
		Me.ChkPool.Location = New System.Drawing.Point(16, 87)
		Me.ChkPool.Name = "ChkPool"
		Me.ChkPool.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.ChkPool.Size = New System.Drawing.Size(78, 16)
		Me.ChkPool.TabIndex = 8
		Me.ChkPool.Text = "Pool"
		Me.ChkPool.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ChkPool.Visible = False
		'
		'lblNoofFso
		'
		Me.lblNoofFso.AutoSize = True
		Me.lblNoofFso.Location = New System.Drawing.Point(107, 87)
		Me.lblNoofFso.Name = "lblNoofFso"
		Me.lblNoofFso.Size = New System.Drawing.Size(59, 13)
		Me.lblNoofFso.TabIndex = 16
		Me.lblNoofFso.Text = "No Of FSO"
		'
		'txtNoofFso
		'
		Me.txtNoofFso.BackColor = System.Drawing.SystemColors.Window
		Me.txtNoofFso.Location = New System.Drawing.Point(171, 87)
		Me.txtNoofFso.MaxLength = 200
		Me.txtNoofFso.Name = "txtNoofFso"
		Me.txtNoofFso.Size = New System.Drawing.Size(109, 20)
		Me.txtNoofFso.TabIndex = 17
		Me.ToolTipHeirarchy.SetToolTip(Me.txtNoofFso, "No of FSO")
		'
		'fraParent
		'
		Me.fraParent.Controls.Add(Me.fraHq)
		Me.fraParent.Location = New System.Drawing.Point(304, 73)
		Me.fraParent.Name = "fraParent"
		Me.fraParent.Size = New System.Drawing.Size(333, 56)
		Me.fraParent.TabIndex = 20
		Me.fraParent.Visible = False
		'
		'fraHq
		'
		Me.fraHq.Location = New System.Drawing.Point(16, 8)
		Me.fraHq.Name = "fraHq"
		Me.fraHq.Size = New System.Drawing.Size(272, 32)
		Me.fraHq.TabIndex = 0
		Me.fraHq.Visible = False
		'
		'frmMkthHierarchy
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(687, 601)
		Me.Controls.Add(Me.sstabMain)
		Me.Controls.Add(Me.GroupBox2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMkthHierarchy"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.sstabMain.ResumeLayout(False)
		Me.sstabDetails.ResumeLayout(False)
		Me.sstabDetails.PerformLayout()
		CType(Me.fgrMktAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GrpMain.ResumeLayout(False)
		Me.GrpMain.PerformLayout()
		Me.fraParent.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents CmdDOSPrint As System.Windows.Forms.Button
	Friend WithEvents CmdCancel As System.Windows.Forms.Button
	Friend WithEvents CmdPrint As System.Windows.Forms.Button
	Friend WithEvents CmdFind As System.Windows.Forms.Button
	Friend WithEvents CmdSave As System.Windows.Forms.Button
	Friend WithEvents CmdDelete As System.Windows.Forms.Button
	Friend WithEvents CmdEdit As System.Windows.Forms.Button
	Friend WithEvents CmdAdd As System.Windows.Forms.Button
	Friend WithEvents txtInformation As System.Windows.Forms.TextBox
	Friend WithEvents sstabMain As System.Windows.Forms.TabControl
	Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
	Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
	Friend WithEvents ibisProdCategory As System.Windows.Forms.Label
	Friend WithEvents lblDestination As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents fgrMktAnalysis As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents txtEmail As System.Windows.Forms.TextBox
	Friend WithEvents txtContactno As System.Windows.Forms.TextBox
	Friend WithEvents fraParent As System.Windows.Forms.Panel
	Friend WithEvents iCmbMKTH_ATTB_ID As IBISComboBox.IBISComboBox
	Friend WithEvents txtMKTH_ANAL_CODE As System.Windows.Forms.TextBox
	Friend WithEvents txtMKTH_ANAL_NAME As System.Windows.Forms.TextBox
	Friend WithEvents ToolTipHeirarchy As System.Windows.Forms.ToolTip
	Friend WithEvents lblContactNo As System.Windows.Forms.Label
	Friend WithEvents lblEmail As System.Windows.Forms.Label
	Friend WithEvents txtMKTH_ANAL_ID As System.Windows.Forms.TextBox
	Friend WithEvents CmdGetInfo As System.Windows.Forms.Button
	Friend WithEvents fraHq As System.Windows.Forms.Panel
	Friend WithEvents lblHQ As System.Windows.Forms.Label
	Friend WithEvents icmbHeadQuarters As IBISComboBox.IBISComboBox
	Friend WithEvents chkActive As System.Windows.Forms.CheckBox
	Friend WithEvents iCmbMKTH_ANAL_PARENT As IBISComboBox.IBISComboBox
	Friend WithEvents LblMKTH_ANAL_PARENT As System.Windows.Forms.Label
	Friend WithEvents ChkPool As System.Windows.Forms.CheckBox
	Friend WithEvents txtNoofFso As System.Windows.Forms.TextBox
	Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
	Friend WithEvents lblSearch As System.Windows.Forms.Label
	Friend WithEvents lblFreeLimit As System.Windows.Forms.Label
	Friend WithEvents txtFreeValue As System.Windows.Forms.TextBox
	Friend WithEvents txtFreeLimitPer As System.Windows.Forms.TextBox
	Friend WithEvents lblFreeLimitPer As System.Windows.Forms.Label
	Friend WithEvents lblNoofFso As System.Windows.Forms.Label
#End Region
End Class
