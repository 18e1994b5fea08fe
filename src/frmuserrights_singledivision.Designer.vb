<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserRights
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserRights))
        Me.tbUserRights = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.cmdShow = New System.Windows.Forms.Button
        Me.flxLocation = New AxMSFlexGridLib.AxMSFlexGrid
        Me.flxDiv = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.lblUserID = New System.Windows.Forms.Label
        Me.lblIsActive = New System.Windows.Forms.Label
        Me.txtCPwd = New System.Windows.Forms.TextBox
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.lblCpwd = New System.Windows.Forms.Label
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.lblPwd = New System.Windows.Forms.Label
        Me.lblUserlName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.tbList = New System.Windows.Forms.TabPage
        Me.flxList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.tbUserRights.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        CType(Me.flxLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flxDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbList.SuspendLayout()
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbUserRights
        '
        Me.tbUserRights.Controls.Add(Me.tbDetails)
        Me.tbUserRights.Controls.Add(Me.tbList)
        Me.tbUserRights.Location = New System.Drawing.Point(10, 3)
        Me.tbUserRights.Name = "tbUserRights"
        Me.tbUserRights.SelectedIndex = 0
        Me.tbUserRights.Size = New System.Drawing.Size(637, 555)
        Me.tbUserRights.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.Controls.Add(Me.cmdShow)
        Me.tbDetails.Controls.Add(Me.flxLocation)
        Me.tbDetails.Controls.Add(Me.flxDiv)
        Me.tbDetails.Controls.Add(Me.txtUserID)
        Me.tbDetails.Controls.Add(Me.lblUserID)
        Me.tbDetails.Controls.Add(Me.lblIsActive)
        Me.tbDetails.Controls.Add(Me.txtCPwd)
        Me.tbDetails.Controls.Add(Me.chkIsActive)
        Me.tbDetails.Controls.Add(Me.lblCpwd)
        Me.tbDetails.Controls.Add(Me.txtPwd)
        Me.tbDetails.Controls.Add(Me.lblPwd)
        Me.tbDetails.Controls.Add(Me.lblUserlName)
        Me.tbDetails.Controls.Add(Me.txtUserName)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(629, 529)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        Me.tbDetails.UseVisualStyleBackColor = True
        '
        'cmdShow
        '
        Me.cmdShow.Location = New System.Drawing.Point(230, 365)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.Size = New System.Drawing.Size(75, 23)
        Me.cmdShow.TabIndex = 80
        Me.cmdShow.Text = "....."
        Me.cmdShow.UseVisualStyleBackColor = True
        '
        'flxLocation
        '
        Me.flxLocation.Location = New System.Drawing.Point(9, 261)
        Me.flxLocation.Name = "flxLocation"
        Me.flxLocation.OcxState = CType(resources.GetObject("flxLocation.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxLocation.Size = New System.Drawing.Size(612, 262)
        Me.flxLocation.TabIndex = 79
        '
        'flxDiv
        '
        Me.flxDiv.Location = New System.Drawing.Point(8, 145)
        Me.flxDiv.Name = "flxDiv"
        Me.flxDiv.OcxState = CType(resources.GetObject("flxDiv.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxDiv.Size = New System.Drawing.Size(612, 110)
        Me.flxDiv.TabIndex = 78
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(103, 15)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(423, 20)
        Me.txtUserID.TabIndex = 57
        '
        'lblUserID
        '
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Location = New System.Drawing.Point(9, 22)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(43, 13)
        Me.lblUserID.TabIndex = 56
        Me.lblUserID.Text = "User ID"
        '
        'lblIsActive
        '
        Me.lblIsActive.AutoSize = True
        Me.lblIsActive.Location = New System.Drawing.Point(10, 121)
        Me.lblIsActive.Name = "lblIsActive"
        Me.lblIsActive.Size = New System.Drawing.Size(48, 13)
        Me.lblIsActive.TabIndex = 76
        Me.lblIsActive.Text = "Is Active"
        '
        'txtCPwd
        '
        Me.txtCPwd.Location = New System.Drawing.Point(104, 92)
        Me.txtCPwd.Name = "txtCPwd"
        Me.txtCPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCPwd.Size = New System.Drawing.Size(422, 20)
        Me.txtCPwd.TabIndex = 75
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIsActive.Location = New System.Drawing.Point(104, 121)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(15, 14)
        Me.chkIsActive.TabIndex = 77
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'lblCpwd
        '
        Me.lblCpwd.AutoSize = True
        Me.lblCpwd.Location = New System.Drawing.Point(10, 99)
        Me.lblCpwd.Name = "lblCpwd"
        Me.lblCpwd.Size = New System.Drawing.Size(91, 13)
        Me.lblCpwd.TabIndex = 74
        Me.lblCpwd.Text = "Confirm Password"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(104, 66)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(422, 20)
        Me.txtPwd.TabIndex = 73
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Location = New System.Drawing.Point(10, 73)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(53, 13)
        Me.lblPwd.TabIndex = 72
        Me.lblPwd.Text = "Password"
        '
        'lblUserlName
        '
        Me.lblUserlName.AutoSize = True
        Me.lblUserlName.Location = New System.Drawing.Point(10, 48)
        Me.lblUserlName.Name = "lblUserlName"
        Me.lblUserlName.Size = New System.Drawing.Size(60, 13)
        Me.lblUserlName.TabIndex = 64
        Me.lblUserlName.Text = "User Name"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(103, 41)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(423, 20)
        Me.txtUserName.TabIndex = 65
        '
        'tbList
        '
        Me.tbList.Controls.Add(Me.flxList)
        Me.tbList.Location = New System.Drawing.Point(4, 22)
        Me.tbList.Name = "tbList"
        Me.tbList.Padding = New System.Windows.Forms.Padding(3)
        Me.tbList.Size = New System.Drawing.Size(629, 529)
        Me.tbList.TabIndex = 1
        Me.tbList.Text = "List"
        Me.tbList.UseVisualStyleBackColor = True
        '
        'flxList
        '
        Me.flxList.Location = New System.Drawing.Point(6, 6)
        Me.flxList.Name = "flxList"
        Me.flxList.OcxState = CType(resources.GetObject("flxList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxList.Size = New System.Drawing.Size(613, 517)
        Me.flxList.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdPrint)
        Me.GroupBox3.Controls.Add(Me.cmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdEdit)
        Me.GroupBox3.Controls.Add(Me.cmdAdd)
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 560)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(539, 43)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(503, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(21, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(476, 12)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(21, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(449, 12)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(21, 24)
        Me.cmdFind.TabIndex = 5
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(421, 12)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(21, 24)
        Me.CmdSave.TabIndex = 4
        '
        'CmdDelete
        '
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(394, 12)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(21, 24)
        Me.CmdDelete.TabIndex = 3
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(367, 12)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(21, 24)
        Me.CmdEdit.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(340, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(21, 24)
        Me.cmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(264, 20)
        Me.txtInformation.TabIndex = 0
        Me.txtInformation.TabStop = False
        '
        'frmUserRights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 604)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.tbUserRights)
        Me.Name = "frmUserRights"
        Me.Text = "frmUserRights"
        Me.tbUserRights.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.tbDetails.PerformLayout()
        CType(Me.flxLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flxDiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbList.ResumeLayout(False)
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbUserRights As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbList As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents lblUserID As System.Windows.Forms.Label
    Friend WithEvents lblIsActive As System.Windows.Forms.Label
    Friend WithEvents txtCPwd As System.Windows.Forms.TextBox
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblCpwd As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents lblUserlName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents flxDiv As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents flxLocation As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents flxList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdShow As System.Windows.Forms.Button
End Class
