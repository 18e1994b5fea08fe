<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueryParameter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tvwMenu As System.Windows.Forms.TreeView
    Friend WithEvents icmbQuery As IBISComboBox.IBISComboBox
    Friend WithEvents icmbCompany As IBISComboBox.IBISComboBox
    Friend WithEvents icmbLob As IBISComboBox.IBISComboBox
    Friend WithEvents icmbLoc As IBISComboBox.IBISComboBox
    Friend WithEvents DtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lstCriteria1 As System.Windows.Forms.ListView
    Friend WithEvents lstCriteria2 As System.Windows.Forms.ListView
    Friend WithEvents CmbFilter1 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ImageLst As System.Windows.Forms.ImageList
    Friend WithEvents GrpReportTitle As System.Windows.Forms.GroupBox
    Friend WithEvents GrpCompany As System.Windows.Forms.GroupBox
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents fraLstOpt1 As System.Windows.Forms.GroupBox
    Friend WithEvents optDeSelectList1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectList1 As System.Windows.Forms.RadioButton
    Friend WithEvents fraLstOpt2 As System.Windows.Forms.GroupBox
    Friend WithEvents optDeSelectList2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectList2 As System.Windows.Forms.RadioButton
    Friend WithEvents fraSalesOrgLocation As System.Windows.Forms.GroupBox
    Friend WithEvents fraListCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents FraMain As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSearchLst1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtSearchLst2 As System.Windows.Forms.TextBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueryParameter))
        Me.FraMain = New System.Windows.Forms.GroupBox
        Me.tvwMenu = New System.Windows.Forms.TreeView
        Me.ImageLst = New System.Windows.Forms.ImageList(Me.components)
        Me.GrpReportTitle = New System.Windows.Forms.GroupBox
        Me.icmbQuery = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GrpCompany = New System.Windows.Forms.GroupBox
        Me.icmbCompany = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.fraSalesOrgLocation = New System.Windows.Forms.GroupBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.icmbLoc = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.icmbLob = New IBISComboBox.IBISComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.fraListCriteria = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtSearchLst2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtSearchLst1 = New System.Windows.Forms.TextBox
        Me.fraLstOpt2 = New System.Windows.Forms.GroupBox
        Me.optDeSelectList2 = New System.Windows.Forms.RadioButton
        Me.optSelectList2 = New System.Windows.Forms.RadioButton
        Me.fraLstOpt1 = New System.Windows.Forms.GroupBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.optDeSelectList1 = New System.Windows.Forms.RadioButton
        Me.optSelectList1 = New System.Windows.Forms.RadioButton
        Me.CmbFilter2 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CmbFilter1 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lstCriteria2 = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.lstCriteria1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.FraMain.SuspendLayout()
        Me.GrpReportTitle.SuspendLayout()
        Me.GrpCompany.SuspendLayout()
        Me.fraSalesOrgLocation.SuspendLayout()
        Me.fraListCriteria.SuspendLayout()
        Me.fraLstOpt2.SuspendLayout()
        Me.fraLstOpt1.SuspendLayout()
        Me.GrpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraMain
        '
        Me.FraMain.Controls.Add(Me.tvwMenu)
        Me.FraMain.Location = New System.Drawing.Point(0, 0)
        Me.FraMain.Name = "FraMain"
        Me.FraMain.Size = New System.Drawing.Size(344, 745)
        Me.FraMain.TabIndex = 0
        Me.FraMain.TabStop = False
        '
        'tvwMenu
        '
        Me.tvwMenu.ImageIndex = 0
        Me.tvwMenu.ImageList = Me.ImageLst
        Me.tvwMenu.Location = New System.Drawing.Point(6, 14)
        Me.tvwMenu.Name = "tvwMenu"
        Me.tvwMenu.SelectedImageIndex = 0
        Me.tvwMenu.Size = New System.Drawing.Size(332, 658)
        Me.tvwMenu.TabIndex = 0
        '
        'ImageLst
        '
        Me.ImageLst.ImageStream = CType(resources.GetObject("ImageLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageLst.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageLst.Images.SetKeyName(0, "")
        Me.ImageLst.Images.SetKeyName(1, "")
        '
        'GrpReportTitle
        '
        Me.GrpReportTitle.Controls.Add(Me.icmbQuery)
        Me.GrpReportTitle.Controls.Add(Me.Label1)
        Me.GrpReportTitle.Location = New System.Drawing.Point(344, 1)
        Me.GrpReportTitle.Name = "GrpReportTitle"
        Me.GrpReportTitle.Size = New System.Drawing.Size(680, 46)
        Me.GrpReportTitle.TabIndex = 1
        Me.GrpReportTitle.TabStop = False
        Me.GrpReportTitle.Visible = False
        '
        'icmbQuery
        '
        Me.icmbQuery.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.icmbQuery.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbQuery.ColumnNum = 4
        Me.icmbQuery.ColumnWidth = "456;0;0;0"
        Me.icmbQuery.DisplayMember = "Text"
        Me.icmbQuery.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbQuery.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbQuery.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbQuery.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbQuery.DropDownWidth = 456
        Me.icmbQuery.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbQuery.GridLineHorizontal = True
        Me.icmbQuery.GridLineVertical = True
        Me.icmbQuery.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StoredProcedure
        Me.icmbQuery.Location = New System.Drawing.Point(112, 16)
        Me.icmbQuery.ManagingFastMouseMoving = True
        Me.icmbQuery.ManagingFastMouseMovingInterval = 30
        Me.icmbQuery.Name = "icmbQuery"
        Me.icmbQuery.Size = New System.Drawing.Size(556, 21)
        Me.icmbQuery.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Report Title"
        '
        'GrpCompany
        '
        Me.GrpCompany.Controls.Add(Me.icmbCompany)
        Me.GrpCompany.Controls.Add(Me.Label2)
        Me.GrpCompany.Location = New System.Drawing.Point(344, 1)
        Me.GrpCompany.Name = "GrpCompany"
        Me.GrpCompany.Size = New System.Drawing.Size(680, 45)
        Me.GrpCompany.TabIndex = 1
        Me.GrpCompany.TabStop = False
        '
        'icmbCompany
        '
        Me.icmbCompany.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.icmbCompany.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbCompany.ColumnNum = 4
        Me.icmbCompany.ColumnWidth = "500;0;0;0"
        Me.icmbCompany.DisplayMember = "Text"
        Me.icmbCompany.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbCompany.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbCompany.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbCompany.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbCompany.DropDownWidth = 620
        Me.icmbCompany.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbCompany.GridLineHorizontal = True
        Me.icmbCompany.GridLineVertical = True
        Me.icmbCompany.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StoredProcedure
        Me.icmbCompany.Location = New System.Drawing.Point(112, 16)
        Me.icmbCompany.ManagingFastMouseMoving = True
        Me.icmbCompany.ManagingFastMouseMovingInterval = 30
        Me.icmbCompany.Name = "icmbCompany"
        Me.icmbCompany.Size = New System.Drawing.Size(558, 21)
        Me.icmbCompany.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Company"
        '
        'fraSalesOrgLocation
        '
        Me.fraSalesOrgLocation.Controls.Add(Me.DtpToDate)
        Me.fraSalesOrgLocation.Controls.Add(Me.DtpFromDate)
        Me.fraSalesOrgLocation.Controls.Add(Me.lblToDate)
        Me.fraSalesOrgLocation.Controls.Add(Me.lblFromDate)
        Me.fraSalesOrgLocation.Controls.Add(Me.icmbLoc)
        Me.fraSalesOrgLocation.Controls.Add(Me.Label4)
        Me.fraSalesOrgLocation.Controls.Add(Me.icmbLob)
        Me.fraSalesOrgLocation.Controls.Add(Me.Label3)
        Me.fraSalesOrgLocation.Location = New System.Drawing.Point(344, 45)
        Me.fraSalesOrgLocation.Name = "fraSalesOrgLocation"
        Me.fraSalesOrgLocation.Size = New System.Drawing.Size(680, 72)
        Me.fraSalesOrgLocation.TabIndex = 2
        Me.fraSalesOrgLocation.TabStop = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/mm/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpToDate.Location = New System.Drawing.Point(447, 44)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(99, 20)
        Me.DtpToDate.TabIndex = 7
        '
        'DtpFromDate
        '
        Me.DtpFromDate.CustomFormat = "dd/mm/yyyy"
        Me.DtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFromDate.Location = New System.Drawing.Point(112, 46)
        Me.DtpFromDate.Name = "DtpFromDate"
        Me.DtpFromDate.Size = New System.Drawing.Size(100, 20)
        Me.DtpFromDate.TabIndex = 5
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(349, 44)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(88, 23)
        Me.lblToDate.TabIndex = 6
        Me.lblToDate.Text = "To Date"
        '
        'lblFromDate
        '
        Me.lblFromDate.Location = New System.Drawing.Point(8, 44)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(100, 23)
        Me.lblFromDate.TabIndex = 4
        Me.lblFromDate.Text = "From Date"
        '
        'icmbLoc
        '
        Me.icmbLoc.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.icmbLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbLoc.ColumnNum = 4
        Me.icmbLoc.ColumnWidth = "176;0;0;0"
        Me.icmbLoc.DisplayMember = "Text"
        Me.icmbLoc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbLoc.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbLoc.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbLoc.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbLoc.DropDownWidth = 196
        Me.icmbLoc.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbLoc.GridLineHorizontal = True
        Me.icmbLoc.GridLineVertical = True
        Me.icmbLoc.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StoredProcedure
        Me.icmbLoc.Location = New System.Drawing.Point(444, 13)
        Me.icmbLoc.ManagingFastMouseMoving = True
        Me.icmbLoc.ManagingFastMouseMovingInterval = 30
        Me.icmbLoc.Name = "icmbLoc"
        Me.icmbLoc.Size = New System.Drawing.Size(226, 21)
        Me.icmbLoc.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(348, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Location"
        '
        'icmbLob
        '
        Me.icmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normal
        Me.icmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbLob.ColumnNum = 4
        Me.icmbLob.ColumnWidth = "154;0;0;0"
        Me.icmbLob.DisplayMember = "Text"
        Me.icmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbLob.DropDownWidth = 174
        Me.icmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbLob.GridLineHorizontal = True
        Me.icmbLob.GridLineVertical = True
        Me.icmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StoredProcedure
        Me.icmbLob.Location = New System.Drawing.Point(112, 15)
        Me.icmbLob.ManagingFastMouseMoving = True
        Me.icmbLob.ManagingFastMouseMovingInterval = 30
        Me.icmbLob.Name = "icmbLob"
        Me.icmbLob.Size = New System.Drawing.Size(230, 21)
        Me.icmbLob.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Team"
        '
        'fraListCriteria
        '
        Me.fraListCriteria.Controls.Add(Me.Label6)
        Me.fraListCriteria.Controls.Add(Me.TxtSearchLst2)
        Me.fraListCriteria.Controls.Add(Me.Label5)
        Me.fraListCriteria.Controls.Add(Me.TxtSearchLst1)
        Me.fraListCriteria.Controls.Add(Me.fraLstOpt2)
        Me.fraListCriteria.Controls.Add(Me.fraLstOpt1)
        Me.fraListCriteria.Controls.Add(Me.CmbFilter2)
        Me.fraListCriteria.Controls.Add(Me.Label8)
        Me.fraListCriteria.Controls.Add(Me.CmbFilter1)
        Me.fraListCriteria.Controls.Add(Me.Label7)
        Me.fraListCriteria.Controls.Add(Me.lstCriteria2)
        Me.fraListCriteria.Controls.Add(Me.lstCriteria1)
        Me.fraListCriteria.Location = New System.Drawing.Point(344, 117)
        Me.fraListCriteria.Name = "fraListCriteria"
        Me.fraListCriteria.Size = New System.Drawing.Size(680, 515)
        Me.fraListCriteria.TabIndex = 3
        Me.fraListCriteria.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(350, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 23)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Quick Search"
        '
        'TxtSearchLst2
        '
        Me.TxtSearchLst2.Location = New System.Drawing.Point(448, 18)
        Me.TxtSearchLst2.Name = "TxtSearchLst2"
        Me.TxtSearchLst2.Size = New System.Drawing.Size(226, 20)
        Me.TxtSearchLst2.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Quick Search"
        '
        'TxtSearchLst1
        '
        Me.TxtSearchLst1.Location = New System.Drawing.Point(113, 18)
        Me.TxtSearchLst1.Name = "TxtSearchLst1"
        Me.TxtSearchLst1.Size = New System.Drawing.Size(233, 20)
        Me.TxtSearchLst1.TabIndex = 1
        '
        'fraLstOpt2
        '
        Me.fraLstOpt2.Controls.Add(Me.optDeSelectList2)
        Me.fraLstOpt2.Controls.Add(Me.optSelectList2)
        Me.fraLstOpt2.Location = New System.Drawing.Point(352, 475)
        Me.fraLstOpt2.Name = "fraLstOpt2"
        Me.fraLstOpt2.Size = New System.Drawing.Size(232, 34)
        Me.fraLstOpt2.TabIndex = 7
        Me.fraLstOpt2.TabStop = False
        '
        'optDeSelectList2
        '
        Me.optDeSelectList2.Checked = True
        Me.optDeSelectList2.Location = New System.Drawing.Point(115, 7)
        Me.optDeSelectList2.Name = "optDeSelectList2"
        Me.optDeSelectList2.Size = New System.Drawing.Size(104, 24)
        Me.optDeSelectList2.TabIndex = 0
        Me.optDeSelectList2.TabStop = True
        Me.optDeSelectList2.Text = "&De Select All"
        '
        'optSelectList2
        '
        Me.optSelectList2.Location = New System.Drawing.Point(5, 7)
        Me.optSelectList2.Name = "optSelectList2"
        Me.optSelectList2.Size = New System.Drawing.Size(104, 24)
        Me.optSelectList2.TabIndex = 1
        Me.optSelectList2.Text = "&Select All"
        '
        'fraLstOpt1
        '
        Me.fraLstOpt1.Controls.Add(Me.CmdView)
        Me.fraLstOpt1.Controls.Add(Me.optDeSelectList1)
        Me.fraLstOpt1.Controls.Add(Me.optSelectList1)
        Me.fraLstOpt1.Location = New System.Drawing.Point(4, 471)
        Me.fraLstOpt1.Name = "fraLstOpt1"
        Me.fraLstOpt1.Size = New System.Drawing.Size(344, 36)
        Me.fraLstOpt1.TabIndex = 3
        Me.fraLstOpt1.TabStop = False
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(266, 10)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(70, 22)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&View"
        '
        'optDeSelectList1
        '
        Me.optDeSelectList1.Checked = True
        Me.optDeSelectList1.Location = New System.Drawing.Point(110, 9)
        Me.optDeSelectList1.Name = "optDeSelectList1"
        Me.optDeSelectList1.Size = New System.Drawing.Size(104, 24)
        Me.optDeSelectList1.TabIndex = 0
        Me.optDeSelectList1.TabStop = True
        Me.optDeSelectList1.Text = "&De Select All"
        '
        'optSelectList1
        '
        Me.optSelectList1.Location = New System.Drawing.Point(7, 8)
        Me.optSelectList1.Name = "optSelectList1"
        Me.optSelectList1.Size = New System.Drawing.Size(104, 24)
        Me.optSelectList1.TabIndex = 1
        Me.optSelectList1.Text = "&Select All"
        '
        'CmbFilter2
        '
        Me.CmbFilter2.Location = New System.Drawing.Point(426, 488)
        Me.CmbFilter2.Name = "CmbFilter2"
        Me.CmbFilter2.Size = New System.Drawing.Size(121, 21)
        Me.CmbFilter2.TabIndex = 11
        Me.CmbFilter2.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(354, 486)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 23)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Filter 2"
        Me.Label8.Visible = False
        '
        'CmbFilter1
        '
        Me.CmbFilter1.Location = New System.Drawing.Point(76, 486)
        Me.CmbFilter1.Name = "CmbFilter1"
        Me.CmbFilter1.Size = New System.Drawing.Size(121, 21)
        Me.CmbFilter1.TabIndex = 9
        Me.CmbFilter1.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 484)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Filter 1"
        Me.Label7.Visible = False
        '
        'lstCriteria2
        '
        Me.lstCriteria2.CheckBoxes = True
        Me.lstCriteria2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lstCriteria2.FullRowSelect = True
        Me.lstCriteria2.Location = New System.Drawing.Point(349, 47)
        Me.lstCriteria2.Name = "lstCriteria2"
        Me.lstCriteria2.Size = New System.Drawing.Size(323, 422)
        Me.lstCriteria2.TabIndex = 6
        Me.lstCriteria2.UseCompatibleStateImageBehavior = False
        Me.lstCriteria2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ""
        Me.ColumnHeader4.Width = 76
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = ""
        Me.ColumnHeader5.Width = 175
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        '
        'lstCriteria1
        '
        Me.lstCriteria1.CheckBoxes = True
        Me.lstCriteria1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstCriteria1.FullRowSelect = True
        Me.lstCriteria1.Location = New System.Drawing.Point(8, 46)
        Me.lstCriteria1.Name = "lstCriteria1"
        Me.lstCriteria1.Size = New System.Drawing.Size(336, 423)
        Me.lstCriteria1.TabIndex = 2
        Me.lstCriteria1.UseCompatibleStateImageBehavior = False
        Me.lstCriteria1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 91
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 0
        '
        'GrpButtons
        '
        Me.GrpButtons.Controls.Add(Me.cmdCancel)
        Me.GrpButtons.Controls.Add(Me.cmdOk)
        Me.GrpButtons.Location = New System.Drawing.Point(344, 632)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(680, 113)
        Me.GrpButtons.TabIndex = 4
        Me.GrpButtons.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(598, 13)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(522, 13)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&Ok"
        '
        'frmQueryParameter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.FraMain)
        Me.Controls.Add(Me.fraSalesOrgLocation)
        Me.Controls.Add(Me.GrpCompany)
        Me.Controls.Add(Me.GrpReportTitle)
        Me.Controls.Add(Me.fraListCriteria)
        Me.Controls.Add(Me.GrpButtons)
        Me.ForeColor = System.Drawing.Color.Black
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "frmQueryParameter"
        Me.Text = "Query Parameter"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.FraMain.ResumeLayout(False)
        Me.GrpReportTitle.ResumeLayout(False)
        Me.GrpCompany.ResumeLayout(False)
        Me.fraSalesOrgLocation.ResumeLayout(False)
        Me.fraListCriteria.ResumeLayout(False)
        Me.fraListCriteria.PerformLayout()
        Me.fraLstOpt2.ResumeLayout(False)
        Me.fraLstOpt1.ResumeLayout(False)
        Me.GrpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
