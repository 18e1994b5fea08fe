<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBatchMfgExpUpdate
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgView = New System.Windows.Forms.DataGridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.mskExpDate = New System.Windows.Forms.MaskedTextBox
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.mskMfgDate = New System.Windows.Forms.MaskedTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbProd_code = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbprod_name = New IBISComboBox.IBISComboBox
        Me.btnView = New System.Windows.Forms.Button
        Me.cmbLOC = New IBISComboBox.IBISComboBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgView
        '
        Me.dgView.AllowUserToAddRows = False
        Me.dgView.AllowUserToDeleteRows = False
        Me.dgView.AllowUserToResizeColumns = False
        Me.dgView.AllowUserToResizeRows = False
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.dgView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgView.Location = New System.Drawing.Point(5, 9)
        Me.dgView.Name = "dgView"
        Me.dgView.Size = New System.Drawing.Size(629, 459)
        Me.dgView.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.mskExpDate)
        Me.Panel2.Controls.Add(Me.btnUpdate)
        Me.Panel2.Controls.Add(Me.mskMfgDate)
        Me.Panel2.Controls.Add(Me.dgView)
        Me.Panel2.Location = New System.Drawing.Point(5, 90)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(643, 522)
        Me.Panel2.TabIndex = 1
        '
        'mskExpDate
        '
        Me.mskExpDate.Location = New System.Drawing.Point(237, 147)
        Me.mskExpDate.Name = "mskExpDate"
        Me.mskExpDate.Size = New System.Drawing.Size(106, 20)
        Me.mskExpDate.TabIndex = 2
        Me.mskExpDate.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(506, 481)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(128, 26)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'mskMfgDate
        '
        Me.mskMfgDate.Location = New System.Drawing.Point(109, 147)
        Me.mskMfgDate.Name = "mskMfgDate"
        Me.mskMfgDate.Size = New System.Drawing.Size(106, 20)
        Me.mskMfgDate.TabIndex = 1
        Me.mskMfgDate.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbProd_code)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbprod_name)
        Me.Panel1.Controls.Add(Me.btnView)
        Me.Panel1.Controls.Add(Me.cmbLOC)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(5, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(643, 73)
        Me.Panel1.TabIndex = 0
        '
        'cmbProd_code
        '
        Me.cmbProd_code.BackColor = System.Drawing.SystemColors.Window
        Me.cmbProd_code.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FLAT
        Me.cmbProd_code.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProd_code.ColumnNum = 5
        Me.cmbProd_code.ColumnWidth = "108;0;0;0;0"
        Me.cmbProd_code.DisplayMember = "Text"
        Me.cmbProd_code.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProd_code.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProd_code.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProd_code.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbProd_code.DropDownWidth = 128
        Me.cmbProd_code.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProd_code.GridLineHorizontal = True
        Me.cmbProd_code.GridLineVertical = True
        Me.cmbProd_code.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbProd_code.Location = New System.Drawing.Point(123, 40)
        Me.cmbProd_code.ManagingFastMouseMoving = True
        Me.cmbProd_code.ManagingFastMouseMovingInterval = 30
        Me.cmbProd_code.Name = "cmbProd_code"
        Me.cmbProd_code.Size = New System.Drawing.Size(108, 21)
        Me.cmbProd_code.TabIndex = 3
        Me.cmbProd_code.Tag = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Product Code / Name"
        '
        'cmbprod_name
        '
        Me.cmbprod_name.BackColor = System.Drawing.SystemColors.Window
        Me.cmbprod_name.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FLAT
        Me.cmbprod_name.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbprod_name.ColumnNum = 5
        Me.cmbprod_name.ColumnWidth = "219;0;0;0;0"
        Me.cmbprod_name.DisplayMember = "Text"
        Me.cmbprod_name.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbprod_name.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbprod_name.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbprod_name.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbprod_name.DropDownWidth = 239
        Me.cmbprod_name.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbprod_name.GridLineHorizontal = True
        Me.cmbprod_name.GridLineVertical = True
        Me.cmbprod_name.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbprod_name.Location = New System.Drawing.Point(237, 40)
        Me.cmbprod_name.ManagingFastMouseMoving = True
        Me.cmbprod_name.ManagingFastMouseMovingInterval = 30
        Me.cmbprod_name.Name = "cmbprod_name"
        Me.cmbprod_name.Size = New System.Drawing.Size(219, 21)
        Me.cmbprod_name.TabIndex = 4
        Me.cmbprod_name.Tag = ""
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(462, 40)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(99, 23)
        Me.btnView.TabIndex = 5
        Me.btnView.Text = "View Batches"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'cmbLOC
        '
        Me.cmbLOC.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLOC.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.FLAT
        Me.cmbLOC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLOC.ColumnNum = 4
        Me.cmbLOC.ColumnWidth = "276;0;0;0"
        Me.cmbLOC.DisplayMember = "Text"
        Me.cmbLOC.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLOC.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLOC.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLOC.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Combo
        Me.cmbLOC.DropDownWidth = 300
        Me.cmbLOC.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLOC.GridLineHorizontal = True
        Me.cmbLOC.GridLineVertical = True
        Me.cmbLOC.IntegralHeight = False
        Me.cmbLOC.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbLOC.Location = New System.Drawing.Point(124, 10)
        Me.cmbLOC.ManagingFastMouseMoving = True
        Me.cmbLOC.ManagingFastMouseMovingInterval = 30
        Me.cmbLOC.Name = "cmbLOC"
        Me.cmbLOC.Size = New System.Drawing.Size(332, 21)
        Me.cmbLOC.TabIndex = 1
        Me.cmbLOC.Tag = "SndTransporter.LOC_ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Location :"
        '
        'FrmBatchMfgExpUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 621)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.Name = "FrmBatchMfgExpUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Batch Manufacturing / Expiry Date Updation"
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgView As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents mskMfgDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents cmbLOC As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbprod_name As IBISComboBox.IBISComboBox
    Friend WithEvents mskExpDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmbProd_code As IBISComboBox.IBISComboBox
End Class
