<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIBIS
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
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.grdResult = New System.Windows.Forms.DataGridView
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdSchema = New System.Windows.Forms.RadioButton
        Me.rdNonQuery = New System.Windows.Forms.RadioButton
        Me.cmdExecute = New System.Windows.Forms.Button
        Me.rdGrid = New System.Windows.Forms.RadioButton
        Me.rdgetSchema = New System.Windows.Forms.RadioButton
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtQuery
        '
        Me.txtQuery.Location = New System.Drawing.Point(12, 12)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(957, 109)
        Me.txtQuery.TabIndex = 0
        '
        'grdResult
        '
        Me.grdResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdResult.Location = New System.Drawing.Point(12, 157)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.Size = New System.Drawing.Size(957, 336)
        Me.grdResult.TabIndex = 1
        '
        'txtResult
        '
        Me.txtResult.Location = New System.Drawing.Point(140, 204)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(700, 109)
        Me.txtResult.TabIndex = 2
        Me.txtResult.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdSchema)
        Me.GroupBox1.Controls.Add(Me.rdNonQuery)
        Me.GroupBox1.Controls.Add(Me.cmdExecute)
        Me.GroupBox1.Controls.Add(Me.rdGrid)
        Me.GroupBox1.Controls.Add(Me.rdgetSchema)
        Me.GroupBox1.Location = New System.Drawing.Point(36, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(606, 31)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'rdSchema
        '
        Me.rdSchema.AutoSize = True
        Me.rdSchema.Location = New System.Drawing.Point(356, 10)
        Me.rdSchema.Name = "rdSchema"
        Me.rdSchema.Size = New System.Drawing.Size(136, 17)
        Me.rdSchema.TabIndex = 4
        Me.rdSchema.Text = "Execute Schema Script"
        Me.rdSchema.UseVisualStyleBackColor = True
        '
        'rdNonQuery
        '
        Me.rdNonQuery.AutoSize = True
        Me.rdNonQuery.Location = New System.Drawing.Point(250, 10)
        Me.rdNonQuery.Name = "rdNonQuery"
        Me.rdNonQuery.Size = New System.Drawing.Size(76, 17)
        Me.rdNonQuery.TabIndex = 3
        Me.rdNonQuery.Text = "Non Query"
        Me.rdNonQuery.UseVisualStyleBackColor = True
        '
        'cmdExecute
        '
        Me.cmdExecute.Location = New System.Drawing.Point(522, 7)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.Size = New System.Drawing.Size(75, 23)
        Me.cmdExecute.TabIndex = 2
        Me.cmdExecute.Text = "Execute"
        Me.cmdExecute.UseVisualStyleBackColor = True
        '
        'rdGrid
        '
        Me.rdGrid.AutoSize = True
        Me.rdGrid.Checked = True
        Me.rdGrid.Location = New System.Drawing.Point(126, 10)
        Me.rdGrid.Name = "rdGrid"
        Me.rdGrid.Size = New System.Drawing.Size(94, 17)
        Me.rdGrid.TabIndex = 1
        Me.rdGrid.TabStop = True
        Me.rdGrid.Text = "Get Recordset"
        Me.rdGrid.UseVisualStyleBackColor = True
        '
        'rdgetSchema
        '
        Me.rdgetSchema.AutoSize = True
        Me.rdgetSchema.Location = New System.Drawing.Point(12, 10)
        Me.rdgetSchema.Name = "rdgetSchema"
        Me.rdgetSchema.Size = New System.Drawing.Size(84, 17)
        Me.rdgetSchema.TabIndex = 0
        Me.rdgetSchema.Text = "Get Schema"
        Me.rdgetSchema.UseVisualStyleBackColor = True
        '
        'frmIBIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(981, 516)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.grdResult)
        Me.Controls.Add(Me.txtQuery)
        Me.Name = "frmIBIS"
        Me.Text = "frmIBIS"
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents grdResult As System.Windows.Forms.DataGridView
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdExecute As System.Windows.Forms.Button
    Friend WithEvents rdGrid As System.Windows.Forms.RadioButton
    Friend WithEvents rdgetSchema As System.Windows.Forms.RadioButton
    Friend WithEvents rdNonQuery As System.Windows.Forms.RadioButton
    Friend WithEvents rdSchema As System.Windows.Forms.RadioButton
End Class
