<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChqNoUpdate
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
        Me.cmbCustomer = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpRecFromDate = New System.Windows.Forms.DateTimePicker
        Me.dtpRecToDate = New System.Windows.Forms.DateTimePicker
        Me.dtpChqFromDate = New System.Windows.Forms.DateTimePicker
        Me.dtpChqToDate = New System.Windows.Forms.DateTimePicker
        Me.cmdView = New System.Windows.Forms.Button
        Me.dgrdDetails = New System.Windows.Forms.DataGridView
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.cmdCancel = New System.Windows.Forms.Button
        CType(Me.dgrdDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbCustomer
        '
        Me.cmbCustomer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbCustomer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(127, 30)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(391, 21)
        Me.cmbCustomer.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Customer Name :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Receipt Date Between :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Cheque Date Between :"
        '
        'dtpRecFromDate
        '
        Me.dtpRecFromDate.Checked = False
        Me.dtpRecFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRecFromDate.Location = New System.Drawing.Point(127, 56)
        Me.dtpRecFromDate.Name = "dtpRecFromDate"
        Me.dtpRecFromDate.ShowCheckBox = True
        Me.dtpRecFromDate.Size = New System.Drawing.Size(101, 20)
        Me.dtpRecFromDate.TabIndex = 5
        '
        'dtpRecToDate
        '
        Me.dtpRecToDate.Checked = False
        Me.dtpRecToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRecToDate.Location = New System.Drawing.Point(234, 56)
        Me.dtpRecToDate.Name = "dtpRecToDate"
        Me.dtpRecToDate.ShowCheckBox = True
        Me.dtpRecToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpRecToDate.TabIndex = 6
        '
        'dtpChqFromDate
        '
        Me.dtpChqFromDate.Checked = False
        Me.dtpChqFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpChqFromDate.Location = New System.Drawing.Point(127, 81)
        Me.dtpChqFromDate.Name = "dtpChqFromDate"
        Me.dtpChqFromDate.ShowCheckBox = True
        Me.dtpChqFromDate.Size = New System.Drawing.Size(101, 20)
        Me.dtpChqFromDate.TabIndex = 8
        '
        'dtpChqToDate
        '
        Me.dtpChqToDate.Checked = False
        Me.dtpChqToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpChqToDate.Location = New System.Drawing.Point(234, 81)
        Me.dtpChqToDate.Name = "dtpChqToDate"
        Me.dtpChqToDate.ShowCheckBox = True
        Me.dtpChqToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpChqToDate.TabIndex = 9
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(337, 81)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(89, 23)
        Me.cmdView.TabIndex = 10
        Me.cmdView.Text = "&View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'dgrdDetails
        '
        Me.dgrdDetails.AllowUserToAddRows = False
        Me.dgrdDetails.AllowUserToDeleteRows = False
        Me.dgrdDetails.AllowUserToOrderColumns = True
        Me.dgrdDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDetails.Location = New System.Drawing.Point(6, 107)
        Me.dgrdDetails.Name = "dgrdDetails"
        Me.dgrdDetails.Size = New System.Drawing.Size(1011, 488)
        Me.dgrdDetails.TabIndex = 11
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(831, 601)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(89, 23)
        Me.cmdUpdate.TabIndex = 12
        Me.cmdUpdate.Text = "&Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Location Name :"
        '
        'cmbLocation
        '
        Me.cmbLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Location = New System.Drawing.Point(127, 4)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(391, 21)
        Me.cmbLocation.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(923, 601)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(89, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'FrmChqNoUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbLocation)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.dgrdDetails)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.dtpChqToDate)
        Me.Controls.Add(Me.dtpChqFromDate)
        Me.Controls.Add(Me.dtpRecToDate)
        Me.Controls.Add(Me.dtpRecFromDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbCustomer)
        Me.Name = "FrmChqNoUpdate"
        Me.Text = "Cheque No. Updation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgrdDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpRecFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpRecToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpChqFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpChqToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents dgrdDetails As System.Windows.Forms.DataGridView
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
