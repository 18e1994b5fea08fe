<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductMapping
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductMapping))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipProductMap = New System.Windows.Forms.ToolTip(Me.components)
        Me.flx = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmbProd_Name = New IBISComboBox.IBISComboBox
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmbViewType = New System.Windows.Forms.ComboBox
        Me.cmbLocation = New IBISComboBox.IBISComboBox
        Me.cmbTeam = New IBISComboBox.IBISComboBox
        Me.cmbCompany = New IBISComboBox.IBISComboBox
        Me.sstabMain = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ibisProdCategory = New System.Windows.Forms.Label
        Me.lblDestination = New System.Windows.Forms.Label
        Me.cmbGRN = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstabMain.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 597)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(968, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 9
        Me.ToolTipProductMap.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(944, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 8
        Me.ToolTipProductMap.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(920, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 7
        Me.ToolTipProductMap.SetToolTip(Me.CmdEdit, "Edit")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(904, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Product Mapping"
        Me.ToolTipProductMap.SetToolTip(Me.txtInformation, "Information Status")
        '
        'flx
        '
        Me.flx.Location = New System.Drawing.Point(8, 88)
        Me.flx.Name = "flx"
        Me.flx.OcxState = CType(resources.GetObject("flx.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flx.Size = New System.Drawing.Size(992, 448)
        Me.flx.TabIndex = 13
        Me.ToolTipProductMap.SetToolTip(Me.flx, "Product Mapping")
        '
        'cmbProd_Name
        '
        Me.cmbProd_Name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbProd_Name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProd_Name.ColumnNum = 4
        Me.cmbProd_Name.ColumnWidth = "300;100;0;0"
        Me.cmbProd_Name.DisplayMember = "Text"
        Me.cmbProd_Name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProd_Name.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
        Me.cmbProd_Name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProd_Name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbProd_Name.DropDownWidth = 400
        Me.cmbProd_Name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProd_Name.GridLineHorizontal = False
        Me.cmbProd_Name.GridLineVertical = False
        Me.cmbProd_Name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbProd_Name.Location = New System.Drawing.Point(72, 42)
        Me.cmbProd_Name.ManagingFastMouseMoving = True
        Me.cmbProd_Name.ManagingFastMouseMovingInterval = 30
        Me.cmbProd_Name.Name = "cmbProd_Name"
        Me.cmbProd_Name.Size = New System.Drawing.Size(256, 21)
        Me.cmbProd_Name.TabIndex = 4
        Me.ToolTipProductMap.SetToolTip(Me.cmbProd_Name, "Product")
        '
        'cmdView
        '
        Me.cmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.Location = New System.Drawing.Point(587, 42)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(64, 24)
        Me.cmdView.TabIndex = 7
        Me.cmdView.Text = "&View"
        Me.ToolTipProductMap.SetToolTip(Me.cmdView, "View")
        '
        'cmbViewType
        '
        Me.cmbViewType.Items.AddRange(New Object() {"YES", "NO"})
        Me.cmbViewType.Location = New System.Drawing.Point(377, 42)
        Me.cmbViewType.Name = "cmbViewType"
        Me.cmbViewType.Size = New System.Drawing.Size(72, 21)
        Me.cmbViewType.TabIndex = 5
        Me.ToolTipProductMap.SetToolTip(Me.cmbViewType, "Status")
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 4
        Me.cmbLocation.ColumnWidth = "300;100;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbLocation.DropDownWidth = 400
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = True
        Me.cmbLocation.GridLineVertical = True
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbLocation.Location = New System.Drawing.Point(648, 16)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(328, 21)
        Me.cmbLocation.TabIndex = 3
        Me.ToolTipProductMap.SetToolTip(Me.cmbLocation, "Team")
        '
        'cmbTeam
        '
        Me.cmbTeam.BackColor = System.Drawing.Color.Bisque
        Me.cmbTeam.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbTeam.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbTeam.ColumnNum = 4
        Me.cmbTeam.ColumnWidth = "174;0;0;0"
        Me.cmbTeam.DisplayMember = "Text"
        Me.cmbTeam.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTeam.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
        Me.cmbTeam.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbTeam.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbTeam.DropDownWidth = 174
        Me.cmbTeam.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbTeam.GridLineHorizontal = True
        Me.cmbTeam.GridLineVertical = True
        Me.cmbTeam.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbTeam.Location = New System.Drawing.Point(376, 16)
        Me.cmbTeam.ManagingFastMouseMoving = True
        Me.cmbTeam.ManagingFastMouseMovingInterval = 30
        Me.cmbTeam.Name = "cmbTeam"
        Me.cmbTeam.Size = New System.Drawing.Size(192, 21)
        Me.cmbTeam.TabIndex = 2
        Me.ToolTipProductMap.SetToolTip(Me.cmbTeam, "Team")
        '
        'cmbCompany
        '
        Me.cmbCompany.BackColor = System.Drawing.Color.Bisque
        Me.cmbCompany.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbCompany.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCompany.ColumnNum = 4
        Me.cmbCompany.ColumnWidth = "206;50;0;0"
        Me.cmbCompany.DisplayMember = "Text"
        Me.cmbCompany.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCompany.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
        Me.cmbCompany.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCompany.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbCompany.DropDownWidth = 206
        Me.cmbCompany.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCompany.GridLineHorizontal = True
        Me.cmbCompany.GridLineVertical = True
        Me.cmbCompany.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboBoxItem
        Me.cmbCompany.Location = New System.Drawing.Point(72, 16)
        Me.cmbCompany.ManagingFastMouseMoving = True
        Me.cmbCompany.ManagingFastMouseMovingInterval = 30
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Size = New System.Drawing.Size(256, 21)
        Me.cmbCompany.TabIndex = 1
        Me.ToolTipProductMap.SetToolTip(Me.cmbCompany, "Company Name")
        '
        'sstabMain
        '
        Me.sstabMain.Controls.Add(Me.sstabDetails)
        Me.sstabMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstabMain.Location = New System.Drawing.Point(5, 15)
        Me.sstabMain.Name = "sstabMain"
        Me.sstabMain.SelectedIndex = 0
        Me.sstabMain.Size = New System.Drawing.Size(1012, 577)
        Me.sstabMain.TabIndex = 2
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.flx)
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(1004, 551)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.cmbGRN)
        Me.GrpMain.Controls.Add(Me.Label4)
        Me.GrpMain.Controls.Add(Me.cmbViewType)
        Me.GrpMain.Controls.Add(Me.Label3)
        Me.GrpMain.Controls.Add(Me.cmbLocation)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.cmbTeam)
        Me.GrpMain.Controls.Add(Me.Label1)
        Me.GrpMain.Controls.Add(Me.cmbProd_Name)
        Me.GrpMain.Controls.Add(Me.cmdView)
        Me.GrpMain.Controls.Add(Me.ibisProdCategory)
        Me.GrpMain.Controls.Add(Me.cmbCompany)
        Me.GrpMain.Controls.Add(Me.lblDestination)
        Me.GrpMain.Location = New System.Drawing.Point(7, 5)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(993, 75)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(336, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Active"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(584, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Location"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(336, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Team"
        '
        'ibisProdCategory
        '
        Me.ibisProdCategory.AutoSize = True
        Me.ibisProdCategory.Location = New System.Drawing.Point(16, 46)
        Me.ibisProdCategory.Name = "ibisProdCategory"
        Me.ibisProdCategory.Size = New System.Drawing.Size(44, 13)
        Me.ibisProdCategory.TabIndex = 16
        Me.ibisProdCategory.Text = "Product"
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(16, 16)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(51, 13)
        Me.lblDestination.TabIndex = 8
        Me.lblDestination.Text = "Company"
        '
        'cmbGRN
        '
        Me.cmbGRN.Items.AddRange(New Object() {"YES", "NO"})
        Me.cmbGRN.Location = New System.Drawing.Point(496, 42)
        Me.cmbGRN.Name = "cmbGRN"
        Me.cmbGRN.Size = New System.Drawing.Size(72, 21)
        Me.cmbGRN.TabIndex = 6
        Me.ToolTipProductMap.SetToolTip(Me.cmbGRN, "Status")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(455, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "GRN"
        '
        'frmProductMapping
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.sstabMain)
        Me.Controls.Add(Me.GroupBox2)
        Me.KeyPreview = True
        Me.Name = "frmProductMapping"
        Me.Text = "Product Mapping"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.flx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstabMain.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents ibisProdCategory As System.Windows.Forms.Label
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents flx As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbProd_Name As IBISComboBox.IBISComboBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents cmbCompany As IBISComboBox.IBISComboBox
    Friend WithEvents cmbTeam As IBISComboBox.IBISComboBox
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents cmbViewType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGRN As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTipProductMap As System.Windows.Forms.ToolTip
End Class
