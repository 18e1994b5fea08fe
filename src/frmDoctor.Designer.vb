<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoctor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoctor))
Me.tabDoctor = New System.Windows.Forms.TabControl()
Me.tbDetails = New System.Windows.Forms.TabPage()
Me.GroupBox3 = New System.Windows.Forms.GroupBox()
Me.chkListCustomer = New System.Windows.Forms.ListView()
Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.chkStatus = New System.Windows.Forms.CheckBox()
Me.lblActive = New System.Windows.Forms.Label()
Me.lblFax = New System.Windows.Forms.Label()
Me.txtFax = New System.Windows.Forms.TextBox()
Me.lblemail = New System.Windows.Forms.Label()
Me.txtEmail = New System.Windows.Forms.TextBox()
Me.lblPin = New System.Windows.Forms.Label()
Me.txtPin = New System.Windows.Forms.TextBox()
Me.lblCity = New System.Windows.Forms.Label()
Me.txtCity = New System.Windows.Forms.TextBox()
Me.lblPhone = New System.Windows.Forms.Label()
Me.txtPhone = New System.Windows.Forms.TextBox()
Me.lblcode = New System.Windows.Forms.Label()
Me.txtCode = New System.Windows.Forms.TextBox()
Me.lblAddress2 = New System.Windows.Forms.Label()
Me.txtAddress2 = New System.Windows.Forms.TextBox()
Me.lblAddress1 = New System.Windows.Forms.Label()
Me.txtAddress1 = New System.Windows.Forms.TextBox()
Me.lblDoctor = New System.Windows.Forms.Label()
Me.cmbState = New IBISComboBox.IBISComboBox()
Me.lblState = New System.Windows.Forms.Label()
Me.txtName = New System.Windows.Forms.TextBox()
Me.cmdGetCustomers = New System.Windows.Forms.Button()
Me.CmbCustomer = New IBISComboBox.IBISComboBox()
Me.lblCustomer = New System.Windows.Forms.Label()
Me.CmbLocation = New IBISComboBox.IBISComboBox()
Me.lblLocation = New System.Windows.Forms.Label()
Me.tbList = New System.Windows.Forms.TabPage()
Me.lblSearchCriteria = New System.Windows.Forms.Label()
Me.lblSearch = New System.Windows.Forms.Label()
Me.flxDoctorList = New AxMSFlexGridLib.AxMSFlexGrid()
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.CmdDelete = New System.Windows.Forms.Button()
Me.CmdCancel = New System.Windows.Forms.Button()
Me.CmdFind = New System.Windows.Forms.Button()
Me.CmdSave = New System.Windows.Forms.Button()
Me.CmdEdit = New System.Windows.Forms.Button()
Me.CmdAdd = New System.Windows.Forms.Button()
Me.txtInformation = New System.Windows.Forms.TextBox()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.tabDoctor.SuspendLayout
Me.tbDetails.SuspendLayout
Me.GroupBox3.SuspendLayout
Me.tbList.SuspendLayout
CType(Me.flxDoctorList,System.ComponentModel.ISupportInitialize).BeginInit
Me.GroupBox2.SuspendLayout
Me.SuspendLayout
'
'tabDoctor
'
Me.tabDoctor.Controls.Add(Me.tbDetails)
Me.tabDoctor.Controls.Add(Me.tbList)
resources.ApplyResources(Me.tabDoctor, "tabDoctor")
Me.tabDoctor.Name = "tabDoctor"
Me.tabDoctor.SelectedIndex = 0
'
'tbDetails
'
Me.tbDetails.Controls.Add(Me.GroupBox3)
resources.ApplyResources(Me.tbDetails, "tbDetails")
Me.tbDetails.Name = "tbDetails"
Me.tbDetails.UseVisualStyleBackColor = true
'
'GroupBox3
'
Me.GroupBox3.Controls.Add(Me.chkListCustomer)
Me.GroupBox3.Controls.Add(Me.chkStatus)
Me.GroupBox3.Controls.Add(Me.lblActive)
Me.GroupBox3.Controls.Add(Me.lblFax)
Me.GroupBox3.Controls.Add(Me.txtFax)
Me.GroupBox3.Controls.Add(Me.lblemail)
Me.GroupBox3.Controls.Add(Me.txtEmail)
Me.GroupBox3.Controls.Add(Me.lblPin)
Me.GroupBox3.Controls.Add(Me.txtPin)
Me.GroupBox3.Controls.Add(Me.lblCity)
Me.GroupBox3.Controls.Add(Me.txtCity)
Me.GroupBox3.Controls.Add(Me.lblPhone)
Me.GroupBox3.Controls.Add(Me.txtPhone)
Me.GroupBox3.Controls.Add(Me.lblcode)
Me.GroupBox3.Controls.Add(Me.txtCode)
Me.GroupBox3.Controls.Add(Me.lblAddress2)
Me.GroupBox3.Controls.Add(Me.txtAddress2)
Me.GroupBox3.Controls.Add(Me.lblAddress1)
Me.GroupBox3.Controls.Add(Me.txtAddress1)
Me.GroupBox3.Controls.Add(Me.lblDoctor)
Me.GroupBox3.Controls.Add(Me.cmbState)
Me.GroupBox3.Controls.Add(Me.lblState)
Me.GroupBox3.Controls.Add(Me.txtName)
Me.GroupBox3.Controls.Add(Me.cmdGetCustomers)
Me.GroupBox3.Controls.Add(Me.CmbCustomer)
Me.GroupBox3.Controls.Add(Me.lblCustomer)
Me.GroupBox3.Controls.Add(Me.CmbLocation)
Me.GroupBox3.Controls.Add(Me.lblLocation)
resources.ApplyResources(Me.GroupBox3, "GroupBox3")
Me.GroupBox3.Name = "GroupBox3"
Me.GroupBox3.TabStop = false
'
'chkListCustomer
'
Me.chkListCustomer.CheckBoxes = true
Me.chkListCustomer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
Me.chkListCustomer.FullRowSelect = true
Me.chkListCustomer.GridLines = true
resources.ApplyResources(Me.chkListCustomer, "chkListCustomer")
Me.chkListCustomer.MultiSelect = false
Me.chkListCustomer.Name = "chkListCustomer"
Me.chkListCustomer.UseCompatibleStateImageBehavior = false
Me.chkListCustomer.View = System.Windows.Forms.View.Details
'
'ColumnHeader1
'
resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
'
'ColumnHeader2
'
resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
'
'ColumnHeader3
'
resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
'
'chkStatus
'
resources.ApplyResources(Me.chkStatus, "chkStatus")
Me.chkStatus.Name = "chkStatus"
Me.chkStatus.UseVisualStyleBackColor = true
'
'lblActive
'
resources.ApplyResources(Me.lblActive, "lblActive")
Me.lblActive.Name = "lblActive"
'
'lblFax
'
resources.ApplyResources(Me.lblFax, "lblFax")
Me.lblFax.Name = "lblFax"
'
'txtFax
'
Me.txtFax.BackColor = System.Drawing.Color.Snow
resources.ApplyResources(Me.txtFax, "txtFax")
Me.txtFax.Name = "txtFax"
'
'lblemail
'
resources.ApplyResources(Me.lblemail, "lblemail")
Me.lblemail.Name = "lblemail"
'
'txtEmail
'
Me.txtEmail.BackColor = System.Drawing.Color.Snow
resources.ApplyResources(Me.txtEmail, "txtEmail")
Me.txtEmail.Name = "txtEmail"
'
'lblPin
'
resources.ApplyResources(Me.lblPin, "lblPin")
Me.lblPin.Name = "lblPin"
'
'txtPin
'
Me.txtPin.BackColor = System.Drawing.Color.Bisque
resources.ApplyResources(Me.txtPin, "txtPin")
Me.txtPin.Name = "txtPin"
'
'lblCity
'
resources.ApplyResources(Me.lblCity, "lblCity")
Me.lblCity.Name = "lblCity"
'
'txtCity
'
Me.txtCity.BackColor = System.Drawing.Color.Bisque
resources.ApplyResources(Me.txtCity, "txtCity")
Me.txtCity.Name = "txtCity"
'
'lblPhone
'
resources.ApplyResources(Me.lblPhone, "lblPhone")
Me.lblPhone.Name = "lblPhone"
'
'txtPhone
'
Me.txtPhone.BackColor = System.Drawing.Color.Snow
resources.ApplyResources(Me.txtPhone, "txtPhone")
Me.txtPhone.Name = "txtPhone"
'
'lblcode
'
resources.ApplyResources(Me.lblcode, "lblcode")
Me.lblcode.Name = "lblcode"
'
'txtCode
'
Me.txtCode.BackColor = System.Drawing.Color.Bisque
resources.ApplyResources(Me.txtCode, "txtCode")
Me.txtCode.Name = "txtCode"
'
'lblAddress2
'
resources.ApplyResources(Me.lblAddress2, "lblAddress2")
Me.lblAddress2.Name = "lblAddress2"
'
'txtAddress2
'
Me.txtAddress2.BackColor = System.Drawing.Color.Snow
resources.ApplyResources(Me.txtAddress2, "txtAddress2")
Me.txtAddress2.Name = "txtAddress2"
'
'lblAddress1
'
resources.ApplyResources(Me.lblAddress1, "lblAddress1")
Me.lblAddress1.Name = "lblAddress1"
'
'txtAddress1
'
Me.txtAddress1.BackColor = System.Drawing.Color.Bisque
resources.ApplyResources(Me.txtAddress1, "txtAddress1")
Me.txtAddress1.Name = "txtAddress1"
'
'lblDoctor
'
resources.ApplyResources(Me.lblDoctor, "lblDoctor")
Me.lblDoctor.Name = "lblDoctor"
'
'cmbState
'
Me.cmbState.BackColor = System.Drawing.Color.Bisque
Me.cmbState.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
Me.cmbState.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
Me.cmbState.ColumnNum = 3
Me.cmbState.ColumnWidth = "350;1;0"
Me.cmbState.DisplayMember = "Text"
Me.cmbState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
Me.cmbState.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
Me.cmbState.DropDownForeColor = System.Drawing.Color.Black
Me.cmbState.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
Me.cmbState.DropDownWidth = 300
Me.cmbState.GridLineColor = System.Drawing.Color.LightGray
Me.cmbState.GridLineHorizontal = false
Me.cmbState.GridLineVertical = false
Me.cmbState.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
resources.ApplyResources(Me.cmbState, "cmbState")
Me.cmbState.ManagingFastMouseMoving = true
Me.cmbState.ManagingFastMouseMovingInterval = 30
Me.cmbState.Name = "cmbState"
'
'lblState
'
resources.ApplyResources(Me.lblState, "lblState")
Me.lblState.Name = "lblState"
'
'txtName
'
Me.txtName.BackColor = System.Drawing.Color.Bisque
resources.ApplyResources(Me.txtName, "txtName")
Me.txtName.Name = "txtName"
'
'cmdGetCustomers
'
resources.ApplyResources(Me.cmdGetCustomers, "cmdGetCustomers")
Me.cmdGetCustomers.Name = "cmdGetCustomers"
'
'CmbCustomer
'
Me.CmbCustomer.BackColor = System.Drawing.Color.White
Me.CmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
Me.CmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
Me.CmbCustomer.ColumnNum = 3
Me.CmbCustomer.ColumnWidth = "300;100;0"
Me.CmbCustomer.DisplayMember = "Text"
Me.CmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
Me.CmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
Me.CmbCustomer.DropDownForeColor = System.Drawing.Color.Black
Me.CmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
Me.CmbCustomer.DropDownWidth = 400
Me.CmbCustomer.GridLineColor = System.Drawing.Color.LightGray
Me.CmbCustomer.GridLineHorizontal = false
Me.CmbCustomer.GridLineVertical = false
Me.CmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
resources.ApplyResources(Me.CmbCustomer, "CmbCustomer")
Me.CmbCustomer.ManagingFastMouseMoving = true
Me.CmbCustomer.ManagingFastMouseMovingInterval = 30
Me.CmbCustomer.Name = "CmbCustomer"
'
'lblCustomer
'
resources.ApplyResources(Me.lblCustomer, "lblCustomer")
Me.lblCustomer.Name = "lblCustomer"
'
'CmbLocation
'
Me.CmbLocation.BackColor = System.Drawing.Color.Bisque
Me.CmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
Me.CmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
Me.CmbLocation.ColumnNum = 2
Me.CmbLocation.ColumnWidth = "400;1"
Me.CmbLocation.DisplayMember = "Text"
Me.CmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
Me.CmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193,Byte),Integer), CType(CType(210,Byte),Integer), CType(CType(238,Byte),Integer))
Me.CmbLocation.DropDownForeColor = System.Drawing.Color.Black
Me.CmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
Me.CmbLocation.DropDownWidth = 350
Me.CmbLocation.GridLineColor = System.Drawing.Color.LightGray
Me.CmbLocation.GridLineHorizontal = false
Me.CmbLocation.GridLineVertical = false
Me.CmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
resources.ApplyResources(Me.CmbLocation, "CmbLocation")
Me.CmbLocation.ManagingFastMouseMoving = true
Me.CmbLocation.ManagingFastMouseMovingInterval = 30
Me.CmbLocation.Name = "CmbLocation"
'
'lblLocation
'
resources.ApplyResources(Me.lblLocation, "lblLocation")
Me.lblLocation.Name = "lblLocation"
'
'tbList
'
Me.tbList.Controls.Add(Me.lblSearchCriteria)
Me.tbList.Controls.Add(Me.lblSearch)
Me.tbList.Controls.Add(Me.flxDoctorList)
resources.ApplyResources(Me.tbList, "tbList")
Me.tbList.Name = "tbList"
Me.tbList.UseVisualStyleBackColor = true
'
'lblSearchCriteria
'
resources.ApplyResources(Me.lblSearchCriteria, "lblSearchCriteria")
Me.lblSearchCriteria.Name = "lblSearchCriteria"
'
'lblSearch
'
resources.ApplyResources(Me.lblSearch, "lblSearch")
Me.lblSearch.Name = "lblSearch"
'
'flxDoctorList
'
resources.ApplyResources(Me.flxDoctorList, "flxDoctorList")
Me.flxDoctorList.Name = "flxDoctorList"
Me.flxDoctorList.OcxState = CType(resources.GetObject("flxDoctorList.OcxState"),System.Windows.Forms.AxHost.State)
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.CmdDelete)
Me.GroupBox2.Controls.Add(Me.CmdCancel)
Me.GroupBox2.Controls.Add(Me.CmdFind)
Me.GroupBox2.Controls.Add(Me.CmdSave)
Me.GroupBox2.Controls.Add(Me.CmdEdit)
Me.GroupBox2.Controls.Add(Me.CmdAdd)
Me.GroupBox2.Controls.Add(Me.txtInformation)
resources.ApplyResources(Me.GroupBox2, "GroupBox2")
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.TabStop = false
'
'CmdDelete
'
resources.ApplyResources(Me.CmdDelete, "CmdDelete")
Me.CmdDelete.Name = "CmdDelete"
'
'CmdCancel
'
resources.ApplyResources(Me.CmdCancel, "CmdCancel")
Me.CmdCancel.Name = "CmdCancel"
'
'CmdFind
'
resources.ApplyResources(Me.CmdFind, "CmdFind")
Me.CmdFind.Name = "CmdFind"
'
'CmdSave
'
resources.ApplyResources(Me.CmdSave, "CmdSave")
Me.CmdSave.Name = "CmdSave"
'
'CmdEdit
'
resources.ApplyResources(Me.CmdEdit, "CmdEdit")
Me.CmdEdit.Name = "CmdEdit"
'
'CmdAdd
'
resources.ApplyResources(Me.CmdAdd, "CmdAdd")
Me.CmdAdd.Name = "CmdAdd"
'
'txtInformation
'
Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
resources.ApplyResources(Me.txtInformation, "txtInformation")
Me.txtInformation.Name = "txtInformation"
Me.txtInformation.ReadOnly = true
'
'frmDoctor
'
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
resources.ApplyResources(Me, "$this")
Me.Controls.Add(Me.GroupBox2)
Me.Controls.Add(Me.tabDoctor)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.KeyPreview = true
Me.MaximizeBox = false
Me.MinimizeBox = false
Me.Name = "frmDoctor"
Me.tabDoctor.ResumeLayout(false)
Me.tbDetails.ResumeLayout(false)
Me.GroupBox3.ResumeLayout(false)
Me.GroupBox3.PerformLayout
Me.tbList.ResumeLayout(false)
Me.tbList.PerformLayout
CType(Me.flxDoctorList,System.ComponentModel.ISupportInitialize).EndInit
Me.GroupBox2.ResumeLayout(false)
Me.GroupBox2.PerformLayout
Me.ResumeLayout(false)

End Sub
    Friend WithEvents tabDoctor As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbList As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents flxDoctorList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdGetCustomers As System.Windows.Forms.Button
    Friend WithEvents CmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents CmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress1 As System.Windows.Forms.Label
    Friend WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDoctor As System.Windows.Forms.Label
    Friend WithEvents cmbState As IBISComboBox.IBISComboBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblAddress2 As System.Windows.Forms.Label
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents lblcode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents lblActive As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblemail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblPin As System.Windows.Forms.Label
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents chkListCustomer As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
End Class
