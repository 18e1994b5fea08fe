<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoadPermit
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

    Friend WithEvents tabRoadPermit As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblPermitNo As System.Windows.Forms.Label
    Friend WithEvents txtPermitNo As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents cmbState As IBISComboBox.IBISComboBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents flxList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabRoadPermit = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.lblPermitNo = New System.Windows.Forms.Label
        Me.txtPermitNo = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.cmbState = New IBISComboBox.IBISComboBox
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.flxList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.tabRoadPermit.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.sstabList.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabRoadPermit
        '
        Me.tabRoadPermit.Controls.Add(Me.sstabDetails)
        Me.tabRoadPermit.Controls.Add(Me.sstabList)
        Me.tabRoadPermit.Location = New System.Drawing.Point(8, 8)
        Me.tabRoadPermit.Name = "tabRoadPermit"
        Me.tabRoadPermit.SelectedIndex = 0
        Me.tabRoadPermit.Size = New System.Drawing.Size(560, 320)
        Me.tabRoadPermit.TabIndex = 0
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(552, 294)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.lblPermitNo)
        Me.GrpMain.Controls.Add(Me.txtPermitNo)
        Me.GrpMain.Controls.Add(Me.lblState)
        Me.GrpMain.Controls.Add(Me.cmbState)
        Me.GrpMain.Controls.Add(Me.chkActive)
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(548, 290)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'lblPermitNo
        '
        Me.lblPermitNo.AutoSize = True
        Me.lblPermitNo.Location = New System.Drawing.Point(40, 96)
        Me.lblPermitNo.Name = "lblPermitNo"
        Me.lblPermitNo.Size = New System.Drawing.Size(81, 13)
        Me.lblPermitNo.Text = "Permit Number"
        '
        'txtPermitNo
        '
        Me.txtPermitNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPermitNo.Location = New System.Drawing.Point(144, 96)
        Me.txtPermitNo.MaxLength = 30
        Me.txtPermitNo.Name = "txtPermitNo"
        Me.txtPermitNo.Size = New System.Drawing.Size(200, 20)
        Me.txtPermitNo.TabIndex = 1
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(40, 124)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(32, 13)
        Me.lblState.Text = "State"
        '
        'cmbState
        '
        Me.cmbState.Location = New System.Drawing.Point(144, 124)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(200, 21)
        Me.cmbState.TabIndex = 2
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(144, 154)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 3
        Me.chkActive.Text = "Active"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxList)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(552, 294)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        '
        'flxList
        '
        Me.flxList.Location = New System.Drawing.Point(0, 4)
        Me.flxList.Name = "flxList"
        Me.flxList.Size = New System.Drawing.Size(548, 286)
        Me.flxList.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 330)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(560, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(176, 20)
        Me.txtInformation.TabStop = False
        Me.txtInformation.Text = "Road Permit Master"
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(192, 14)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(58, 24)
        Me.CmdAdd.TabIndex = 10
        Me.CmdAdd.Text = "&Add"
        '
        'CmdEdit
        '
        Me.CmdEdit.Location = New System.Drawing.Point(252, 14)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(58, 24)
        Me.CmdEdit.TabIndex = 11
        Me.CmdEdit.Text = "&Edit"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(312, 14)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(58, 24)
        Me.CmdDelete.TabIndex = 12
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(372, 14)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(58, 24)
        Me.CmdSave.TabIndex = 13
        Me.CmdSave.Text = "&Save"
        '
        'CmdFind
        '
        Me.CmdFind.Location = New System.Drawing.Point(432, 14)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(58, 24)
        Me.CmdFind.TabIndex = 14
        Me.CmdFind.Text = "&Find"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(492, 14)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(60, 24)
        Me.CmdCancel.TabIndex = 15
        Me.CmdCancel.Text = "&Cancel"
        '
        'frmRoadPermit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(576, 386)
        Me.Controls.Add(Me.tabRoadPermit)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoadPermit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Road Permit Master"
        Me.tabRoadPermit.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
