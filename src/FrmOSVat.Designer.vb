<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOSVat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOSVat))
        Me.TabOSVAT = New System.Windows.Forms.TabControl
        Me.tpOSVat = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgrdOSVAT = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CMBINVOICE = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtInvoiceDate = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdAddDetails = New System.Windows.Forms.Button
        Me.cmbPartyName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpOSVATlist = New System.Windows.Forms.TabPage
        Me.dgrdOsVATDetails = New System.Windows.Forms.DataGridView
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.TabOSVAT.SuspendLayout()
        Me.tpOSVat.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgrdOSVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tpOSVATlist.SuspendLayout()
        CType(Me.dgrdOsVATDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabOSVAT
        '
        Me.TabOSVAT.Controls.Add(Me.tpOSVat)
        Me.TabOSVAT.Controls.Add(Me.tpOSVATlist)
        Me.TabOSVAT.Location = New System.Drawing.Point(14, 13)
        Me.TabOSVAT.Name = "TabOSVAT"
        Me.TabOSVAT.SelectedIndex = 0
        Me.TabOSVAT.Size = New System.Drawing.Size(1012, 495)
        Me.TabOSVAT.TabIndex = 7
        '
        'tpOSVat
        '
        Me.tpOSVat.BackColor = System.Drawing.SystemColors.Control
        Me.tpOSVat.Controls.Add(Me.GroupBox2)
        Me.tpOSVat.Controls.Add(Me.GroupBox1)
        Me.tpOSVat.Location = New System.Drawing.Point(4, 22)
        Me.tpOSVat.Name = "tpOSVat"
        Me.tpOSVat.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOSVat.Size = New System.Drawing.Size(1004, 469)
        Me.tpOSVat.TabIndex = 0
        Me.tpOSVat.Text = "OS/VAT"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgrdOSVAT)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(986, 379)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'dgrdOSVAT
        '
        Me.dgrdOSVAT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOSVAT.Location = New System.Drawing.Point(10, 19)
        Me.dgrdOSVAT.Name = "dgrdOSVAT"
        Me.dgrdOSVAT.Size = New System.Drawing.Size(965, 351)
        Me.dgrdOSVAT.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CMBINVOICE)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtInvoiceDate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmdAddDetails)
        Me.GroupBox1.Controls.Add(Me.cmbPartyName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(986, 75)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header"
        '
        'CMBINVOICE
        '
        Me.CMBINVOICE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CMBINVOICE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CMBINVOICE.BackColor = System.Drawing.Color.Bisque
        Me.CMBINVOICE.FormattingEnabled = True
        Me.CMBINVOICE.Location = New System.Drawing.Point(92, 42)
        Me.CMBINVOICE.Name = "CMBINVOICE"
        Me.CMBINVOICE.Size = New System.Drawing.Size(224, 21)
        Me.CMBINVOICE.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Invoice No      :"
        '
        'dtInvoiceDate
        '
        Me.dtInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDate.Location = New System.Drawing.Point(400, 44)
        Me.dtInvoiceDate.Name = "dtInvoiceDate"
        Me.dtInvoiceDate.Size = New System.Drawing.Size(86, 20)
        Me.dtInvoiceDate.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(321, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Invoice Date  :"
        '
        'cmdAddDetails
        '
        Me.cmdAddDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddDetails.Location = New System.Drawing.Point(498, 43)
        Me.cmdAddDetails.Name = "cmdAddDetails"
        Me.cmdAddDetails.Size = New System.Drawing.Size(92, 22)
        Me.cmdAddDetails.TabIndex = 3
        Me.cmdAddDetails.Text = "Add Details"
        Me.cmdAddDetails.UseVisualStyleBackColor = True
        '
        'cmbPartyName
        '
        Me.cmbPartyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPartyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPartyName.BackColor = System.Drawing.Color.Bisque
        Me.cmbPartyName.FormattingEnabled = True
        Me.cmbPartyName.Location = New System.Drawing.Point(92, 15)
        Me.cmbPartyName.Name = "cmbPartyName"
        Me.cmbPartyName.Size = New System.Drawing.Size(394, 21)
        Me.cmbPartyName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Agent Name    :"
        '
        'tpOSVATlist
        '
        Me.tpOSVATlist.BackColor = System.Drawing.SystemColors.Control
        Me.tpOSVATlist.Controls.Add(Me.dgrdOsVATDetails)
        Me.tpOSVATlist.Location = New System.Drawing.Point(4, 22)
        Me.tpOSVATlist.Name = "tpOSVATlist"
        Me.tpOSVATlist.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOSVATlist.Size = New System.Drawing.Size(1004, 469)
        Me.tpOSVATlist.TabIndex = 1
        Me.tpOSVATlist.Text = "List"
        '
        'dgrdOsVATDetails
        '
        Me.dgrdOsVATDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOsVATDetails.Location = New System.Drawing.Point(6, 6)
        Me.dgrdOsVATDetails.Name = "dgrdOsVATDetails"
        Me.dgrdOsVATDetails.Size = New System.Drawing.Size(992, 541)
        Me.dgrdOsVATDetails.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Controls.Add(Me.CmdCancel)
        Me.GroupBox3.Controls.Add(Me.CmdFind)
        Me.GroupBox3.Controls.Add(Me.CmdSave)
        Me.GroupBox3.Controls.Add(Me.CmdDelete)
        Me.GroupBox3.Controls.Add(Me.CmdEdit)
        Me.GroupBox3.Controls.Add(Me.CmdAdd)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 514)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1007, 39)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(6, 13)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(613, 20)
        Me.txtInformation.TabIndex = 34
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(960, 10)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 21
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(936, 10)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 20
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(912, 10)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 19
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(888, 10)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 18
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(862, 10)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 17
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(837, 10)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 16
        '
        'FrmOSVat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1031, 566)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabOSVAT)
        Me.KeyPreview = True
        Me.Name = "FrmOSVat"
        Me.Text = "Commission OS-Vat with Held"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TabOSVAT.ResumeLayout(False)
        Me.tpOSVat.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgrdOSVAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpOSVATlist.ResumeLayout(False)
        CType(Me.dgrdOsVATDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabOSVAT As System.Windows.Forms.TabControl
    Friend WithEvents tpOSVat As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdOSVAT As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdAddDetails As System.Windows.Forms.Button
    Friend WithEvents cmbPartyName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpOSVATlist As System.Windows.Forms.TabPage
    Friend WithEvents dgrdOsVATDetails As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CMBINVOICE As System.Windows.Forms.ComboBox
End Class
