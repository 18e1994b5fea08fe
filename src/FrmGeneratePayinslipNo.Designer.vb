<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGeneratePayinslipNo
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
        Me.cmdOk = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbReceivedFrom = New IBISComboBox.IBISComboBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPayinSlipNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpPayinslipDate = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Lstdetails = New System.Windows.Forms.ListView
        Me.chkbox = New System.Windows.Forms.ColumnHeader
        Me.ACC_CODE = New System.Windows.Forms.ColumnHeader
        Me.ACC_NAME = New System.Windows.Forms.ColumnHeader
        Me.ACC_ID = New System.Windows.Forms.ColumnHeader
        Me.DOC_ID = New System.Windows.Forms.ColumnHeader
        Me.DOC_TYPE = New System.Windows.Forms.ColumnHeader
        Me.DOC_NO = New System.Windows.Forms.ColumnHeader
        Me.DOC_DATE = New System.Windows.Forms.ColumnHeader
        Me.CHQ_NO = New System.Windows.Forms.ColumnHeader
        Me.CHQ_DT = New System.Windows.Forms.ColumnHeader
        Me.DOC_AMT = New System.Windows.Forms.ColumnHeader
        Me.cmbBankBook = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbPayinSlip = New IBISComboBox.IBISComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(409, 585)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(82, 23)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Customer Name :"
        '
        'cmbReceivedFrom
        '
        Me.cmbReceivedFrom.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReceivedFrom.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbReceivedFrom.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReceivedFrom.ColumnNum = 4
        Me.cmbReceivedFrom.ColumnWidth = "280;100;0;0"
        Me.cmbReceivedFrom.DisplayMember = "Text"
        Me.cmbReceivedFrom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReceivedFrom.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReceivedFrom.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReceivedFrom.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbReceivedFrom.DropDownWidth = 380
        Me.cmbReceivedFrom.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReceivedFrom.GridLineHorizontal = True
        Me.cmbReceivedFrom.GridLineVertical = True
        Me.cmbReceivedFrom.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbReceivedFrom.Location = New System.Drawing.Point(93, 6)
        Me.cmbReceivedFrom.ManagingFastMouseMoving = True
        Me.cmbReceivedFrom.ManagingFastMouseMovingInterval = 30
        Me.cmbReceivedFrom.Name = "cmbReceivedFrom"
        Me.cmbReceivedFrom.Size = New System.Drawing.Size(398, 21)
        Me.cmbReceivedFrom.TabIndex = 0
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(190, 88)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(70, 22)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(497, 585)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(82, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(444, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "PayinSlip No. :"
        Me.Label2.Visible = False
        '
        'txtPayinSlipNo
        '
        Me.txtPayinSlipNo.Location = New System.Drawing.Point(523, 91)
        Me.txtPayinSlipNo.Name = "txtPayinSlipNo"
        Me.txtPayinSlipNo.ReadOnly = True
        Me.txtPayinSlipNo.Size = New System.Drawing.Size(141, 20)
        Me.txtPayinSlipNo.TabIndex = 12
        Me.txtPayinSlipNo.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "PayinSlip Date :"
        '
        'dtpPayinslipDate
        '
        Me.dtpPayinslipDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpPayinslipDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPayinslipDate.Location = New System.Drawing.Point(93, 89)
        Me.dtpPayinslipDate.Name = "dtpPayinslipDate"
        Me.dtpPayinslipDate.Size = New System.Drawing.Size(90, 20)
        Me.dtpPayinslipDate.TabIndex = 3
        Me.dtpPayinslipDate.Value = New Date(2010, 2, 11, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Lstdetails)
        Me.Panel1.Location = New System.Drawing.Point(9, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1003, 456)
        Me.Panel1.TabIndex = 15
        '
        'Lstdetails
        '
        Me.Lstdetails.CheckBoxes = True
        Me.Lstdetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chkbox, Me.ACC_CODE, Me.ACC_NAME, Me.ACC_ID, Me.DOC_ID, Me.DOC_TYPE, Me.DOC_NO, Me.DOC_DATE, Me.CHQ_NO, Me.CHQ_DT, Me.DOC_AMT})
        Me.Lstdetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lstdetails.GridLines = True
        Me.Lstdetails.Location = New System.Drawing.Point(3, 4)
        Me.Lstdetails.Name = "Lstdetails"
        Me.Lstdetails.Size = New System.Drawing.Size(992, 444)
        Me.Lstdetails.TabIndex = 3
        Me.Lstdetails.UseCompatibleStateImageBehavior = False
        Me.Lstdetails.View = System.Windows.Forms.View.Details
        '
        'chkbox
        '
        Me.chkbox.Text = ""
        Me.chkbox.Width = 20
        '
        'ACC_CODE
        '
        Me.ACC_CODE.Text = "Customer Code"
        Me.ACC_CODE.Width = 100
        '
        'ACC_NAME
        '
        Me.ACC_NAME.Text = "Customer Name"
        Me.ACC_NAME.Width = 300
        '
        'ACC_ID
        '
        Me.ACC_ID.Text = "Acc_id"
        Me.ACC_ID.Width = 0
        '
        'DOC_ID
        '
        Me.DOC_ID.Text = "DOC_ID"
        Me.DOC_ID.Width = 0
        '
        'DOC_TYPE
        '
        Me.DOC_TYPE.Text = "Doc Type"
        Me.DOC_TYPE.Width = 100
        '
        'DOC_NO
        '
        Me.DOC_NO.Text = "Doc No."
        Me.DOC_NO.Width = 90
        '
        'DOC_DATE
        '
        Me.DOC_DATE.Text = "Doc Date"
        Me.DOC_DATE.Width = 80
        '
        'CHQ_NO
        '
        Me.CHQ_NO.Text = "Chq No."
        Me.CHQ_NO.Width = 100
        '
        'CHQ_DT
        '
        Me.CHQ_DT.Text = "Chq Date"
        Me.CHQ_DT.Width = 80
        '
        'DOC_AMT
        '
        Me.DOC_AMT.Text = "Doc Amt."
        Me.DOC_AMT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DOC_AMT.Width = 100
        '
        'cmbBankBook
        '
        Me.cmbBankBook.BackColor = System.Drawing.SystemColors.Window
        Me.cmbBankBook.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbBankBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBankBook.ColumnNum = 4
        Me.cmbBankBook.ColumnWidth = "280;100;0;0"
        Me.cmbBankBook.DisplayMember = "Text"
        Me.cmbBankBook.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBankBook.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbBankBook.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbBankBook.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbBankBook.DropDownWidth = 380
        Me.cmbBankBook.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbBankBook.GridLineHorizontal = True
        Me.cmbBankBook.GridLineVertical = True
        Me.cmbBankBook.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbBankBook.Location = New System.Drawing.Point(93, 33)
        Me.cmbBankBook.ManagingFastMouseMoving = True
        Me.cmbBankBook.ManagingFastMouseMovingInterval = 30
        Me.cmbBankBook.Name = "cmbBankBook"
        Me.cmbBankBook.Size = New System.Drawing.Size(398, 21)
        Me.cmbBankBook.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Bank Book :"
        '
        'cmbPayinSlip
        '
        Me.cmbPayinSlip.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPayinSlip.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbPayinSlip.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbPayinSlip.ColumnNum = 4
        Me.cmbPayinSlip.ColumnWidth = "280;100;0;0"
        Me.cmbPayinSlip.DisplayMember = "Text"
        Me.cmbPayinSlip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPayinSlip.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbPayinSlip.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbPayinSlip.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Autocomplete
        Me.cmbPayinSlip.DropDownWidth = 380
        Me.cmbPayinSlip.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbPayinSlip.GridLineHorizontal = True
        Me.cmbPayinSlip.GridLineVertical = True
        Me.cmbPayinSlip.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbPayinSlip.Location = New System.Drawing.Point(93, 61)
        Me.cmbPayinSlip.ManagingFastMouseMoving = True
        Me.cmbPayinSlip.ManagingFastMouseMovingInterval = 30
        Me.cmbPayinSlip.Name = "cmbPayinSlip"
        Me.cmbPayinSlip.Size = New System.Drawing.Size(398, 21)
        Me.cmbPayinSlip.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Payin Slip :"
        '
        'FrmGeneratePayinslipNo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.cmbPayinSlip)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbBankBook)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dtpPayinslipDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPayinSlipNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.cmbReceivedFrom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "FrmGeneratePayinslipNo"
        Me.Text = "Generate Payinslip No."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbReceivedFrom As IBISComboBox.IBISComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPayinSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpPayinslipDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Lstdetails As System.Windows.Forms.ListView
    Friend WithEvents chkbox As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACC_CODE As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACC_NAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACC_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents DOC_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents DOC_NO As System.Windows.Forms.ColumnHeader
    Friend WithEvents DOC_DATE As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHQ_NO As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHQ_DT As System.Windows.Forms.ColumnHeader
    Friend WithEvents DOC_AMT As System.Windows.Forms.ColumnHeader
    Friend WithEvents DOC_TYPE As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbBankBook As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbPayinSlip As IBISComboBox.IBISComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
