<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmApproval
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmbDocNo = New System.Windows.Forms.ComboBox
        Me.cmbCustomer = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.cmbLOB = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbDocSubType = New System.Windows.Forms.ComboBox
        Me.cmbDocType = New System.Windows.Forms.ComboBox
        Me.lblSubDocType = New System.Windows.Forms.Label
        Me.lblDocType = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dgDetails = New System.Windows.Forms.DataGridView
        Me.cmdReject = New System.Windows.Forms.Button
        Me.cmdApproveOK = New System.Windows.Forms.Button
        Me.cmdApproveCancel = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.txtDocValue = New System.Windows.Forms.TextBox
        Me.lblDocValue = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.dgDocDetails = New System.Windows.Forms.DataGridView
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDocDate = New System.Windows.Forms.TextBox
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCustName = New System.Windows.Forms.TextBox
        Me.txtCustCode = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdLast = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.dgDocDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdView)
        Me.Panel1.Controls.Add(Me.cmbDocNo)
        Me.Panel1.Controls.Add(Me.cmbCustomer)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbLocation)
        Me.Panel1.Controls.Add(Me.cmbLOB)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbDocSubType)
        Me.Panel1.Controls.Add(Me.cmbDocType)
        Me.Panel1.Controls.Add(Me.lblSubDocType)
        Me.Panel1.Controls.Add(Me.lblDocType)
        Me.Panel1.Location = New System.Drawing.Point(7, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1011, 68)
        Me.Panel1.TabIndex = 0
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(956, 35)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(47, 23)
        Me.cmdView.TabIndex = 12
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'cmbDocNo
        '
        Me.cmbDocNo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDocNo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocNo.FormattingEnabled = True
        Me.cmbDocNo.Location = New System.Drawing.Point(812, 36)
        Me.cmbDocNo.Name = "cmbDocNo"
        Me.cmbDocNo.Size = New System.Drawing.Size(138, 21)
        Me.cmbDocNo.TabIndex = 11
        '
        'cmbCustomer
        '
        Me.cmbCustomer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbCustomer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(430, 36)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(244, 21)
        Me.cmbCustomer.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(679, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Document No. :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(318, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Customer :"
        '
        'cmbLocation
        '
        Me.cmbLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Location = New System.Drawing.Point(81, 36)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(234, 21)
        Me.cmbLocation.TabIndex = 7
        '
        'cmbLOB
        '
        Me.cmbLOB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbLOB.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLOB.FormattingEnabled = True
        Me.cmbLOB.Location = New System.Drawing.Point(81, 10)
        Me.cmbLOB.Name = "cmbLOB"
        Me.cmbLOB.Size = New System.Drawing.Size(234, 21)
        Me.cmbLOB.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Team :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Location :"
        '
        'cmbDocSubType
        '
        Me.cmbDocSubType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDocSubType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocSubType.FormattingEnabled = True
        Me.cmbDocSubType.Location = New System.Drawing.Point(812, 10)
        Me.cmbDocSubType.Name = "cmbDocSubType"
        Me.cmbDocSubType.Size = New System.Drawing.Size(138, 21)
        Me.cmbDocSubType.TabIndex = 5
        '
        'cmbDocType
        '
        Me.cmbDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocType.FormattingEnabled = True
        Me.cmbDocType.Location = New System.Drawing.Point(430, 10)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(244, 21)
        Me.cmbDocType.TabIndex = 3
        '
        'lblSubDocType
        '
        Me.lblSubDocType.AutoSize = True
        Me.lblSubDocType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubDocType.Location = New System.Drawing.Point(679, 13)
        Me.lblSubDocType.Name = "lblSubDocType"
        Me.lblSubDocType.Size = New System.Drawing.Size(130, 13)
        Me.lblSubDocType.TabIndex = 4
        Me.lblSubDocType.Text = "Document Sub Type :"
        '
        'lblDocType
        '
        Me.lblDocType.AutoSize = True
        Me.lblDocType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocType.Location = New System.Drawing.Point(318, 13)
        Me.lblDocType.Name = "lblDocType"
        Me.lblDocType.Size = New System.Drawing.Size(104, 13)
        Me.lblDocType.TabIndex = 2
        Me.lblDocType.Text = "Document Type :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.dgDetails)
        Me.Panel2.Controls.Add(Me.cmdReject)
        Me.Panel2.Controls.Add(Me.cmdApproveOK)
        Me.Panel2.Controls.Add(Me.cmdApproveCancel)
        Me.Panel2.Location = New System.Drawing.Point(7, 82)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1011, 530)
        Me.Panel2.TabIndex = 1
        '
        'dgDetails
        '
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDetails.Location = New System.Drawing.Point(7, 8)
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.Size = New System.Drawing.Size(996, 484)
        Me.dgDetails.TabIndex = 0
        '
        'cmdReject
        '
        Me.cmdReject.Location = New System.Drawing.Point(583, 499)
        Me.cmdReject.Name = "cmdReject"
        Me.cmdReject.Size = New System.Drawing.Size(75, 23)
        Me.cmdReject.TabIndex = 4
        Me.cmdReject.Text = "&Reject"
        '
        'cmdApproveOK
        '
        Me.cmdApproveOK.Location = New System.Drawing.Point(425, 499)
        Me.cmdApproveOK.Name = "cmdApproveOK"
        Me.cmdApproveOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdApproveOK.TabIndex = 2
        Me.cmdApproveOK.Text = "&Approve"
        '
        'cmdApproveCancel
        '
        Me.cmdApproveCancel.Location = New System.Drawing.Point(504, 499)
        Me.cmdApproveCancel.Name = "cmdApproveCancel"
        Me.cmdApproveCancel.Size = New System.Drawing.Size(73, 23)
        Me.cmdApproveCancel.TabIndex = 3
        Me.cmdApproveCancel.Text = "&Close"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.txtRemarks)
        Me.Panel3.Controls.Add(Me.txtDocValue)
        Me.Panel3.Controls.Add(Me.lblDocValue)
        Me.Panel3.Controls.Add(Me.cmdOk)
        Me.Panel3.Controls.Add(Me.dgDocDetails)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.txtDocDate)
        Me.Panel3.Controls.Add(Me.txtDocNo)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.txtCustName)
        Me.Panel3.Controls.Add(Me.txtCustCode)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(7, 82)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1011, 530)
        Me.Panel3.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Remarks :"
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtRemarks.Location = New System.Drawing.Point(128, 60)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ReadOnly = True
        Me.txtRemarks.Size = New System.Drawing.Size(547, 20)
        Me.txtRemarks.TabIndex = 12
        '
        'txtDocValue
        '
        Me.txtDocValue.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtDocValue.Location = New System.Drawing.Point(449, 33)
        Me.txtDocValue.Name = "txtDocValue"
        Me.txtDocValue.ReadOnly = True
        Me.txtDocValue.Size = New System.Drawing.Size(111, 20)
        Me.txtDocValue.TabIndex = 11
        Me.txtDocValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDocValue
        '
        Me.lblDocValue.AutoSize = True
        Me.lblDocValue.Location = New System.Drawing.Point(384, 36)
        Me.lblDocValue.Name = "lblDocValue"
        Me.lblDocValue.Size = New System.Drawing.Size(63, 13)
        Me.lblDocValue.TabIndex = 10
        Me.lblDocValue.Text = "Doc Value :"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(476, 499)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(67, 23)
        Me.cmdOk.TabIndex = 9
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'dgDocDetails
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.dgDocDetails.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgDocDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDocDetails.Location = New System.Drawing.Point(6, 92)
        Me.dgDocDetails.Name = "dgDocDetails"
        Me.dgDocDetails.ReadOnly = True
        Me.dgDocDetails.Size = New System.Drawing.Size(997, 401)
        Me.dgDocDetails.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(242, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "/"
        '
        'txtDocDate
        '
        Me.txtDocDate.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtDocDate.Location = New System.Drawing.Point(255, 33)
        Me.txtDocDate.Name = "txtDocDate"
        Me.txtDocDate.ReadOnly = True
        Me.txtDocDate.Size = New System.Drawing.Size(123, 20)
        Me.txtDocDate.TabIndex = 6
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtDocNo.Location = New System.Drawing.Point(128, 33)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.ReadOnly = True
        Me.txtDocNo.Size = New System.Drawing.Size(111, 20)
        Me.txtDocNo.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Doc No. / Date :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(242, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "/"
        '
        'txtCustName
        '
        Me.txtCustName.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtCustName.Location = New System.Drawing.Point(255, 6)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.ReadOnly = True
        Me.txtCustName.Size = New System.Drawing.Size(420, 20)
        Me.txtCustName.TabIndex = 2
        '
        'txtCustCode
        '
        Me.txtCustCode.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtCustCode.Location = New System.Drawing.Point(128, 6)
        Me.txtCustCode.Name = "txtCustCode"
        Me.txtCustCode.ReadOnly = True
        Me.txtCustCode.Size = New System.Drawing.Size(111, 20)
        Me.txtCustCode.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Customer Code / Name :"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.cmdNext)
        Me.Panel4.Controls.Add(Me.cmdLast)
        Me.Panel4.Controls.Add(Me.cmdClose)
        Me.Panel4.Location = New System.Drawing.Point(7, 82)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1011, 530)
        Me.Panel4.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.AutoScroll = True
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.PictureBox1)
        Me.Panel5.Location = New System.Drawing.Point(4, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(996, 484)
        Me.Panel5.TabIndex = 13
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(982, 466)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'cmdNext
        '
        Me.cmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(403, 498)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(44, 23)
        Me.cmdNext.TabIndex = 12
        Me.cmdNext.Text = ">>"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdLast
        '
        Me.cmdLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLast.Location = New System.Drawing.Point(353, 498)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(44, 23)
        Me.cmdLast.TabIndex = 11
        Me.cmdLast.Text = "<<"
        Me.cmdLast.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(453, 498)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(53, 23)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FrmApproval
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.KeyPreview = True
        Me.Name = "FrmApproval"
        Me.Text = "Approval"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.dgDocDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbLOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbDocSubType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubDocType As System.Windows.Forms.Label
    Friend WithEvents lblDocType As System.Windows.Forms.Label
    Friend WithEvents cmbDocNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdReject As System.Windows.Forms.Button
    Friend WithEvents cmdApproveCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApproveOK As System.Windows.Forms.Button
    Friend WithEvents dgDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDocDate As System.Windows.Forms.TextBox
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustCode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents dgDocDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents txtDocValue As System.Windows.Forms.TextBox
    Friend WithEvents lblDocValue As System.Windows.Forms.Label
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
