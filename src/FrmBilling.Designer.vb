<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBilling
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

    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblDocNo As System.Windows.Forms.Label
    Friend WithEvents LblAccNo As System.Windows.Forms.Label
    Friend WithEvents GrpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblUCPVal As System.Windows.Forms.Label
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents FgrEle As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents LblUCP As System.Windows.Forms.Label
    Friend WithEvents LblDoc As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents LblAuto As System.Windows.Forms.Label
    Friend WithEvents LblUserColor As System.Windows.Forms.Label
    Friend WithEvents LblAutoColor As System.Windows.Forms.Label
    Friend WithEvents LblDocDesc As System.Windows.Forms.Label
    Friend WithEvents TxtEle As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBilling))
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.LblDocDesc = New System.Windows.Forms.Label
        Me.LblAccNo = New System.Windows.Forms.Label
        Me.LblDocNo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblDoc = New System.Windows.Forms.Label
        Me.GrpStatus = New System.Windows.Forms.GroupBox
        Me.LblUser = New System.Windows.Forms.Label
        Me.LblAuto = New System.Windows.Forms.Label
        Me.LblUserColor = New System.Windows.Forms.Label
        Me.LblAutoColor = New System.Windows.Forms.Label
        Me.FgrEle = New AxMSFlexGridLib.AxMSFlexGrid
        Me.lblUCPVal = New System.Windows.Forms.Label
        Me.LblUCP = New System.Windows.Forms.Label
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.TxtEle = New System.Windows.Forms.TextBox
        Me.GrpMain.SuspendLayout()
        Me.GrpStatus.SuspendLayout()
        CType(Me.FgrEle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpMain
        '
        Me.GrpMain.Controls.Add(Me.LblDocDesc)
        Me.GrpMain.Controls.Add(Me.LblAccNo)
        Me.GrpMain.Controls.Add(Me.LblDocNo)
        Me.GrpMain.Controls.Add(Me.Label2)
        Me.GrpMain.Controls.Add(Me.LblDoc)
        Me.GrpMain.Location = New System.Drawing.Point(3, -1)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(408, 65)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'LblDocDesc
        '
        Me.LblDocDesc.AutoSize = True
        Me.LblDocDesc.Location = New System.Drawing.Point(72, 40)
        Me.LblDocDesc.Name = "LblDocDesc"
        Me.LblDocDesc.Size = New System.Drawing.Size(0, 13)
        Me.LblDocDesc.TabIndex = 4
        '
        'LblAccNo
        '
        Me.LblAccNo.AutoSize = True
        Me.LblAccNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAccNo.Location = New System.Drawing.Point(72, 42)
        Me.LblAccNo.Name = "LblAccNo"
        Me.LblAccNo.Size = New System.Drawing.Size(0, 13)
        Me.LblAccNo.TabIndex = 3
        '
        'LblDocNo
        '
        Me.LblDocNo.AutoSize = True
        Me.LblDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDocNo.Location = New System.Drawing.Point(72, 16)
        Me.LblDocNo.Name = "LblDocNo"
        Me.LblDocNo.Size = New System.Drawing.Size(0, 13)
        Me.LblDocNo.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Customer"
        '
        'LblDoc
        '
        Me.LblDoc.Location = New System.Drawing.Point(8, 19)
        Me.LblDoc.Name = "LblDoc"
        Me.LblDoc.Size = New System.Drawing.Size(56, 13)
        Me.LblDoc.TabIndex = 0
        Me.LblDoc.Text = "Order No"
        '
        'GrpStatus
        '
        Me.GrpStatus.Controls.Add(Me.LblUser)
        Me.GrpStatus.Controls.Add(Me.LblAuto)
        Me.GrpStatus.Controls.Add(Me.LblUserColor)
        Me.GrpStatus.Controls.Add(Me.LblAutoColor)
        Me.GrpStatus.Location = New System.Drawing.Point(416, -1)
        Me.GrpStatus.Name = "GrpStatus"
        Me.GrpStatus.Size = New System.Drawing.Size(112, 65)
        Me.GrpStatus.TabIndex = 1
        Me.GrpStatus.TabStop = False
        '
        'LblUser
        '
        Me.LblUser.AutoSize = True
        Me.LblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUser.Location = New System.Drawing.Point(40, 36)
        Me.LblUser.Name = "LblUser"
        Me.LblUser.Size = New System.Drawing.Size(66, 13)
        Me.LblUser.TabIndex = 7
        Me.LblUser.Text = "User Entry"
        '
        'LblAuto
        '
        Me.LblAuto.AutoSize = True
        Me.LblAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAuto.Location = New System.Drawing.Point(40, 15)
        Me.LblAuto.Name = "LblAuto"
        Me.LblAuto.Size = New System.Drawing.Size(33, 13)
        Me.LblAuto.TabIndex = 6
        Me.LblAuto.Text = "Auto"
        '
        'LblUserColor
        '
        Me.LblUserColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblUserColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblUserColor.Location = New System.Drawing.Point(4, 35)
        Me.LblUserColor.Name = "LblUserColor"
        Me.LblUserColor.Size = New System.Drawing.Size(20, 20)
        Me.LblUserColor.TabIndex = 5
        '
        'LblAutoColor
        '
        Me.LblAutoColor.BackColor = System.Drawing.Color.Bisque
        Me.LblAutoColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAutoColor.ForeColor = System.Drawing.Color.Bisque
        Me.LblAutoColor.Location = New System.Drawing.Point(4, 13)
        Me.LblAutoColor.Name = "LblAutoColor"
        Me.LblAutoColor.Size = New System.Drawing.Size(20, 19)
        Me.LblAutoColor.TabIndex = 4
        '
        'FgrEle
        '
        Me.FgrEle.Location = New System.Drawing.Point(4, 65)
        Me.FgrEle.Name = "FgrEle"
        Me.FgrEle.OcxState = CType(resources.GetObject("FgrEle.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgrEle.Size = New System.Drawing.Size(525, 263)
        Me.FgrEle.TabIndex = 2
        '
        'lblUCPVal
        '
        Me.lblUCPVal.AutoSize = True
        Me.lblUCPVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUCPVal.Location = New System.Drawing.Point(130, 333)
        Me.lblUCPVal.Name = "lblUCPVal"
        Me.lblUCPVal.Size = New System.Drawing.Size(63, 13)
        Me.lblUCPVal.TabIndex = 5
        Me.lblUCPVal.Text = "lblUCPVal"
        Me.lblUCPVal.Visible = False
        '
        'LblUCP
        '
        Me.LblUCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUCP.Location = New System.Drawing.Point(8, 331)
        Me.LblUCP.Name = "LblUCP"
        Me.LblUCP.Size = New System.Drawing.Size(126, 20)
        Me.LblUCP.TabIndex = 4
        Me.LblUCP.Text = "UCP Product Value : "
        Me.LblUCP.Visible = False
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(208, 344)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(72, 24)
        Me.CmdOK.TabIndex = 6
        Me.CmdOK.Text = "&OK"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(280, 344)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.CmdCancel.TabIndex = 7
        Me.CmdCancel.Text = "&Cancel"
        '
        'TxtEle
        '
        Me.TxtEle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtEle.Location = New System.Drawing.Point(328, 96)
        Me.TxtEle.Name = "TxtEle"
        Me.TxtEle.Size = New System.Drawing.Size(80, 20)
        Me.TxtEle.TabIndex = 8
        '
        'FrmBilling
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 381)
        Me.Controls.Add(Me.TxtEle)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.lblUCPVal)
        Me.Controls.Add(Me.LblUCP)
        Me.Controls.Add(Me.FgrEle)
        Me.Controls.Add(Me.GrpStatus)
        Me.Controls.Add(Me.GrpMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBilling"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Billing Elements"
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.GrpStatus.ResumeLayout(False)
        Me.GrpStatus.PerformLayout()
        CType(Me.FgrEle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
