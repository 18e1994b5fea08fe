<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderApproval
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
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlxDetails As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdDetails As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdReject As System.Windows.Forms.Button
    Friend WithEvents cmbCustcode As IBISComboBox.IBISComboBox
    Friend WithEvents cmdExpotToExcel As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdApproveOK As System.Windows.Forms.Button
    Friend WithEvents cmdApproveCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents CmbOrder As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents txtAppBy As System.Windows.Forms.TextBox
    Friend WithEvents txtAppNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpAppDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents FlxOrderApp As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents CmbReason As IBISComboBox.IBISComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderApproval))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdReject = New System.Windows.Forms.Button
        Me.cmdApproveCancel = New System.Windows.Forms.Button
        Me.cmdApproveOK = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdDetails = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdOk = New System.Windows.Forms.Button
        Me.FlxDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.DtpAppDate = New System.Windows.Forms.DateTimePicker
        Me.txtAppNo = New System.Windows.Forms.TextBox
        Me.txtAppBy = New System.Windows.Forms.TextBox
        Me.FlxOrderApp = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdExpotToExcel = New System.Windows.Forms.Button
        Me.cmbCustcode = New IBISComboBox.IBISComboBox
        Me.CmbReason = New IBISComboBox.IBISComboBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbOrder = New IBISComboBox.IBISComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbCustomer = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbLocation = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.FlxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlxOrderApp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdReject)
        Me.GroupBox1.Controls.Add(Me.cmdApproveCancel)
        Me.GroupBox1.Controls.Add(Me.cmdApproveOK)
        Me.GroupBox1.Location = New System.Drawing.Point(405, 582)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 46)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'cmdReject
        '
        Me.cmdReject.Location = New System.Drawing.Point(166, 16)
        Me.cmdReject.Name = "cmdReject"
        Me.cmdReject.Size = New System.Drawing.Size(75, 23)
        Me.cmdReject.TabIndex = 10
        Me.cmdReject.Text = "&Reject"
        '
        'cmdApproveCancel
        '
        Me.cmdApproveCancel.Location = New System.Drawing.Point(87, 16)
        Me.cmdApproveCancel.Name = "cmdApproveCancel"
        Me.cmdApproveCancel.Size = New System.Drawing.Size(73, 23)
        Me.cmdApproveCancel.TabIndex = 9
        Me.cmdApproveCancel.Text = "&Close"
        '
        'cmdApproveOK
        '
        Me.cmdApproveOK.Location = New System.Drawing.Point(8, 16)
        Me.cmdApproveOK.Name = "cmdApproveOK"
        Me.cmdApproveOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdApproveOK.TabIndex = 8
        Me.cmdApproveOK.Text = "&Approve"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdDetails)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.txtRemarks)
        Me.GroupBox2.Controls.Add(Me.DtpAppDate)
        Me.GroupBox2.Controls.Add(Me.txtAppNo)
        Me.GroupBox2.Controls.Add(Me.txtAppBy)
        Me.GroupBox2.Controls.Add(Me.FlxOrderApp)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1024, 578)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'cmdDetails
        '
        Me.cmdDetails.Location = New System.Drawing.Point(592, 542)
        Me.cmdDetails.Name = "cmdDetails"
        Me.cmdDetails.Size = New System.Drawing.Size(54, 25)
        Me.cmdDetails.TabIndex = 7
        Me.cmdDetails.Text = "..."
        Me.cmdDetails.UseVisualStyleBackColor = True
        Me.cmdDetails.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdOk)
        Me.Panel1.Controls.Add(Me.FlxDetails)
        Me.Panel1.Location = New System.Drawing.Point(30, 169)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(981, 386)
        Me.Panel1.TabIndex = 6
        Me.Panel1.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(393, 359)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(54, 22)
        Me.cmdOk.TabIndex = 8
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'FlxDetails
        '
        Me.FlxDetails.Location = New System.Drawing.Point(12, 13)
        Me.FlxDetails.Name = "FlxDetails"
        Me.FlxDetails.OcxState = CType(resources.GetObject("FlxDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxDetails.Size = New System.Drawing.Size(955, 342)
        Me.FlxDetails.TabIndex = 0
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.Bisque
        Me.txtRemarks.Location = New System.Drawing.Point(428, 204)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(168, 20)
        Me.txtRemarks.TabIndex = 5
        Me.txtRemarks.Visible = False
        '
        'DtpAppDate
        '
        Me.DtpAppDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpAppDate.Location = New System.Drawing.Point(80, 256)
        Me.DtpAppDate.Name = "DtpAppDate"
        Me.DtpAppDate.ShowCheckBox = True
        Me.DtpAppDate.Size = New System.Drawing.Size(104, 20)
        Me.DtpAppDate.TabIndex = 4
        Me.DtpAppDate.Value = New Date(2007, 3, 10, 0, 0, 0, 0)
        Me.DtpAppDate.Visible = False
        '
        'txtAppNo
        '
        Me.txtAppNo.BackColor = System.Drawing.Color.Bisque
        Me.txtAppNo.Location = New System.Drawing.Point(428, 290)
        Me.txtAppNo.Name = "txtAppNo"
        Me.txtAppNo.Size = New System.Drawing.Size(168, 20)
        Me.txtAppNo.TabIndex = 3
        Me.txtAppNo.Visible = False
        '
        'txtAppBy
        '
        Me.txtAppBy.BackColor = System.Drawing.Color.Bisque
        Me.txtAppBy.Location = New System.Drawing.Point(64, 184)
        Me.txtAppBy.Name = "txtAppBy"
        Me.txtAppBy.Size = New System.Drawing.Size(168, 20)
        Me.txtAppBy.TabIndex = 2
        Me.txtAppBy.Visible = False
        '
        'FlxOrderApp
        '
        Me.FlxOrderApp.Location = New System.Drawing.Point(16, 102)
        Me.FlxOrderApp.Name = "FlxOrderApp"
        Me.FlxOrderApp.OcxState = CType(resources.GetObject("FlxOrderApp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxOrderApp.Size = New System.Drawing.Size(1008, 476)
        Me.FlxOrderApp.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdExpotToExcel)
        Me.GroupBox3.Controls.Add(Me.cmbCustcode)
        Me.GroupBox3.Controls.Add(Me.CmbReason)
        Me.GroupBox3.Controls.Add(Me.CmdView)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.CmbOrder)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.CmbCustomer)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.CmbLocation)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1008, 72)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'cmdExpotToExcel
        '
        Me.cmdExpotToExcel.Location = New System.Drawing.Point(408, 40)
        Me.cmdExpotToExcel.Name = "cmdExpotToExcel"
        Me.cmdExpotToExcel.Size = New System.Drawing.Size(70, 24)
        Me.cmdExpotToExcel.TabIndex = 9
        Me.cmdExpotToExcel.Text = "Excel"
        Me.cmdExpotToExcel.UseVisualStyleBackColor = True
        '
        'cmbCustcode
        '
        Me.cmbCustcode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustcode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.cmbCustcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustcode.ColumnNum = 4
        Me.cmbCustcode.ColumnWidth = "300;0;0;0"
        Me.cmbCustcode.DisplayMember = "Text"
        Me.cmbCustcode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustcode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustcode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustcode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Obligatorio
        Me.cmbCustcode.DropDownWidth = 320
        Me.cmbCustcode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustcode.GridLineHorizontal = False
        Me.cmbCustcode.GridLineVertical = False
        Me.cmbCustcode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbCustcode.Location = New System.Drawing.Point(478, 16)
        Me.cmbCustcode.ManagingFastMouseMoving = True
        Me.cmbCustcode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustcode.Name = "cmbCustcode"
        Me.cmbCustcode.Size = New System.Drawing.Size(130, 21)
        Me.cmbCustcode.TabIndex = 2
        '
        'CmbReason
        '
        Me.CmbReason.BackColor = System.Drawing.Color.Bisque
        Me.CmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbReason.ColumnNum = 3
        Me.CmbReason.ColumnWidth = "121;0;0"
        Me.CmbReason.DisplayMember = "Text"
        Me.CmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Obligatorio
        Me.CmbReason.DropDownWidth = 141
        Me.CmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbReason.GridLineHorizontal = False
        Me.CmbReason.GridLineVertical = False
        Me.CmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbReason.Location = New System.Drawing.Point(88, 40)
        Me.CmbReason.ManagingFastMouseMoving = True
        Me.CmbReason.ManagingFastMouseMovingInterval = 30
        Me.CmbReason.Name = "CmbReason"
        Me.CmbReason.Size = New System.Drawing.Size(254, 21)
        Me.CmbReason.TabIndex = 5
        Me.CmbReason.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(347, 40)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(56, 24)
        Me.CmdView.TabIndex = 6
        Me.CmdView.Text = "&View"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Reason:"
        Me.Label4.Visible = False
        '
        'CmbOrder
        '
        Me.CmbOrder.BackColor = System.Drawing.Color.Bisque
        Me.CmbOrder.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbOrder.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbOrder.ColumnNum = 4
        Me.CmbOrder.ColumnWidth = "121;0;0;0"
        Me.CmbOrder.DisplayMember = "Text"
        Me.CmbOrder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbOrder.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbOrder.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbOrder.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Obligatorio
        Me.CmbOrder.DropDownWidth = 141
        Me.CmbOrder.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbOrder.GridLineHorizontal = False
        Me.CmbOrder.GridLineVertical = False
        Me.CmbOrder.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbOrder.Location = New System.Drawing.Point(896, 16)
        Me.CmbOrder.ManagingFastMouseMoving = True
        Me.CmbOrder.ManagingFastMouseMovingInterval = 30
        Me.CmbOrder.Name = "CmbOrder"
        Me.CmbOrder.Size = New System.Drawing.Size(108, 21)
        Me.CmbOrder.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(841, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Order No:"
        '
        'CmbCustomer
        '
        Me.CmbCustomer.BackColor = System.Drawing.Color.Bisque
        Me.CmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustomer.ColumnNum = 4
        Me.CmbCustomer.ColumnWidth = "230;0;0;0"
        Me.CmbCustomer.DisplayMember = "Text"
        Me.CmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustomer.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Obligatorio
        Me.CmbCustomer.DropDownWidth = 250
        Me.CmbCustomer.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustomer.GridLineHorizontal = False
        Me.CmbCustomer.GridLineVertical = False
        Me.CmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbCustomer.Location = New System.Drawing.Point(610, 16)
        Me.CmbCustomer.ManagingFastMouseMoving = True
        Me.CmbCustomer.ManagingFastMouseMovingInterval = 30
        Me.CmbCustomer.Name = "CmbCustomer"
        Me.CmbCustomer.Size = New System.Drawing.Size(230, 21)
        Me.CmbCustomer.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(345, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Customer Code / Name:"
        '
        'CmbLocation
        '
        Me.CmbLocation.BackColor = System.Drawing.Color.Bisque
        Me.CmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fixed3D
        Me.CmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLocation.ColumnNum = 2
        Me.CmbLocation.ColumnWidth = "250;50"
        Me.CmbLocation.DisplayMember = "Text"
        Me.CmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Obligatorio
        Me.CmbLocation.DropDownWidth = 350
        Me.CmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLocation.GridLineHorizontal = False
        Me.CmbLocation.GridLineVertical = False
        Me.CmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.CmbLocation.Location = New System.Drawing.Point(88, 16)
        Me.CmbLocation.ManagingFastMouseMoving = True
        Me.CmbLocation.ManagingFastMouseMovingInterval = 30
        Me.CmbLocation.Name = "CmbLocation"
        Me.CmbLocation.Size = New System.Drawing.Size(254, 21)
        Me.CmbLocation.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Location Name:"
        '
        'FrmOrderApproval
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1024, 635)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmOrderApproval"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Order Approval"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.FlxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlxOrderApp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
