<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmApprovalMatrix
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLOB = New System.Windows.Forms.Label
        Me.cmbLOB = New System.Windows.Forms.ComboBox
        Me.lblDocType = New System.Windows.Forms.Label
        Me.cmbDocType = New System.Windows.Forms.ComboBox
        Me.lblSubDocType = New System.Windows.Forms.Label
        Me.cmbDocSubType = New System.Windows.Forms.ComboBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.cmdView = New System.Windows.Forms.Button
        Me.lblUser = New System.Windows.Forms.Label
        Me.cmbUser = New System.Windows.Forms.ComboBox
        Me.cmdAddLevel = New System.Windows.Forms.Button
        Me.cmdRemoveLevel = New System.Windows.Forms.Button
        Me.dgMatrix = New System.Windows.Forms.DataGridView
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        CType(Me.dgMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLOB
        '
        Me.lblLOB.Location = New System.Drawing.Point(12, 15)
        Me.lblLOB.Name = "lblLOB"
        Me.lblLOB.Size = New System.Drawing.Size(110, 20)
        Me.lblLOB.Text = "Team :"
        '
        'cmbLOB
        '
        Me.cmbLOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLOB.Location = New System.Drawing.Point(128, 12)
        Me.cmbLOB.Name = "cmbLOB"
        Me.cmbLOB.Size = New System.Drawing.Size(250, 21)
        Me.cmbLOB.TabIndex = 0
        '
        'lblDocType
        '
        Me.lblDocType.Location = New System.Drawing.Point(12, 42)
        Me.lblDocType.Name = "lblDocType"
        Me.lblDocType.Size = New System.Drawing.Size(110, 20)
        Me.lblDocType.Text = "Document Type :"
        '
        'cmbDocType
        '
        Me.cmbDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDocType.Location = New System.Drawing.Point(128, 39)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(250, 21)
        Me.cmbDocType.TabIndex = 1
        '
        'lblSubDocType
        '
        Me.lblSubDocType.Location = New System.Drawing.Point(12, 69)
        Me.lblSubDocType.Name = "lblSubDocType"
        Me.lblSubDocType.Size = New System.Drawing.Size(110, 20)
        Me.lblSubDocType.Text = "Doc Sub Type :"
        '
        'cmbDocSubType
        '
        Me.cmbDocSubType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDocSubType.Location = New System.Drawing.Point(128, 66)
        Me.cmbDocSubType.Name = "cmbDocSubType"
        Me.cmbDocSubType.Size = New System.Drawing.Size(250, 21)
        Me.cmbDocSubType.TabIndex = 2
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(12, 96)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(110, 20)
        Me.lblLocation.Text = "Location :"
        '
        'cmbLocation
        '
        Me.cmbLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocation.Location = New System.Drawing.Point(128, 93)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(250, 21)
        Me.cmbLocation.TabIndex = 3
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(390, 91)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(75, 25)
        Me.cmdView.TabIndex = 4
        Me.cmdView.Text = "&View"
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(12, 131)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(110, 20)
        Me.lblUser.Text = "Approver :"
        '
        'cmbUser
        '
        Me.cmbUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUser.Location = New System.Drawing.Point(128, 128)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Size = New System.Drawing.Size(250, 21)
        Me.cmbUser.TabIndex = 5
        '
        'cmdAddLevel
        '
        Me.cmdAddLevel.Location = New System.Drawing.Point(390, 126)
        Me.cmdAddLevel.Name = "cmdAddLevel"
        Me.cmdAddLevel.Size = New System.Drawing.Size(90, 25)
        Me.cmdAddLevel.TabIndex = 6
        Me.cmdAddLevel.Text = "&Add Level"
        '
        'cmdRemoveLevel
        '
        Me.cmdRemoveLevel.Location = New System.Drawing.Point(486, 126)
        Me.cmdRemoveLevel.Name = "cmdRemoveLevel"
        Me.cmdRemoveLevel.Size = New System.Drawing.Size(110, 25)
        Me.cmdRemoveLevel.TabIndex = 7
        Me.cmdRemoveLevel.Text = "&Remove Level"
        '
        'dgMatrix
        '
        Me.dgMatrix.AllowUserToAddRows = False
        Me.dgMatrix.AllowUserToDeleteRows = False
        Me.dgMatrix.ReadOnly = True
        Me.dgMatrix.Location = New System.Drawing.Point(12, 160)
        Me.dgMatrix.Name = "dgMatrix"
        Me.dgMatrix.Size = New System.Drawing.Size(584, 200)
        Me.dgMatrix.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(440, 370)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&Save"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(521, 370)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "&Close"
        '
        'FrmApprovalMatrix
        '
        Me.ClientSize = New System.Drawing.Size(610, 405)
        Me.Controls.Add(Me.lblLOB)
        Me.Controls.Add(Me.cmbLOB)
        Me.Controls.Add(Me.lblDocType)
        Me.Controls.Add(Me.cmbDocType)
        Me.Controls.Add(Me.lblSubDocType)
        Me.Controls.Add(Me.cmbDocSubType)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.cmbLocation)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.cmbUser)
        Me.Controls.Add(Me.cmdAddLevel)
        Me.Controls.Add(Me.cmdRemoveLevel)
        Me.Controls.Add(Me.dgMatrix)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmApprovalMatrix"
        Me.Text = "Approval Matrix"
        CType(Me.dgMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblLOB As System.Windows.Forms.Label
    Friend WithEvents cmbLOB As System.Windows.Forms.ComboBox
    Friend WithEvents lblDocType As System.Windows.Forms.Label
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubDocType As System.Windows.Forms.Label
    Friend WithEvents cmbDocSubType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmbUser As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddLevel As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveLevel As System.Windows.Forms.Button
    Friend WithEvents dgMatrix As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
