<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCRDENew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCRDENew))
        Me.tbCNDN = New System.Windows.Forms.TabControl()
        Me.tbDetails = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdView = New System.Windows.Forms.Button()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.lblComman = New System.Windows.Forms.Label()
        Me.cmbCustomer = New IBISComboBox.IBISComboBox()
        Me.cmbCustCode = New IBISComboBox.IBISComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker()
        Me.txtDocNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbView = New System.Windows.Forms.TabPage()
        Me.cmdViewData = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpToDateView = New System.Windows.Forms.DateTimePicker()
        Me.dtpFrmdate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgFind = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtInformation = New System.Windows.Forms.TextBox()
        Me.CmdDosPrint = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.dgElement = New System.Windows.Forms.DataGridView()
        Me.CmdCalculate = New System.Windows.Forms.Button()
        Me.dgView = New System.Windows.Forms.DataGridView()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.tbCNDN.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbView.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbCNDN
        '
        Me.tbCNDN.Controls.Add(Me.tbDetails)
        Me.tbCNDN.Controls.Add(Me.tbView)
        Me.tbCNDN.Location = New System.Drawing.Point(3, 12)
        Me.tbCNDN.Name = "tbCNDN"
        Me.tbCNDN.SelectedIndex = 0
        Me.tbCNDN.Size = New System.Drawing.Size(1015, 536)
        Me.tbCNDN.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.GroupBox6)
        Me.tbDetails.Controls.Add(Me.GroupBox5)
        Me.tbDetails.Controls.Add(Me.GroupBox1)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(1007, 510)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.dtpRefDate)
        Me.GroupBox1.Controls.Add(Me.txtRefNo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdView)
        Me.GroupBox1.Controls.Add(Me.dtpFromDate)
        Me.GroupBox1.Controls.Add(Me.dtpToDate)
        Me.GroupBox1.Controls.Add(Me.lblComman)
        Me.GroupBox1.Controls.Add(Me.cmbCustomer)
        Me.GroupBox1.Controls.Add(Me.cmbCustCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDocDate)
        Me.GroupBox1.Controls.Add(Me.txtDocNo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(997, 113)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Checked = False
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRefDate.Location = New System.Drawing.Point(778, 23)
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.ShowCheckBox = True
        Me.dtpRefDate.Size = New System.Drawing.Size(140, 20)
        Me.dtpRefDate.TabIndex = 4
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRefNo.Location = New System.Drawing.Point(629, 23)
        Me.txtRefNo.MaxLength = 100
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(134, 20)
        Me.txtRefNo.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(511, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 19)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Ref No/Date :"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(444, 83)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(111, 23)
        Me.cmdView.TabIndex = 9
        Me.cmdView.Text = "Add To List"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(128, 83)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = True
        Me.dtpFromDate.Size = New System.Drawing.Size(148, 20)
        Me.dtpFromDate.TabIndex = 7
        Me.dtpFromDate.Value = New Date(2014, 11, 6, 0, 0, 0, 0)
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(282, 83)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.ShowCheckBox = True
        Me.dtpToDate.Size = New System.Drawing.Size(145, 20)
        Me.dtpToDate.TabIndex = 8
        Me.dtpToDate.Value = New Date(2014, 11, 6, 0, 0, 0, 0)
        '
        'lblComman
        '
        Me.lblComman.Location = New System.Drawing.Point(6, 85)
        Me.lblComman.Name = "lblComman"
        Me.lblComman.Size = New System.Drawing.Size(119, 18)
        Me.lblComman.TabIndex = 8
        Me.lblComman.Text = "From Date/ToDate :"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustomer.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fix3D
        Me.cmbCustomer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustomer.ColumnNum = 4
        Me.cmbCustomer.ColumnWidth = "300;0;0;0"
        Me.cmbCustomer.DisplayMember = "Text"
        Me.cmbCustomer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustomer.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustomer.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustomer.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.cmbCustomer.DropDownWidth = 320
        Me.cmbCustomer.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustomer.GridLineHorizontal = True
        Me.cmbCustomer.GridLineVertical = True
        Me.cmbCustomer.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StringaSQL
        Me.cmbCustomer.Location = New System.Drawing.Point(282, 53)
        Me.cmbCustomer.ManagingFastMouseMoving = True
        Me.cmbCustomer.ManagingFastMouseMovingInterval = 30
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(221, 21)
        Me.cmbCustomer.TabIndex = 6
        '
        'cmbCustCode
        '
        Me.cmbCustCode.BackColor = System.Drawing.Color.Bisque
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fix3D
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 4
        Me.cmbCustCode.ColumnWidth = "117;0;0;0"
        Me.cmbCustCode.DisplayMember = "Text"
        Me.cmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.cmbCustCode.DropDownWidth = 117
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.StringaSQL
        Me.cmbCustCode.Location = New System.Drawing.Point(128, 52)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(148, 21)
        Me.cmbCustCode.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Customer No/Name :"
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(282, 26)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(145, 20)
        Me.dtpDocDate.TabIndex = 2
        Me.dtpDocDate.Value = New Date(2014, 11, 6, 0, 0, 0, 0)
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(128, 26)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(148, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Doc No/Date :"
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.cmdViewData)
        Me.tbView.Controls.Add(Me.Label4)
        Me.tbView.Controls.Add(Me.Label3)
        Me.tbView.Controls.Add(Me.dtpToDateView)
        Me.tbView.Controls.Add(Me.dtpFrmdate)
        Me.tbView.Controls.Add(Me.GroupBox4)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Padding = New System.Windows.Forms.Padding(3)
        Me.tbView.Size = New System.Drawing.Size(1006, 520)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "View"
        '
        'cmdViewData
        '
        Me.cmdViewData.Location = New System.Drawing.Point(339, 9)
        Me.cmdViewData.Name = "cmdViewData"
        Me.cmdViewData.Size = New System.Drawing.Size(58, 22)
        Me.cmdViewData.TabIndex = 22
        Me.cmdViewData.Text = "View"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(183, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "To Date :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "From Date :"
        '
        'dtpToDateView
        '
        Me.dtpToDateView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDateView.Location = New System.Drawing.Point(238, 10)
        Me.dtpToDateView.Name = "dtpToDateView"
        Me.dtpToDateView.ShowCheckBox = True
        Me.dtpToDateView.Size = New System.Drawing.Size(95, 20)
        Me.dtpToDateView.TabIndex = 19
        '
        'dtpFrmdate
        '
        Me.dtpFrmdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrmdate.Location = New System.Drawing.Point(82, 10)
        Me.dtpFrmdate.Name = "dtpFrmdate"
        Me.dtpFrmdate.ShowCheckBox = True
        Me.dtpFrmdate.Size = New System.Drawing.Size(95, 20)
        Me.dtpFrmdate.TabIndex = 18
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.dgFind)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 36)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(994, 443)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'dgFind
        '
        Me.dgFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFind.Location = New System.Drawing.Point(9, 19)
        Me.dgFind.Name = "dgFind"
        Me.dgFind.Size = New System.Drawing.Size(979, 418)
        Me.dgFind.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 554)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1006, 41)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(15, 14)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(795, 20)
        Me.txtInformation.TabIndex = 43
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(966, 10)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 42
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(936, 11)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 19
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(906, 11)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 18
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(876, 11)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 17
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(846, 11)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 16
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(816, 11)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.dgElement)
        Me.GroupBox5.Controls.Add(Me.dgView)
        Me.GroupBox5.Controls.Add(Me.CmdCalculate)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 125)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(997, 326)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        '
        'dgElement
        '
        Me.dgElement.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgElement.Location = New System.Drawing.Point(15, 129)
        Me.dgElement.Name = "dgElement"
        Me.dgElement.Size = New System.Drawing.Size(427, 181)
        Me.dgElement.TabIndex = 0
        '
        'CmdCalculate
        '
        Me.CmdCalculate.Location = New System.Drawing.Point(851, 129)
        Me.CmdCalculate.Name = "CmdCalculate"
        Me.CmdCalculate.Size = New System.Drawing.Size(136, 23)
        Me.CmdCalculate.TabIndex = 18
        Me.CmdCalculate.Text = "Calculate"
        '
        'dgView
        '
        Me.dgView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgView.Location = New System.Drawing.Point(15, 13)
        Me.dgView.Name = "dgView"
        Me.dgView.ReadOnly = True
        Me.dgView.Size = New System.Drawing.Size(969, 109)
        Me.dgView.TabIndex = 2
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtRemark)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 453)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(996, 53)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(2, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Remark:"
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.Bisque
        Me.txtRemark.Location = New System.Drawing.Point(118, 10)
        Me.txtRemark.MaxLength = 1000
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(866, 37)
        Me.txtRemark.TabIndex = 14
        '
        'FrmCRDENew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1028, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbCNDN)
        Me.KeyPreview = True
        Me.Name = "FrmCRDENew"
        Me.Text = "FrmCRDENew"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbCNDN.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tbView.ResumeLayout(False)
        Me.tbView.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.dgElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbCNDN As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents cmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents lblComman As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdViewData As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpToDateView As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFrmdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents dgFind As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dgView As System.Windows.Forms.DataGridView
    Friend WithEvents CmdCalculate As System.Windows.Forms.Button
    Friend WithEvents dgElement As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
