<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDueDate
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.txtCRDays = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnView = New System.Windows.Forms.Button
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbLOC = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbLOB = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.mskDueDate = New System.Windows.Forms.MaskedTextBox
        Me.dgView = New System.Windows.Forms.DataGridView
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.dgInvDetails = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.dgInvDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.txtCRDays)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnView)
        Me.Panel1.Controls.Add(Me.dtpToDate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.dtpFromDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbLOC)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbLOB)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(728, 129)
        Me.Panel1.TabIndex = 0
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(168, 93)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(128, 26)
        Me.btnUpdate.TabIndex = 13
        Me.btnUpdate.Text = "Update Due date"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'txtCRDays
        '
        Me.txtCRDays.Location = New System.Drawing.Point(76, 96)
        Me.txtCRDays.Name = "txtCRDays"
        Me.txtCRDays.Size = New System.Drawing.Size(82, 20)
        Me.txtCRDays.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "CR Days :"
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(308, 64)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(99, 23)
        Me.btnView.TabIndex = 10
        Me.btnView.Text = "Get Invoices"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'dtpToDate
        '
        Me.dtpToDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(217, 65)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(84, 20)
        Me.dtpToDate.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(164, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "To Date :"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(76, 65)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(82, 20)
        Me.dtpFromDate.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "From Date :"
        '
        'cmbLOC
        '
        Me.cmbLOC.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLOC.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoFisso_3D
        Me.cmbLOC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLOC.ColumnNum = 4
        Me.cmbLOC.ColumnWidth = "276;0;0;0"
        Me.cmbLOC.DisplayMember = "Text"
        Me.cmbLOC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLOC.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLOC.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLOC.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLOC.DropDownWidth = 300
        Me.cmbLOC.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLOC.GridLineHorizontal = True
        Me.cmbLOC.GridLineVertical = True
        Me.cmbLOC.IntegralHeight = False
        Me.cmbLOC.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLOC.Location = New System.Drawing.Point(76, 35)
        Me.cmbLOC.ManagingFastMouseMoving = True
        Me.cmbLOC.ManagingFastMouseMovingInterval = 30
        Me.cmbLOC.Name = "cmbLOC"
        Me.cmbLOC.Size = New System.Drawing.Size(332, 21)
        Me.cmbLOC.TabIndex = 5
        Me.cmbLOC.Tag = "SndTransporter.LOC_ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Location :"
        '
        'cmbLOB
        '
        Me.cmbLOB.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLOB.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.BordoFisso_3D
        Me.cmbLOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLOB.ColumnNum = 4
        Me.cmbLOB.ColumnWidth = "276;0;0;0"
        Me.cmbLOB.DisplayMember = "Text"
        Me.cmbLOB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLOB.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLOB.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLOB.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbLOB.DropDownWidth = 300
        Me.cmbLOB.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLOB.GridLineHorizontal = True
        Me.cmbLOB.GridLineVertical = True
        Me.cmbLOB.IntegralHeight = False
        Me.cmbLOB.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLOB.Location = New System.Drawing.Point(76, 7)
        Me.cmbLOB.ManagingFastMouseMoving = True
        Me.cmbLOB.ManagingFastMouseMovingInterval = 30
        Me.cmbLOB.Name = "cmbLOB"
        Me.cmbLOB.Size = New System.Drawing.Size(332, 21)
        Me.cmbLOB.TabIndex = 3
        Me.cmbLOB.Tag = "SndTransporter.LOC_ID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Division :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.mskDueDate)
        Me.Panel2.Controls.Add(Me.dgView)
        Me.Panel2.Location = New System.Drawing.Point(6, 144)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(728, 484)
        Me.Panel2.TabIndex = 1
        '
        'mskDueDate
        '
        Me.mskDueDate.Location = New System.Drawing.Point(109, 147)
        Me.mskDueDate.Name = "mskDueDate"
        Me.mskDueDate.Size = New System.Drawing.Size(106, 20)
        Me.mskDueDate.TabIndex = 1
        Me.mskDueDate.Visible = False
        '
        'dgView
        '
        Me.dgView.AllowUserToResizeColumns = False
        Me.dgView.AllowUserToResizeRows = False
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgView.Location = New System.Drawing.Point(5, 9)
        Me.dgView.Name = "dgView"
        Me.dgView.Size = New System.Drawing.Size(715, 467)
        Me.dgView.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.dgInvDetails)
        Me.Panel3.Location = New System.Drawing.Point(739, 144)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(274, 484)
        Me.Panel3.TabIndex = 2
        '
        'dgInvDetails
        '
        Me.dgInvDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgInvDetails.Location = New System.Drawing.Point(6, 7)
        Me.dgInvDetails.Name = "dgInvDetails"
        Me.dgInvDetails.Size = New System.Drawing.Size(261, 469)
        Me.dgInvDetails.TabIndex = 0
        '
        'FrmDueDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 635)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmDueDate"
        Me.Text = "Due Date Updation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgInvDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLOC As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbLOB As IBISComboBox.IBISComboBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents txtCRDays As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgView As System.Windows.Forms.DataGridView
    Friend WithEvents mskDueDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dgInvDetails As System.Windows.Forms.DataGridView
End Class
