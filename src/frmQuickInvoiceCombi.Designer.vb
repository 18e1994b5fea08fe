<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickInvoiceCombi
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmbPackCode = New System.Windows.Forms.ComboBox()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.dgrdPack = New System.Windows.Forms.DataGridView()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.cmbPackName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgrdPack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbPackCode
        '
        Me.cmbPackCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPackCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPackCode.FormattingEnabled = True
        Me.cmbPackCode.Location = New System.Drawing.Point(2, 11)
        Me.cmbPackCode.Name = "cmbPackCode"
        Me.cmbPackCode.Size = New System.Drawing.Size(144, 21)
        Me.cmbPackCode.TabIndex = 0
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(757, 11)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(78, 22)
        Me.cmdView.TabIndex = 3
        Me.cmdView.Text = "View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'dgrdPack
        '
        Me.dgrdPack.AllowUserToAddRows = False
        Me.dgrdPack.AllowUserToDeleteRows = False
        Me.dgrdPack.AllowUserToResizeRows = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        Me.dgrdPack.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgrdPack.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdPack.Location = New System.Drawing.Point(2, 39)
        Me.dgrdPack.Name = "dgrdPack"
        Me.dgrdPack.Size = New System.Drawing.Size(989, 480)
        Me.dgrdPack.TabIndex = 4
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(355, 525)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(101, 22)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(614, 525)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(101, 22)
        Me.CmdCancel.TabIndex = 6
        Me.CmdCancel.Text = "Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(683, 13)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(68, 20)
        Me.txtQty.TabIndex = 2
        '
        'cmbPackName
        '
        Me.cmbPackName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPackName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPackName.FormattingEnabled = True
        Me.cmbPackName.Location = New System.Drawing.Point(152, 13)
        Me.cmbPackName.Name = "cmbPackName"
        Me.cmbPackName.Size = New System.Drawing.Size(469, 21)
        Me.cmbPackName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(631, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Quantity:"
        '
        'frmQuickInvoiceCombi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 561)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbPackName)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.dgrdPack)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.cmbPackCode)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuickInvoiceCombi"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmQuickInvoiceCombi"
        CType(Me.dgrdPack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbPackCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents dgrdPack As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents cmbPackName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
