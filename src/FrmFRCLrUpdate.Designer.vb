<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFRCLrUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFRCLrUpdate))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtCaseNo = New System.Windows.Forms.TextBox
        Me.CmbTransp = New IBISComboBox.IBISComboBox
        Me.DtpLr = New System.Windows.Forms.DateTimePicker
        Me.TxtLrNo = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.optPendingDC = New System.Windows.Forms.RadioButton
        Me.optAllDCInv = New System.Windows.Forms.RadioButton
        Me.CmdView = New System.Windows.Forms.Button
        Me.FgrDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CmbLob = New IBISComboBox.IBISComboBox
        Me.CmbCustName = New IBISComboBox.IBISComboBox
        Me.lblcust = New System.Windows.Forms.Label
        Me.TxtNoOfFRC = New System.Windows.Forms.TextBox
        Me.cmbCustType = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LblCustType = New System.Windows.Forms.Label
        Me.lblTeam = New System.Windows.Forms.Label
        Me.cmbType = New IBISComboBox.IBISComboBox
        Me.lblType = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.FgrDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtCaseNo)
        Me.Panel1.Controls.Add(Me.CmbTransp)
        Me.Panel1.Controls.Add(Me.DtpLr)
        Me.Panel1.Controls.Add(Me.TxtLrNo)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.optPendingDC)
        Me.Panel1.Controls.Add(Me.optAllDCInv)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.FgrDetails)
        Me.Panel1.Controls.Add(Me.CmbLob)
        Me.Panel1.Controls.Add(Me.CmbCustName)
        Me.Panel1.Controls.Add(Me.lblcust)
        Me.Panel1.Controls.Add(Me.TxtNoOfFRC)
        Me.Panel1.Controls.Add(Me.cmbCustType)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.LblCustType)
        Me.Panel1.Controls.Add(Me.lblTeam)
        Me.Panel1.Controls.Add(Me.cmbType)
        Me.Panel1.Controls.Add(Me.lblType)
        Me.Panel1.Location = New System.Drawing.Point(9, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1007, 629)
        Me.Panel1.TabIndex = 0
        '
        'txtCaseNo
        '
        Me.txtCaseNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCaseNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCaseNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaseNo.Location = New System.Drawing.Point(744, 200)
        Me.txtCaseNo.MaxLength = 15
        Me.txtCaseNo.Name = "txtCaseNo"
        Me.txtCaseNo.Size = New System.Drawing.Size(53, 19)
        Me.txtCaseNo.TabIndex = 35
        Me.txtCaseNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCaseNo.Visible = False
        '
        'CmbTransp
        '
        Me.CmbTransp.BackColor = System.Drawing.Color.Bisque
        Me.CmbTransp.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbTransp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbTransp.ColumnNum = 4
        Me.CmbTransp.ColumnWidth = "300;25;0;0"
        Me.CmbTransp.DisplayMember = "Text"
        Me.CmbTransp.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbTransp.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbTransp.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbTransp.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbTransp.DropDownWidth = 290
        Me.CmbTransp.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbTransp.GridLineHorizontal = True
        Me.CmbTransp.GridLineVertical = True
        Me.CmbTransp.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbTransp.Location = New System.Drawing.Point(614, 200)
        Me.CmbTransp.ManagingFastMouseMoving = True
        Me.CmbTransp.ManagingFastMouseMovingInterval = 30
        Me.CmbTransp.Name = "CmbTransp"
        Me.CmbTransp.Size = New System.Drawing.Size(124, 21)
        Me.CmbTransp.TabIndex = 34
        Me.CmbTransp.Visible = False
        '
        'DtpLr
        '
        Me.DtpLr.CalendarMonthBackground = System.Drawing.Color.White
        Me.DtpLr.CalendarTitleForeColor = System.Drawing.Color.White
        Me.DtpLr.Checked = False
        Me.DtpLr.CustomFormat = "dd/mm/yyyy"
        Me.DtpLr.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLr.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpLr.Location = New System.Drawing.Point(281, 202)
        Me.DtpLr.Name = "DtpLr"
        Me.DtpLr.ShowCheckBox = True
        Me.DtpLr.Size = New System.Drawing.Size(86, 19)
        Me.DtpLr.TabIndex = 33
        Me.DtpLr.Value = New Date(2007, 1, 10, 0, 0, 0, 0)
        Me.DtpLr.Visible = False
        '
        'TxtLrNo
        '
        Me.TxtLrNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtLrNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLrNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLrNo.Location = New System.Drawing.Point(233, 208)
        Me.TxtLrNo.MaxLength = 15
        Me.TxtLrNo.Name = "TxtLrNo"
        Me.TxtLrNo.Size = New System.Drawing.Size(42, 19)
        Me.TxtLrNo.TabIndex = 32
        Me.TxtLrNo.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(491, 588)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 26)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(398, 588)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(87, 26)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'optPendingDC
        '
        Me.optPendingDC.Location = New System.Drawing.Point(504, 36)
        Me.optPendingDC.Name = "optPendingDC"
        Me.optPendingDC.Size = New System.Drawing.Size(148, 18)
        Me.optPendingDC.TabIndex = 5
        Me.optPendingDC.Text = "Pending for LR Updation"
        '
        'optAllDCInv
        '
        Me.optAllDCInv.Checked = True
        Me.optAllDCInv.Location = New System.Drawing.Point(463, 36)
        Me.optAllDCInv.Name = "optAllDCInv"
        Me.optAllDCInv.Size = New System.Drawing.Size(42, 18)
        Me.optAllDCInv.TabIndex = 4
        Me.optAllDCInv.TabStop = True
        Me.optAllDCInv.Text = "All"
        '
        'CmdView
        '
        Me.CmdView.Enabled = False
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.Location = New System.Drawing.Point(657, 58)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 26)
        Me.CmdView.TabIndex = 8
        Me.CmdView.Text = "View FRCs"
        '
        'FgrDetails
        '
        Me.FgrDetails.Location = New System.Drawing.Point(13, 90)
        Me.FgrDetails.Name = "FgrDetails"
        Me.FgrDetails.OcxState = CType(resources.GetObject("FgrDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgrDetails.Size = New System.Drawing.Size(983, 488)
        Me.FgrDetails.TabIndex = 26
        '
        'CmbLob
        '
        Me.CmbLob.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbLob.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbLob.ColumnNum = 4
        Me.CmbLob.ColumnWidth = "121;0;0;0"
        Me.CmbLob.DisplayMember = "Text"
        Me.CmbLob.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbLob.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbLob.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbLob.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbLob.DropDownWidth = 121
        Me.CmbLob.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbLob.GridLineHorizontal = True
        Me.CmbLob.GridLineVertical = True
        Me.CmbLob.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbLob.Location = New System.Drawing.Point(96, 33)
        Me.CmbLob.ManagingFastMouseMoving = True
        Me.CmbLob.ManagingFastMouseMovingInterval = 30
        Me.CmbLob.Name = "CmbLob"
        Me.CmbLob.Size = New System.Drawing.Size(140, 21)
        Me.CmbLob.TabIndex = 1
        '
        'CmbCustName
        '
        Me.CmbCustName.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.CmbCustName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbCustName.ColumnNum = 4
        Me.CmbCustName.ColumnWidth = "280;80;0;0"
        Me.CmbCustName.DisplayMember = "Text"
        Me.CmbCustName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCustName.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbCustName.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbCustName.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.CmbCustName.DropDownWidth = 360
        Me.CmbCustName.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbCustName.GridLineHorizontal = True
        Me.CmbCustName.GridLineVertical = True
        Me.CmbCustName.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbCustName.Location = New System.Drawing.Point(365, 58)
        Me.CmbCustName.ManagingFastMouseMoving = True
        Me.CmbCustName.ManagingFastMouseMovingInterval = 30
        Me.CmbCustName.Name = "CmbCustName"
        Me.CmbCustName.Size = New System.Drawing.Size(286, 21)
        Me.CmbCustName.TabIndex = 7
        '
        'lblcust
        '
        Me.lblcust.Location = New System.Drawing.Point(242, 62)
        Me.lblcust.Name = "lblcust"
        Me.lblcust.Size = New System.Drawing.Size(130, 16)
        Me.lblcust.TabIndex = 25
        Me.lblcust.Text = "Customer Name :"
        '
        'TxtNoOfFRC
        '
        Me.TxtNoOfFRC.Location = New System.Drawing.Point(365, 34)
        Me.TxtNoOfFRC.MaxLength = 4
        Me.TxtNoOfFRC.Name = "TxtNoOfFRC"
        Me.TxtNoOfFRC.Size = New System.Drawing.Size(88, 20)
        Me.TxtNoOfFRC.TabIndex = 3
        '
        'cmbCustType
        '
        Me.cmbCustType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbCustType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustType.ColumnNum = 4
        Me.cmbCustType.ColumnWidth = "100;67;0;0"
        Me.cmbCustType.DisplayMember = "Text"
        Me.cmbCustType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustType.DropDownWidth = 100
        Me.cmbCustType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustType.GridLineHorizontal = True
        Me.cmbCustType.GridLineVertical = True
        Me.cmbCustType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbCustType.Location = New System.Drawing.Point(96, 58)
        Me.cmbCustType.ManagingFastMouseMoving = True
        Me.cmbCustType.ManagingFastMouseMovingInterval = 30
        Me.cmbCustType.Name = "cmbCustType"
        Me.cmbCustType.Size = New System.Drawing.Size(141, 21)
        Me.cmbCustType.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(242, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 16)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Last (Number of FRCs) :"
        '
        'LblCustType
        '
        Me.LblCustType.Location = New System.Drawing.Point(10, 59)
        Me.LblCustType.Name = "LblCustType"
        Me.LblCustType.Size = New System.Drawing.Size(130, 16)
        Me.LblCustType.TabIndex = 20
        Me.LblCustType.Text = "Customer Type :"
        '
        'lblTeam
        '
        Me.lblTeam.Location = New System.Drawing.Point(10, 34)
        Me.lblTeam.Name = "lblTeam"
        Me.lblTeam.Size = New System.Drawing.Size(130, 16)
        Me.lblTeam.TabIndex = 18
        Me.lblTeam.Text = "Team :"
        '
        'cmbType
        '
        Me.cmbType.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Flat
        Me.cmbType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbType.ColumnNum = 4
        Me.cmbType.ColumnWidth = "121;0;0;0"
        Me.cmbType.DisplayMember = "Text"
        Me.cmbType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbType.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbType.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbType.DropDownWidth = 121
        Me.cmbType.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbType.GridLineHorizontal = True
        Me.cmbType.GridLineVertical = True
        Me.cmbType.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbType.Location = New System.Drawing.Point(96, 7)
        Me.cmbType.ManagingFastMouseMoving = True
        Me.cmbType.ManagingFastMouseMovingInterval = 30
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(140, 21)
        Me.cmbType.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(11, 10)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(61, 13)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "FRC Type :"
        '
        'FrmFRCLrUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 648)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmFRCLrUpdate"
        Me.Text = "FRC LR Updation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.FgrDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As IBISComboBox.IBISComboBox
    Friend WithEvents CmbLob As IBISComboBox.IBISComboBox
    Friend WithEvents CmbCustName As IBISComboBox.IBISComboBox
    Friend WithEvents lblcust As System.Windows.Forms.Label
    Friend WithEvents TxtNoOfFRC As System.Windows.Forms.TextBox
    Friend WithEvents cmbCustType As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblCustType As System.Windows.Forms.Label
    Friend WithEvents lblTeam As System.Windows.Forms.Label
    Friend WithEvents FgrDetails As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents optPendingDC As System.Windows.Forms.RadioButton
    Friend WithEvents optAllDCInv As System.Windows.Forms.RadioButton
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents DtpLr As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtLrNo As System.Windows.Forms.TextBox
    Friend WithEvents CmbTransp As IBISComboBox.IBISComboBox
    Friend WithEvents txtCaseNo As System.Windows.Forms.TextBox
End Class
