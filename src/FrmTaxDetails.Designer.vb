<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTaxDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtProdValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNetValue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTax2 As IBISComboBox.IBISComboBox
    Friend WithEvents dgElement As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtNetValue = New System.Windows.Forms.TextBox
        Me.txtProdValue = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmbTax2 = New IBISComboBox.IBISComboBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dgElement = New System.Windows.Forms.DataGridView
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNetValue)
        Me.GroupBox1.Controls.Add(Me.txtProdValue)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 80)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtNetValue
        '
        Me.txtNetValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtNetValue.Location = New System.Drawing.Point(104, 40)
        Me.txtNetValue.Name = "txtNetValue"
        Me.txtNetValue.ReadOnly = True
        Me.txtNetValue.Size = New System.Drawing.Size(125, 20)
        Me.txtNetValue.TabIndex = 0
        Me.txtNetValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtNetValue, "Net Product Value")
        '
        'txtProdValue
        '
        Me.txtProdValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtProdValue.Location = New System.Drawing.Point(104, 16)
        Me.txtProdValue.Name = "txtProdValue"
        Me.txtProdValue.ReadOnly = True
        Me.txtProdValue.Size = New System.Drawing.Size(125, 20)
        Me.txtProdValue.TabIndex = 0
        Me.txtProdValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtProdValue, "Product Value")
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Net Value:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Product Value:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbTax2)
        Me.GroupBox3.Controls.Add(Me.cmdOk)
        Me.GroupBox3.Controls.Add(Me.cmdCancel)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(480, 56)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'cmbTax2
        '
        Me.cmbTax2.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Classic
        Me.cmbTax2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbTax2.ColumnNum = 2
        Me.cmbTax2.ColumnWidth = "121;20"
        Me.cmbTax2.DisplayMember = "Text"
        Me.cmbTax2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTax2.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cmbTax2.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbTax2.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbTax2.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbTax2.DropDownWidth = 161
        Me.cmbTax2.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbTax2.GridLineHorizontal = False
        Me.cmbTax2.GridLineVertical = False
        Me.cmbTax2.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cmbTax2.HighlightBorderOnMouseEvents = True
        Me.cmbTax2.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.cmbTax2.Location = New System.Drawing.Point(24, 16)
        Me.cmbTax2.ManagingFastMouseMoving = True
        Me.cmbTax2.ManagingFastMouseMovingInterval = 30
        Me.cmbTax2.Name = "cmbTax2"
        Me.cmbTax2.NormalBorderColor = System.Drawing.Color.Black
        Me.cmbTax2.Size = New System.Drawing.Size(121, 21)
        Me.cmbTax2.TabIndex = 5
        Me.cmbTax2.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(320, 16)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.cmdOk, "Submit")
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(400, 16)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel Entry")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgElement)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 88)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(480, 232)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox4, "Tax Details")
        '
        'dgElement
        '
        Me.dgElement.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgElement.Location = New System.Drawing.Point(9, 15)
        Me.dgElement.Name = "dgElement"
        Me.dgElement.Size = New System.Drawing.Size(463, 210)
        Me.dgElement.TabIndex = 1
        '
        'FrmTaxDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 413)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTaxDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tax Details"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
