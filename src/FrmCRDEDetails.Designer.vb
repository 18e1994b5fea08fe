<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCRDEDetails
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
        Me.gbHeader = New System.Windows.Forms.GroupBox
        Me.txtRate = New System.Windows.Forms.TextBox
        Me.txtBalanceQty = New System.Windows.Forms.TextBox
        Me.CmbInvoice = New IBISComboBox.IBISComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtExpDate = New System.Windows.Forms.TextBox
        Me.txtMfgDate = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnBatch = New System.Windows.Forms.Button
        Me.txtBatch = New System.Windows.Forms.TextBox
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.dgDetails = New System.Windows.Forms.DataGridView
        Me.gbHeader.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbHeader
        '
        Me.gbHeader.Controls.Add(Me.txtRate)
        Me.gbHeader.Controls.Add(Me.txtBalanceQty)
        Me.gbHeader.Controls.Add(Me.CmbInvoice)
        Me.gbHeader.Controls.Add(Me.Label7)
        Me.gbHeader.Controls.Add(Me.Label6)
        Me.gbHeader.Controls.Add(Me.Label5)
        Me.gbHeader.Controls.Add(Me.txtExpDate)
        Me.gbHeader.Controls.Add(Me.txtMfgDate)
        Me.gbHeader.Controls.Add(Me.Label4)
        Me.gbHeader.Controls.Add(Me.Label3)
        Me.gbHeader.Controls.Add(Me.btnBatch)
        Me.gbHeader.Controls.Add(Me.txtBatch)
        Me.gbHeader.Controls.Add(Me.cmbProduct)
        Me.gbHeader.Controls.Add(Me.Label2)
        Me.gbHeader.Controls.Add(Me.Label1)
        Me.gbHeader.Location = New System.Drawing.Point(9, 16)
        Me.gbHeader.Name = "gbHeader"
        Me.gbHeader.Size = New System.Drawing.Size(470, 207)
        Me.gbHeader.TabIndex = 17
        Me.gbHeader.TabStop = False
        '
        'txtRate
        '
        Me.txtRate.BackColor = System.Drawing.Color.Bisque
        Me.txtRate.Location = New System.Drawing.Point(128, 183)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.ReadOnly = True
        Me.txtRate.Size = New System.Drawing.Size(117, 20)
        Me.txtRate.TabIndex = 29
        '
        'txtBalanceQty
        '
        Me.txtBalanceQty.BackColor = System.Drawing.Color.Bisque
        Me.txtBalanceQty.Location = New System.Drawing.Point(128, 157)
        Me.txtBalanceQty.Name = "txtBalanceQty"
        Me.txtBalanceQty.ReadOnly = True
        Me.txtBalanceQty.Size = New System.Drawing.Size(117, 20)
        Me.txtBalanceQty.TabIndex = 28
        '
        'CmbInvoice
        '
        Me.CmbInvoice.BackColor = System.Drawing.Color.Bisque
        Me.CmbInvoice.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatBlu
        Me.CmbInvoice.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CmbInvoice.ColumnNum = 4
        Me.CmbInvoice.ColumnWidth = "100;0;100;0"
        Me.CmbInvoice.DisplayMember = "Text"
        Me.CmbInvoice.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbInvoice.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CmbInvoice.DropDownForeColor = System.Drawing.Color.Black
        Me.CmbInvoice.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.CmbInvoice.DropDownWidth = 420
        Me.CmbInvoice.GridLineColor = System.Drawing.Color.LightGray
        Me.CmbInvoice.GridLineHorizontal = True
        Me.CmbInvoice.GridLineVertical = True
        Me.CmbInvoice.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.CmbInvoice.Location = New System.Drawing.Point(128, 130)
        Me.CmbInvoice.ManagingFastMouseMoving = True
        Me.CmbInvoice.ManagingFastMouseMovingInterval = 30
        Me.CmbInvoice.Name = "CmbInvoice"
        Me.CmbInvoice.Size = New System.Drawing.Size(221, 21)
        Me.CmbInvoice.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 16)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Rate"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Balance Qty"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Select Invoice"
        '
        'txtExpDate
        '
        Me.txtExpDate.BackColor = System.Drawing.Color.Bisque
        Me.txtExpDate.Location = New System.Drawing.Point(128, 98)
        Me.txtExpDate.Name = "txtExpDate"
        Me.txtExpDate.ReadOnly = True
        Me.txtExpDate.Size = New System.Drawing.Size(117, 20)
        Me.txtExpDate.TabIndex = 23
        '
        'txtMfgDate
        '
        Me.txtMfgDate.BackColor = System.Drawing.Color.Bisque
        Me.txtMfgDate.Location = New System.Drawing.Point(128, 72)
        Me.txtMfgDate.Name = "txtMfgDate"
        Me.txtMfgDate.ReadOnly = True
        Me.txtMfgDate.Size = New System.Drawing.Size(117, 20)
        Me.txtMfgDate.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Exp Date"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Mfg Date"
        '
        'btnBatch
        '
        Me.btnBatch.Location = New System.Drawing.Point(299, 46)
        Me.btnBatch.Name = "btnBatch"
        Me.btnBatch.Size = New System.Drawing.Size(50, 23)
        Me.btnBatch.TabIndex = 19
        Me.btnBatch.Text = "..."
        Me.btnBatch.UseVisualStyleBackColor = True
        '
        'txtBatch
        '
        Me.txtBatch.BackColor = System.Drawing.Color.Bisque
        Me.txtBatch.Location = New System.Drawing.Point(128, 46)
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatch.Size = New System.Drawing.Size(117, 20)
        Me.txtBatch.TabIndex = 18
        '
        'cmbProduct
        '
        Me.cmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.cmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FlatBlu
        Me.cmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProduct.ColumnNum = 4
        Me.cmbProduct.ColumnWidth = "300;0;0;0"
        Me.cmbProduct.DisplayMember = "Text"
        Me.cmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.cmbProduct.DropDownWidth = 320
        Me.cmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProduct.GridLineHorizontal = True
        Me.cmbProduct.GridLineVertical = True
        Me.cmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProduct.Location = New System.Drawing.Point(128, 19)
        Me.cmbProduct.ManagingFastMouseMoving = True
        Me.cmbProduct.ManagingFastMouseMovingInterval = 30
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(221, 21)
        Me.cmbProduct.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Enter Batch"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select Product"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.dgDetails)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 229)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 160)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(170, 131)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add to List"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'dgDetails
        '
        Me.dgDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDetails.Location = New System.Drawing.Point(11, 19)
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.Size = New System.Drawing.Size(451, 106)
        Me.dgDetails.TabIndex = 0
        '
        'FrmCRDEDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 400)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbHeader)
        Me.Name = "FrmCRDEDetails"
        Me.Text = "Details"
        Me.gbHeader.ResumeLayout(False)
        Me.gbHeader.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents cmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBatch As System.Windows.Forms.TextBox
    Friend WithEvents btnBatch As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtExpDate As System.Windows.Forms.TextBox
    Friend WithEvents txtMfgDate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbInvoice As IBISComboBox.IBISComboBox
    Friend WithEvents txtRate As System.Windows.Forms.TextBox
    Friend WithEvents txtBalanceQty As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgDetails As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
End Class
