<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCommissionPayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCommissionPayment))
        Me.TabOrderBDS = New System.Windows.Forms.TabControl
        Me.TabOrder = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtNetAmt = New System.Windows.Forms.TextBox
        Me.txtBDSTDSAmt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTDSAmt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtBDSAmt = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgrdCommission = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.cmbCommissionType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbPartyName = New System.Windows.Forms.ComboBox
        Me.dtComPayDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabOrderList = New System.Windows.Forms.TabPage
        Me.dgrdPayCommDetails = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSTAmt = New System.Windows.Forms.TextBox
        Me.TabOrderBDS.SuspendLayout()
        Me.TabOrder.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabOrderList.SuspendLayout()
        CType(Me.dgrdPayCommDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabOrderBDS
        '
        Me.TabOrderBDS.Controls.Add(Me.TabOrder)
        Me.TabOrderBDS.Controls.Add(Me.TabOrderList)
        Me.TabOrderBDS.Location = New System.Drawing.Point(13, 12)
        Me.TabOrderBDS.Name = "TabOrderBDS"
        Me.TabOrderBDS.SelectedIndex = 0
        Me.TabOrderBDS.Size = New System.Drawing.Size(878, 524)
        Me.TabOrderBDS.TabIndex = 5
        '
        'TabOrder
        '
        Me.TabOrder.BackColor = System.Drawing.SystemColors.Control
        Me.TabOrder.Controls.Add(Me.GroupBox3)
        Me.TabOrder.Controls.Add(Me.GroupBox2)
        Me.TabOrder.Controls.Add(Me.GroupBox1)
        Me.TabOrder.Location = New System.Drawing.Point(4, 22)
        Me.TabOrder.Name = "TabOrder"
        Me.TabOrder.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOrder.Size = New System.Drawing.Size(870, 498)
        Me.TabOrder.TabIndex = 0
        Me.TabOrder.Text = "Payment"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtSTAmt)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtNetAmt)
        Me.GroupBox3.Controls.Add(Me.txtBDSTDSAmt)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtTDSAmt)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtBDSAmt)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 447)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(858, 42)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(454, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "BDS - TDS Amt :"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(632, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Net Amt :"
        '
        'txtNetAmt
        '
        Me.txtNetAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtNetAmt.Location = New System.Drawing.Point(689, 14)
        Me.txtNetAmt.MaxLength = 10
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.ReadOnly = True
        Me.txtNetAmt.Size = New System.Drawing.Size(82, 20)
        Me.txtNetAmt.TabIndex = 51
        '
        'txtBDSTDSAmt
        '
        Me.txtBDSTDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtBDSTDSAmt.Location = New System.Drawing.Point(547, 14)
        Me.txtBDSTDSAmt.MaxLength = 10
        Me.txtBDSTDSAmt.Name = "txtBDSTDSAmt"
        Me.txtBDSTDSAmt.ReadOnly = True
        Me.txtBDSTDSAmt.Size = New System.Drawing.Size(82, 20)
        Me.txtBDSTDSAmt.TabIndex = 53
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(157, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "TDS Amt :"
        '
        'txtTDSAmt
        '
        Me.txtTDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtTDSAmt.Location = New System.Drawing.Point(216, 14)
        Me.txtTDSAmt.MaxLength = 10
        Me.txtTDSAmt.Name = "txtTDSAmt"
        Me.txtTDSAmt.ReadOnly = True
        Me.txtTDSAmt.Size = New System.Drawing.Size(82, 20)
        Me.txtTDSAmt.TabIndex = 47
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = " BDS Amt :"
        '
        'txtBDSAmt
        '
        Me.txtBDSAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtBDSAmt.Location = New System.Drawing.Point(70, 13)
        Me.txtBDSAmt.MaxLength = 10
        Me.txtBDSAmt.Name = "txtBDSAmt"
        Me.txtBDSAmt.ReadOnly = True
        Me.txtBDSAmt.Size = New System.Drawing.Size(82, 20)
        Me.txtBDSAmt.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgrdCommission)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(858, 358)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'dgrdCommission
        '
        Me.dgrdCommission.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdCommission.Location = New System.Drawing.Point(7, 14)
        Me.dgrdCommission.Name = "dgrdCommission"
        Me.dgrdCommission.Size = New System.Drawing.Size(845, 335)
        Me.dgrdCommission.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.cmbCommissionType)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cmbPartyName)
        Me.GroupBox1.Controls.Add(Me.dtComPayDate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(858, 76)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmdView
        '
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.Location = New System.Drawing.Point(389, 42)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(82, 25)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "View"
        Me.CmdView.UseVisualStyleBackColor = True
        '
        'cmbCommissionType
        '
        Me.cmbCommissionType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCommissionType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCommissionType.BackColor = System.Drawing.Color.Bisque
        Me.cmbCommissionType.FormattingEnabled = True
        Me.cmbCommissionType.Location = New System.Drawing.Point(109, 43)
        Me.cmbCommissionType.Name = "cmbCommissionType"
        Me.cmbCommissionType.Size = New System.Drawing.Size(214, 21)
        Me.cmbCommissionType.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 13)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Commission Type :"
        '
        'cmbPartyName
        '
        Me.cmbPartyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPartyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPartyName.BackColor = System.Drawing.Color.Bisque
        Me.cmbPartyName.FormattingEnabled = True
        Me.cmbPartyName.Location = New System.Drawing.Point(109, 15)
        Me.cmbPartyName.Name = "cmbPartyName"
        Me.cmbPartyName.Size = New System.Drawing.Size(214, 21)
        Me.cmbPartyName.TabIndex = 0
        '
        'dtComPayDate
        '
        Me.dtComPayDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtComPayDate.Location = New System.Drawing.Point(389, 15)
        Me.dtComPayDate.Name = "dtComPayDate"
        Me.dtComPayDate.Size = New System.Drawing.Size(82, 20)
        Me.dtComPayDate.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(347, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Agent Name    :"
        '
        'TabOrderList
        '
        Me.TabOrderList.BackColor = System.Drawing.SystemColors.Control
        Me.TabOrderList.Controls.Add(Me.dgrdPayCommDetails)
        Me.TabOrderList.Location = New System.Drawing.Point(4, 22)
        Me.TabOrderList.Name = "TabOrderList"
        Me.TabOrderList.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOrderList.Size = New System.Drawing.Size(870, 498)
        Me.TabOrderList.TabIndex = 1
        Me.TabOrderList.Text = "List"
        '
        'dgrdPayCommDetails
        '
        Me.dgrdPayCommDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdPayCommDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgrdPayCommDetails.Name = "dgrdPayCommDetails"
        Me.dgrdPayCommDetails.Size = New System.Drawing.Size(731, 541)
        Me.dgrdPayCommDetails.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtInformation)
        Me.GroupBox4.Controls.Add(Me.CmdCancel)
        Me.GroupBox4.Controls.Add(Me.CmdFind)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 542)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(878, 44)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Location = New System.Drawing.Point(12, 14)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(682, 20)
        Me.txtInformation.TabIndex = 43
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(846, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 15
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(822, 12)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 14
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(798, 12)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 13
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(774, 12)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 12
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(748, 12)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 11
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(723, 12)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(307, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "ST Amt :"
        '
        'txtSTAmt
        '
        Me.txtSTAmt.BackColor = System.Drawing.Color.Bisque
        Me.txtSTAmt.Location = New System.Drawing.Point(366, 13)
        Me.txtSTAmt.MaxLength = 10
        Me.txtSTAmt.Name = "txtSTAmt"
        Me.txtSTAmt.ReadOnly = True
        Me.txtSTAmt.Size = New System.Drawing.Size(82, 20)
        Me.txtSTAmt.TabIndex = 57
        '
        'FrmCommissionPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 594)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TabOrderBDS)
        Me.KeyPreview = True
        Me.Name = "FrmCommissionPayment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "BDSS Payment"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabOrderBDS.ResumeLayout(False)
        Me.TabOrder.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgrdCommission, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabOrderList.ResumeLayout(False)
        CType(Me.dgrdPayCommDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabOrderBDS As System.Windows.Forms.TabControl
    Friend WithEvents TabOrder As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCommissionType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbPartyName As System.Windows.Forms.ComboBox
    Friend WithEvents dtComPayDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabOrderList As System.Windows.Forms.TabPage
    Friend WithEvents dgrdPayCommDetails As System.Windows.Forms.DataGridView
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdCommission As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNetAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtBDSTDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBDSAmt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSTAmt As System.Windows.Forms.TextBox
End Class
