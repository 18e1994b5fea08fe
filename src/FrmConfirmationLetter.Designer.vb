<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfirmationLetter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfirmationLetter))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.pctRed = New System.Windows.Forms.PictureBox()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.tbConfirmationLetter = New System.Windows.Forms.TabControl()
        Me.tbDetails = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtReminderNo2 = New System.Windows.Forms.TextBox()
        Me.txtReminderNo1 = New System.Windows.Forms.TextBox()
        Me.DtpRemainder1 = New System.Windows.Forms.DateTimePicker()
        Me.CmbCustomerName = New System.Windows.Forms.ComboBox()
        Me.CmbCustomerNo = New System.Windows.Forms.ComboBox()
        Me.DtpRemainder2 = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgvAdjustment = New System.Windows.Forms.DataGridView()
        Me.btnRemainderII = New System.Windows.Forms.Button()
        Me.btnRemainderI = New System.Windows.Forms.Button()
        Me.txtPayable = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDrawnOn = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtpDocDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtChequeAmt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmdDetails = New System.Windows.Forms.Button()
        Me.DtpBounceChqDate = New System.Windows.Forms.DateTimePicker()
        Me.CmbLoc = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBounceChqNo = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInvocie = New System.Windows.Forms.Label()
        Me.dtpTeleDate = New System.Windows.Forms.DateTimePicker()
        Me.txtConfirmationNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbView = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.dgFind = New System.Windows.Forms.DataGridView()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbConfirmationLetter.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 435)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(928, 48)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(777, 17)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 1
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(896, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 6
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(962, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(40, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(872, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 5
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(848, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 4
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(824, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 3
        '
        'CmdSave
        '
        Me.CmdSave.Enabled = False
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(800, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(753, 17)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 0
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(724, 20)
        Me.txtInformation.TabIndex = 24
        '
        'tbConfirmationLetter
        '
        Me.tbConfirmationLetter.Controls.Add(Me.tbDetails)
        Me.tbConfirmationLetter.Controls.Add(Me.tbView)
        Me.tbConfirmationLetter.Location = New System.Drawing.Point(12, 22)
        Me.tbConfirmationLetter.Name = "tbConfirmationLetter"
        Me.tbConfirmationLetter.SelectedIndex = 0
        Me.tbConfirmationLetter.Size = New System.Drawing.Size(922, 407)
        Me.tbConfirmationLetter.TabIndex = 18
        Me.tbConfirmationLetter.Tag = ""
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.GroupBox3)
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(914, 381)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtReminderNo2)
        Me.GroupBox3.Controls.Add(Me.txtReminderNo1)
        Me.GroupBox3.Controls.Add(Me.DtpRemainder1)
        Me.GroupBox3.Controls.Add(Me.CmbCustomerName)
        Me.GroupBox3.Controls.Add(Me.CmbCustomerNo)
        Me.GroupBox3.Controls.Add(Me.DtpRemainder2)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.btnRemainderII)
        Me.GroupBox3.Controls.Add(Me.btnRemainderI)
        Me.GroupBox3.Controls.Add(Me.txtPayable)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtDrawnOn)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.DtpDocDate)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtDocNo)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtChequeAmt)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtRemarks)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 96)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(902, 279)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        '
        'txtReminderNo2
        '
        Me.txtReminderNo2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtReminderNo2.Location = New System.Drawing.Point(519, 249)
        Me.txtReminderNo2.Name = "txtReminderNo2"
        Me.txtReminderNo2.ReadOnly = True
        Me.txtReminderNo2.Size = New System.Drawing.Size(77, 20)
        Me.txtReminderNo2.TabIndex = 21
        '
        'txtReminderNo1
        '
        Me.txtReminderNo1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtReminderNo1.Location = New System.Drawing.Point(167, 248)
        Me.txtReminderNo1.Name = "txtReminderNo1"
        Me.txtReminderNo1.ReadOnly = True
        Me.txtReminderNo1.Size = New System.Drawing.Size(77, 20)
        Me.txtReminderNo1.TabIndex = 20
        '
        'DtpRemainder1
        '
        Me.DtpRemainder1.Checked = False
        Me.DtpRemainder1.CustomFormat = ""
        Me.DtpRemainder1.Enabled = False
        Me.DtpRemainder1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpRemainder1.Location = New System.Drawing.Point(250, 249)
        Me.DtpRemainder1.Name = "DtpRemainder1"
        Me.DtpRemainder1.ShowCheckBox = True
        Me.DtpRemainder1.Size = New System.Drawing.Size(105, 20)
        Me.DtpRemainder1.TabIndex = 17
        Me.DtpRemainder1.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'CmbCustomerName
        '
        Me.CmbCustomerName.FormattingEnabled = True
        Me.CmbCustomerName.Location = New System.Drawing.Point(282, 16)
        Me.CmbCustomerName.Name = "CmbCustomerName"
        Me.CmbCustomerName.Size = New System.Drawing.Size(218, 21)
        Me.CmbCustomerName.TabIndex = 2
        '
        'CmbCustomerNo
        '
        Me.CmbCustomerNo.FormattingEnabled = True
        Me.CmbCustomerNo.Location = New System.Drawing.Point(139, 16)
        Me.CmbCustomerNo.Name = "CmbCustomerNo"
        Me.CmbCustomerNo.Size = New System.Drawing.Size(135, 21)
        Me.CmbCustomerNo.TabIndex = 1
        '
        'DtpRemainder2
        '
        Me.DtpRemainder2.Checked = False
        Me.DtpRemainder2.CustomFormat = ""
        Me.DtpRemainder2.Enabled = False
        Me.DtpRemainder2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpRemainder2.Location = New System.Drawing.Point(601, 249)
        Me.DtpRemainder2.Name = "DtpRemainder2"
        Me.DtpRemainder2.ShowCheckBox = True
        Me.DtpRemainder2.Size = New System.Drawing.Size(100, 20)
        Me.DtpRemainder2.TabIndex = 19
        Me.DtpRemainder2.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgvAdjustment)
        Me.GroupBox4.Location = New System.Drawing.Point(510, 43)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(382, 133)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Adjustment Document"
        '
        'dgvAdjustment
        '
        Me.dgvAdjustment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdjustment.Location = New System.Drawing.Point(9, 19)
        Me.dgvAdjustment.Name = "dgvAdjustment"
        Me.dgvAdjustment.ReadOnly = True
        Me.dgvAdjustment.Size = New System.Drawing.Size(367, 108)
        Me.dgvAdjustment.TabIndex = 47
        '
        'btnRemainderII
        '
        Me.btnRemainderII.Enabled = False
        Me.btnRemainderII.Location = New System.Drawing.Point(360, 248)
        Me.btnRemainderII.Name = "btnRemainderII"
        Me.btnRemainderII.Size = New System.Drawing.Size(153, 21)
        Me.btnRemainderII.TabIndex = 18
        Me.btnRemainderII.Text = "Generate Remainder II"
        Me.btnRemainderII.UseVisualStyleBackColor = True
        '
        'btnRemainderI
        '
        Me.btnRemainderI.Enabled = False
        Me.btnRemainderI.Location = New System.Drawing.Point(11, 248)
        Me.btnRemainderI.Name = "btnRemainderI"
        Me.btnRemainderI.Size = New System.Drawing.Size(153, 21)
        Me.btnRemainderI.TabIndex = 16
        Me.btnRemainderI.Text = "Generate Remainder I"
        Me.btnRemainderI.UseVisualStyleBackColor = True
        '
        'txtPayable
        '
        Me.txtPayable.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtPayable.Location = New System.Drawing.Point(366, 75)
        Me.txtPayable.Name = "txtPayable"
        Me.txtPayable.Size = New System.Drawing.Size(135, 20)
        Me.txtPayable.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(285, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Payable At : "
        '
        'txtDrawnOn
        '
        Me.txtDrawnOn.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtDrawnOn.Location = New System.Drawing.Point(139, 77)
        Me.txtDrawnOn.Name = "txtDrawnOn"
        Me.txtDrawnOn.Size = New System.Drawing.Size(135, 20)
        Me.txtDrawnOn.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(11, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 17)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Drawn On : "
        '
        'DtpDocDate
        '
        Me.DtpDocDate.Checked = False
        Me.DtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDocDate.Location = New System.Drawing.Point(366, 46)
        Me.DtpDocDate.Name = "DtpDocDate"
        Me.DtpDocDate.ShowCheckBox = True
        Me.DtpDocDate.Size = New System.Drawing.Size(135, 20)
        Me.DtpDocDate.TabIndex = 8
        Me.DtpDocDate.Value = New Date(2009, 3, 13, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(284, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 18)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Doc Date : "
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtDocNo.Location = New System.Drawing.Point(139, 47)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(135, 20)
        Me.txtDocNo.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Doc No : "
        '
        'txtChequeAmt
        '
        Me.txtChequeAmt.Location = New System.Drawing.Point(630, 17)
        Me.txtChequeAmt.MaxLength = 8
        Me.txtChequeAmt.Name = "txtChequeAmt"
        Me.txtChequeAmt.Size = New System.Drawing.Size(135, 20)
        Me.txtChequeAmt.TabIndex = 4
        Me.txtChequeAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(510, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 17)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Cheque Amount:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(11, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 17)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Remarks :"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(98, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Customer No:"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(139, 105)
        Me.txtRemarks.MaxLength = 1000
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(361, 70)
        Me.txtRemarks.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdDetails)
        Me.GroupBox1.Controls.Add(Me.DtpBounceChqDate)
        Me.GroupBox1.Controls.Add(Me.CmbLoc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtBounceChqNo)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblInvocie)
        Me.GroupBox1.Controls.Add(Me.dtpTeleDate)
        Me.GroupBox1.Controls.Add(Me.txtConfirmationNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(902, 83)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'CmdDetails
        '
        Me.CmdDetails.Enabled = False
        Me.CmdDetails.Location = New System.Drawing.Point(788, 44)
        Me.CmdDetails.Name = "CmdDetails"
        Me.CmdDetails.Size = New System.Drawing.Size(91, 26)
        Me.CmdDetails.TabIndex = 10
        Me.CmdDetails.Text = "Details"
        Me.CmdDetails.UseVisualStyleBackColor = True
        '
        'DtpBounceChqDate
        '
        Me.DtpBounceChqDate.Checked = False
        Me.DtpBounceChqDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpBounceChqDate.Location = New System.Drawing.Point(650, 49)
        Me.DtpBounceChqDate.Name = "DtpBounceChqDate"
        Me.DtpBounceChqDate.ShowCheckBox = True
        Me.DtpBounceChqDate.Size = New System.Drawing.Size(135, 20)
        Me.DtpBounceChqDate.TabIndex = 9
        Me.DtpBounceChqDate.Value = New Date(2015, 4, 2, 0, 0, 0, 0)
        '
        'CmbLoc
        '
        Me.CmbLoc.FormattingEnabled = True
        Me.CmbLoc.Location = New System.Drawing.Point(139, 51)
        Me.CmbLoc.Name = "CmbLoc"
        Me.CmbLoc.Size = New System.Drawing.Size(135, 21)
        Me.CmbLoc.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(284, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Telegram Date : "
        '
        'txtBounceChqNo
        '
        Me.txtBounceChqNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtBounceChqNo.Location = New System.Drawing.Point(407, 51)
        Me.txtBounceChqNo.Name = "txtBounceChqNo"
        Me.txtBounceChqNo.Size = New System.Drawing.Size(135, 20)
        Me.txtBounceChqNo.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(284, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 18)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Bounce Chq No :"
        '
        'lblInvocie
        '
        Me.lblInvocie.Location = New System.Drawing.Point(533, 51)
        Me.lblInvocie.Name = "lblInvocie"
        Me.lblInvocie.Size = New System.Drawing.Size(120, 18)
        Me.lblInvocie.TabIndex = 8
        Me.lblInvocie.Text = "Bounce Chq Date :"
        Me.lblInvocie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpTeleDate
        '
        Me.dtpTeleDate.Checked = False
        Me.dtpTeleDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTeleDate.Location = New System.Drawing.Point(407, 21)
        Me.dtpTeleDate.Name = "dtpTeleDate"
        Me.dtpTeleDate.ShowCheckBox = True
        Me.dtpTeleDate.Size = New System.Drawing.Size(135, 20)
        Me.dtpTeleDate.TabIndex = 3
        Me.dtpTeleDate.Value = New Date(2015, 4, 2, 12, 28, 0, 0)
        '
        'txtConfirmationNo
        '
        Me.txtConfirmationNo.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtConfirmationNo.Location = New System.Drawing.Point(139, 21)
        Me.txtConfirmationNo.Name = "txtConfirmationNo"
        Me.txtConfirmationNo.Size = New System.Drawing.Size(135, 20)
        Me.txtConfirmationNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Location :"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Confirmation Letter No : "
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.GroupBox5)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Padding = New System.Windows.Forms.Padding(3)
        Me.tbView.Size = New System.Drawing.Size(914, 381)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "List"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.dgFind)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(902, 369)
        Me.GroupBox5.TabIndex = 49
        Me.GroupBox5.TabStop = False
        '
        'dgFind
        '
        Me.dgFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFind.Location = New System.Drawing.Point(6, 12)
        Me.dgFind.Name = "dgFind"
        Me.dgFind.Size = New System.Drawing.Size(890, 351)
        Me.dgFind.TabIndex = 47
        '
        'FrmConfirmationLetter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(944, 621)
        Me.Controls.Add(Me.tbConfirmationLetter)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "FrmConfirmationLetter"
        Me.Text = "ConfirmationLetter"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbConfirmationLetter.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgvAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents tbConfirmationLetter As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtChequeAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBounceChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInvocie As System.Windows.Forms.Label
    Friend WithEvents dtpTeleDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtConfirmationNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbLoc As System.Windows.Forms.ComboBox
    Friend WithEvents DtpBounceChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPayable As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDrawnOn As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents btnRemainderII As System.Windows.Forms.Button
    Friend WithEvents dgvAdjustment As System.Windows.Forms.DataGridView
    Friend WithEvents CmdDetails As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpRemainder2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbCustomerName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCustomerNo As System.Windows.Forms.ComboBox
    Friend WithEvents btnRemainderI As System.Windows.Forms.Button
    Friend WithEvents DtpRemainder1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dgFind As System.Windows.Forms.DataGridView
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents txtReminderNo1 As System.Windows.Forms.TextBox
    Friend WithEvents txtReminderNo2 As System.Windows.Forms.TextBox
End Class
