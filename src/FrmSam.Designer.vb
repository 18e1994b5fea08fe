<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSam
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
        Me.tbSam = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.tbView = New System.Windows.Forms.TabPage
        Me.gbHeader = New System.Windows.Forms.GroupBox
        Me.lblDocNo = New System.Windows.Forms.Label
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.lblDocDate = New System.Windows.Forms.Label
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.lblEntryNo = New System.Windows.Forms.Label
        Me.cmbEntryNo = New IBISComboBox.IBISComboBox
        Me.lblReason = New System.Windows.Forms.Label
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.cmbCustomer = New IBISComboBox.IBISComboBox
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.gbDetail = New System.Windows.Forms.GroupBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.lblBatch = New System.Windows.Forms.Label
        Me.cmbBatch = New IBISComboBox.IBISComboBox
        Me.lblAvlQty = New System.Windows.Forms.Label
        Me.txtAvlQty = New System.Windows.Forms.TextBox
        Me.lblToBatch = New System.Windows.Forms.Label
        Me.cmbToBatch = New IBISComboBox.IBISComboBox
        Me.lblQty = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.cmdAddLine = New System.Windows.Forms.Button
        Me.cmdRemoveLine = New System.Windows.Forms.Button
        Me.dgvDetails = New System.Windows.Forms.DataGridView
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.dgvFind = New System.Windows.Forms.DataGridView
        Me.cmdView = New System.Windows.Forms.Button
        Me.tbSam.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.gbHeader.SuspendLayout()
        Me.gbDetail.SuspendLayout()
        CType(Me.dgvDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbSam
        '
        Me.tbSam.Name = "tbSam"
        Me.tbSam.Location = New System.Drawing.Point(4, 4)
        Me.tbSam.Size = New System.Drawing.Size(980, 560)
        Me.tbSam.Controls.Add(Me.tbDetails)
        Me.tbSam.Controls.Add(Me.tbView)
        '
        'tbDetails
        '
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Text = "Details"
        Me.tbDetails.UseVisualStyleBackColor = True
        Me.tbDetails.Controls.Add(Me.gbHeader)
        Me.tbDetails.Controls.Add(Me.gbDetail)
        Me.tbDetails.Controls.Add(Me.GroupBox2)
        '
        'tbView
        '
        Me.tbView.Name = "tbView"
        Me.tbView.Text = "View"
        Me.tbView.UseVisualStyleBackColor = True
        Me.tbView.Controls.Add(Me.dgvFind)
        Me.tbView.Controls.Add(Me.cmdView)
        '
        'gbHeader
        '
        Me.gbHeader.Name = "gbHeader"
        Me.gbHeader.Location = New System.Drawing.Point(6, 4)
        Me.gbHeader.Size = New System.Drawing.Size(960, 110)
        Me.gbHeader.Controls.Add(Me.lblDocNo)
        Me.gbHeader.Controls.Add(Me.txtDocNo)
        Me.gbHeader.Controls.Add(Me.lblDocDate)
        Me.gbHeader.Controls.Add(Me.dtpDocDate)
        Me.gbHeader.Controls.Add(Me.lblEntryNo)
        Me.gbHeader.Controls.Add(Me.cmbEntryNo)
        Me.gbHeader.Controls.Add(Me.lblReason)
        Me.gbHeader.Controls.Add(Me.cmbReason)
        Me.gbHeader.Controls.Add(Me.lblCustomer)
        Me.gbHeader.Controls.Add(Me.cmbCustomer)
        Me.gbHeader.Controls.Add(Me.lblRefNo)
        Me.gbHeader.Controls.Add(Me.txtRefNo)
        Me.gbHeader.Controls.Add(Me.dtpRefDate)
        '
        'lblDocNo
        '
        Me.lblDocNo.Name = "lblDocNo"
        Me.lblDocNo.Location = New System.Drawing.Point(10, 20)
        Me.lblDocNo.Size = New System.Drawing.Size(70, 20)
        Me.lblDocNo.Text = "Doc No:"
        Me.lblDocNo.AutoSize = False
        '
        'txtDocNo
        '
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Location = New System.Drawing.Point(85, 18)
        Me.txtDocNo.Size = New System.Drawing.Size(150, 20)
        Me.txtDocNo.ReadOnly = True
        '
        'lblDocDate
        '
        Me.lblDocDate.Name = "lblDocDate"
        Me.lblDocDate.Location = New System.Drawing.Point(250, 20)
        Me.lblDocDate.Size = New System.Drawing.Size(70, 20)
        Me.lblDocDate.Text = "Doc Date:"
        Me.lblDocDate.AutoSize = False
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.Location = New System.Drawing.Point(325, 18)
        Me.dtpDocDate.Size = New System.Drawing.Size(110, 20)
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.dtpDocDate.CustomFormat = "dd/MM/yyyy"
        '
        'lblEntryNo
        '
        Me.lblEntryNo.Name = "lblEntryNo"
        Me.lblEntryNo.Location = New System.Drawing.Point(450, 20)
        Me.lblEntryNo.Size = New System.Drawing.Size(70, 20)
        Me.lblEntryNo.Text = "Entry No:"
        Me.lblEntryNo.AutoSize = False
        '
        'cmbEntryNo
        '
        Me.cmbEntryNo.Name = "cmbEntryNo"
        Me.cmbEntryNo.Location = New System.Drawing.Point(525, 18)
        Me.cmbEntryNo.Size = New System.Drawing.Size(200, 21)
        Me.cmbEntryNo.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblReason
        '
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Location = New System.Drawing.Point(10, 50)
        Me.lblReason.Size = New System.Drawing.Size(70, 20)
        Me.lblReason.Text = "Reason:"
        Me.lblReason.AutoSize = False
        '
        'cmbReason
        '
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Location = New System.Drawing.Point(85, 48)
        Me.cmbReason.Size = New System.Drawing.Size(220, 21)
        Me.cmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblCustomer
        '
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Location = New System.Drawing.Point(320, 50)
        Me.lblCustomer.Size = New System.Drawing.Size(70, 20)
        Me.lblCustomer.Text = "Customer:"
        Me.lblCustomer.AutoSize = False
        '
        'cmbCustomer
        '
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Location = New System.Drawing.Point(395, 48)
        Me.cmbCustomer.Size = New System.Drawing.Size(300, 21)
        Me.cmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblRefNo
        '
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Location = New System.Drawing.Point(10, 80)
        Me.lblRefNo.Size = New System.Drawing.Size(70, 20)
        Me.lblRefNo.Text = "Ref No:"
        Me.lblRefNo.AutoSize = False
        '
        'txtRefNo
        '
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Location = New System.Drawing.Point(85, 78)
        Me.txtRefNo.Size = New System.Drawing.Size(150, 20)
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.Location = New System.Drawing.Point(250, 78)
        Me.dtpRefDate.Size = New System.Drawing.Size(110, 20)
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
Me.dtpRefDate.CustomFormat = "dd/MM/yyyy"
Me.dtpRefDate.ShowCheckBox = True
        '
        'gbDetail
        '
        Me.gbDetail.Name = "gbDetail"
        Me.gbDetail.Location = New System.Drawing.Point(6, 118)
        Me.gbDetail.Size = New System.Drawing.Size(960, 340)
        Me.gbDetail.Controls.Add(Me.lblProduct)
        Me.gbDetail.Controls.Add(Me.cmbProduct)
        Me.gbDetail.Controls.Add(Me.lblBatch)
        Me.gbDetail.Controls.Add(Me.cmbBatch)
        Me.gbDetail.Controls.Add(Me.lblAvlQty)
        Me.gbDetail.Controls.Add(Me.txtAvlQty)
        Me.gbDetail.Controls.Add(Me.lblToBatch)
        Me.gbDetail.Controls.Add(Me.cmbToBatch)
        Me.gbDetail.Controls.Add(Me.lblQty)
        Me.gbDetail.Controls.Add(Me.txtQty)
        Me.gbDetail.Controls.Add(Me.cmdAddLine)
        Me.gbDetail.Controls.Add(Me.cmdRemoveLine)
        Me.gbDetail.Controls.Add(Me.dgvDetails)
        Me.gbDetail.Controls.Add(Me.lblRemarks)
        Me.gbDetail.Controls.Add(Me.txtRemarks)
        '
        'lblProduct
        '
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Location = New System.Drawing.Point(10, 20)
        Me.lblProduct.Size = New System.Drawing.Size(60, 20)
        Me.lblProduct.Text = "Product:"
        Me.lblProduct.AutoSize = False
        '
        'cmbProduct
        '
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Location = New System.Drawing.Point(75, 18)
        Me.cmbProduct.Size = New System.Drawing.Size(280, 21)
        Me.cmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblBatch
        '
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Location = New System.Drawing.Point(365, 20)
        Me.lblBatch.Size = New System.Drawing.Size(45, 20)
        Me.lblBatch.Text = "Batch:"
        Me.lblBatch.AutoSize = False
        '
        'cmbBatch
        '
        Me.cmbBatch.Name = "cmbBatch"
        Me.cmbBatch.Location = New System.Drawing.Point(410, 18)
        Me.cmbBatch.Size = New System.Drawing.Size(120, 21)
        Me.cmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblAvlQty
        '
        Me.lblAvlQty.Name = "lblAvlQty"
        Me.lblAvlQty.Location = New System.Drawing.Point(540, 20)
        Me.lblAvlQty.Size = New System.Drawing.Size(55, 20)
        Me.lblAvlQty.Text = "Avl Qty:"
        Me.lblAvlQty.AutoSize = False
        '
        'txtAvlQty
        '
        Me.txtAvlQty.Name = "txtAvlQty"
        Me.txtAvlQty.Location = New System.Drawing.Point(595, 18)
        Me.txtAvlQty.Size = New System.Drawing.Size(70, 20)
        Me.txtAvlQty.ReadOnly = True
        '
        'lblToBatch
        '
        Me.lblToBatch.Name = "lblToBatch"
        Me.lblToBatch.Location = New System.Drawing.Point(10, 50)
        Me.lblToBatch.Size = New System.Drawing.Size(60, 20)
        Me.lblToBatch.Text = "To Batch:"
        Me.lblToBatch.AutoSize = False
        '
        'cmbToBatch
        '
        Me.cmbToBatch.Name = "cmbToBatch"
        Me.cmbToBatch.Location = New System.Drawing.Point(75, 48)
        Me.cmbToBatch.Size = New System.Drawing.Size(120, 21)
        Me.cmbToBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        '
        'lblQty
        '
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Location = New System.Drawing.Point(675, 20)
        Me.lblQty.Size = New System.Drawing.Size(30, 20)
        Me.lblQty.Text = "Qty:"
        Me.lblQty.AutoSize = False
        '
        'txtQty
        '
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Location = New System.Drawing.Point(705, 18)
        Me.txtQty.Size = New System.Drawing.Size(70, 20)
        '
        'cmdAddLine
        '
        Me.cmdAddLine.Name = "cmdAddLine"
        Me.cmdAddLine.Location = New System.Drawing.Point(785, 16)
        Me.cmdAddLine.Size = New System.Drawing.Size(80, 24)
        Me.cmdAddLine.Text = "Add Line"
        '
        'cmdRemoveLine
        '
        Me.cmdRemoveLine.Name = "cmdRemoveLine"
        Me.cmdRemoveLine.Location = New System.Drawing.Point(870, 16)
        Me.cmdRemoveLine.Size = New System.Drawing.Size(80, 24)
        Me.cmdRemoveLine.Text = "Remove Line"
        '
        'dgvDetails
        '
        Me.dgvDetails.Name = "dgvDetails"
        Me.dgvDetails.Location = New System.Drawing.Point(10, 78)
        Me.dgvDetails.Size = New System.Drawing.Size(940, 220)
        Me.dgvDetails.AllowUserToAddRows = False
Me.dgvDetails.AllowUserToDeleteRows = False
Me.dgvDetails.ReadOnly = True
Me.dgvDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblRemarks
        '
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Location = New System.Drawing.Point(10, 308)
        Me.lblRemarks.Size = New System.Drawing.Size(60, 20)
        Me.lblRemarks.Text = "Remarks:"
        Me.lblRemarks.AutoSize = False
        '
        'txtRemarks
        '
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Location = New System.Drawing.Point(75, 306)
        Me.txtRemarks.Size = New System.Drawing.Size(875, 20)
        Me.txtRemarks.MaxLength = 250
        '
        'GroupBox2
        '
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Location = New System.Drawing.Point(6, 460)
        Me.GroupBox2.Size = New System.Drawing.Size(960, 70)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        '
        'cmdAdd
        '
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Location = New System.Drawing.Point(10, 20)
        Me.cmdAdd.Size = New System.Drawing.Size(80, 28)
        Me.cmdAdd.Text = "&Add"
        '
        'CmdSave
        '
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Location = New System.Drawing.Point(95, 20)
        Me.CmdSave.Size = New System.Drawing.Size(80, 28)
        Me.CmdSave.Text = "&Save"
        '
        'cmdFind
        '
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Location = New System.Drawing.Point(180, 20)
        Me.cmdFind.Size = New System.Drawing.Size(80, 28)
        Me.cmdFind.Text = "&Find"
        '
        'CmdCancel
        '
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Location = New System.Drawing.Point(265, 20)
        Me.CmdCancel.Size = New System.Drawing.Size(80, 28)
        Me.CmdCancel.Text = "&Cancel"
        '
        'txtInformation
        '
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Location = New System.Drawing.Point(355, 22)
        Me.txtInformation.Size = New System.Drawing.Size(595, 24)
        Me.txtInformation.ReadOnly = True
        '
        'dgvFind
        '
        Me.dgvFind.Name = "dgvFind"
        Me.dgvFind.Location = New System.Drawing.Point(6, 6)
        Me.dgvFind.Size = New System.Drawing.Size(960, 470)
        Me.dgvFind.AllowUserToAddRows = False
Me.dgvFind.AllowUserToDeleteRows = False
Me.dgvFind.ReadOnly = True
Me.dgvFind.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'cmdView
        '
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Location = New System.Drawing.Point(6, 485)
        Me.cmdView.Size = New System.Drawing.Size(80, 28)
        Me.cmdView.Text = "&View"
        '
        'FrmSam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 570)
        Me.Controls.Add(Me.tbSam)
        Me.KeyPreview = True
        Me.Name = "FrmSam"
        Me.Text = "Stock Adjustment"
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDetail.ResumeLayout(False)
        Me.gbDetail.PerformLayout()
        Me.gbHeader.ResumeLayout(False)
        Me.gbHeader.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.tbView.PerformLayout()
        Me.tbDetails.ResumeLayout(False)
        Me.tbDetails.PerformLayout()
        Me.tbSam.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbSam As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents lblDocNo As System.Windows.Forms.Label
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDocDate As System.Windows.Forms.Label
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEntryNo As System.Windows.Forms.Label
    Friend WithEvents cmbEntryNo As IBISComboBox.IBISComboBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents cmbReason As IBISComboBox.IBISComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents cmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbDetail As System.Windows.Forms.GroupBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents cmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents cmbBatch As IBISComboBox.IBISComboBox
    Friend WithEvents lblAvlQty As System.Windows.Forms.Label
    Friend WithEvents txtAvlQty As System.Windows.Forms.TextBox
    Friend WithEvents lblToBatch As System.Windows.Forms.Label
    Friend WithEvents cmbToBatch As IBISComboBox.IBISComboBox
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddLine As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveLine As System.Windows.Forms.Button
    Friend WithEvents dgvDetails As System.Windows.Forms.DataGridView
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents dgvFind As System.Windows.Forms.DataGridView
    Friend WithEvents cmdView As System.Windows.Forms.Button
End Class
