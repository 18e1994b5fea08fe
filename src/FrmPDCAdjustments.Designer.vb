<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPDCAdjustments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPDCAdjustments))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.icmbPayinslip = New IBISComboBox.IBISComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.icmbBankBook = New IBISComboBox.IBISComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpPayinslipDate = New System.Windows.Forms.DateTimePicker
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPayinSlipNo = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpDocumentDate = New System.Windows.Forms.DateTimePicker
        Me.CmdView = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.FlxInvAdjst = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.FlxInvAdjst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.icmbPayinslip)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.icmbBankBook)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.dtpPayinslipDate)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtPayinSlipNo)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.DtpDocumentDate)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.dtpFromDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(6, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1014, 64)
        Me.Panel1.TabIndex = 0
        '
        'icmbPayinslip
        '
        Me.icmbPayinslip.BackColor = System.Drawing.Color.White
        Me.icmbPayinslip.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
        Me.icmbPayinslip.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbPayinslip.ColumnNum = 4
        Me.icmbPayinslip.ColumnWidth = "259;100;0;0"
        Me.icmbPayinslip.DisplayMember = "Text"
        Me.icmbPayinslip.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbPayinslip.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbPayinslip.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbPayinslip.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbPayinslip.DropDownWidth = 231
        Me.icmbPayinslip.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbPayinslip.GridLineHorizontal = True
        Me.icmbPayinslip.GridLineVertical = True
        Me.icmbPayinslip.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList
        Me.icmbPayinslip.Location = New System.Drawing.Point(436, 33)
        Me.icmbPayinslip.ManagingFastMouseMoving = True
        Me.icmbPayinslip.ManagingFastMouseMovingInterval = 30
        Me.icmbPayinslip.Name = "icmbPayinslip"
        Me.icmbPayinslip.Size = New System.Drawing.Size(96, 21)
        Me.icmbPayinslip.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(371, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Payin - slip :"
        '
        'icmbBankBook
        '
        Me.icmbBankBook.BackColor = System.Drawing.Color.White
        Me.icmbBankBook.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
        Me.icmbBankBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBankBook.ColumnNum = 4
        Me.icmbBankBook.ColumnWidth = "259;0;0;0"
        Me.icmbBankBook.DisplayMember = "Text"
        Me.icmbBankBook.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBankBook.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBankBook.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBankBook.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBankBook.DropDownWidth = 299
        Me.icmbBankBook.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBankBook.GridLineHorizontal = True
        Me.icmbBankBook.GridLineVertical = True
        Me.icmbBankBook.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ArrayList
        Me.icmbBankBook.Location = New System.Drawing.Point(99, 33)
        Me.icmbBankBook.ManagingFastMouseMoving = True
        Me.icmbBankBook.ManagingFastMouseMovingInterval = 30
        Me.icmbBankBook.Name = "icmbBankBook"
        Me.icmbBankBook.Size = New System.Drawing.Size(266, 21)
        Me.icmbBankBook.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Bank book :"
        '
        'dtpPayinslipDate
        '
        Me.dtpPayinslipDate.Checked = False
        Me.dtpPayinslipDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPayinslipDate.Location = New System.Drawing.Point(762, 33)
        Me.dtpPayinslipDate.Name = "dtpPayinslipDate"
        Me.dtpPayinslipDate.ShowCheckBox = True
        Me.dtpPayinslipDate.Size = New System.Drawing.Size(99, 20)
        Me.dtpPayinslipDate.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(746, 36)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 13)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "/"
        '
        'txtPayinSlipNo
        '
        Me.txtPayinSlipNo.BackColor = System.Drawing.Color.White
        Me.txtPayinSlipNo.Location = New System.Drawing.Point(654, 33)
        Me.txtPayinSlipNo.MaxLength = 200
        Me.txtPayinSlipNo.Name = "txtPayinSlipNo"
        Me.txtPayinSlipNo.Size = New System.Drawing.Size(90, 20)
        Me.txtPayinSlipNo.TabIndex = 6
        Me.txtPayinSlipNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(538, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Payin - slip No / Date :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Document Date :"
        '
        'DtpDocumentDate
        '
        Me.DtpDocumentDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDocumentDate.Location = New System.Drawing.Point(99, 8)
        Me.DtpDocumentDate.Name = "DtpDocumentDate"
        Me.DtpDocumentDate.ShowCheckBox = True
        Me.DtpDocumentDate.Size = New System.Drawing.Size(99, 20)
        Me.DtpDocumentDate.TabIndex = 5
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(871, 31)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(68, 22)
        Me.CmdView.TabIndex = 8
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpToDate.Location = New System.Drawing.Point(436, 9)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(96, 20)
        Me.DtpToDate.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(371, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "To Date :"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(269, 9)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpFromDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(204, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From Date :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.FlxInvAdjst)
        Me.Panel2.Location = New System.Drawing.Point(6, 78)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1014, 492)
        Me.Panel2.TabIndex = 1
        '
        'FlxInvAdjst
        '
        Me.FlxInvAdjst.Location = New System.Drawing.Point(5, 7)
        Me.FlxInvAdjst.Name = "FlxInvAdjst"
        Me.FlxInvAdjst.OcxState = CType(resources.GetObject("FlxInvAdjst.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxInvAdjst.Size = New System.Drawing.Size(1003, 478)
        Me.FlxInvAdjst.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.CmdCancel)
        Me.Panel3.Controls.Add(Me.CmdSave)
        Me.Panel3.Controls.Add(Me.txtInformation)
        Me.Panel3.Location = New System.Drawing.Point(6, 581)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1014, 39)
        Me.Panel3.TabIndex = 5
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(986, 7)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 26
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(960, 7)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(25, 24)
        Me.CmdSave.TabIndex = 25
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 10)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(947, 20)
        Me.txtInformation.TabIndex = 27
        '
        'FrmPDCAdjustments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 685)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmPDCAdjustments"
        Me.Text = "PDC Adjustments"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.FlxInvAdjst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents FlxInvAdjst As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpDocumentDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPayinslipDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPayinSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents icmbPayinslip As IBISComboBox.IBISComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents icmbBankBook As IBISComboBox.IBISComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
