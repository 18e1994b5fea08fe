Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMatching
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUnAdjDebit As System.Windows.Forms.TextBox
    Friend WithEvents txtUnAdjCredit As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAdjCredit As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAdjDebit As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAdjBalance As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pctgreen As System.Windows.Forms.PictureBox
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmbAccounts As IBISComboBox.IBISComboBox
    Friend WithEvents flxMatching As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtDebit As System.Windows.Forms.TextBox
    Friend WithEvents txtCredit As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMatching))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbCustCode = New IBISComboBox.IBISComboBox
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmbAccounts = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtCredit = New System.Windows.Forms.TextBox
        Me.txtDebit = New System.Windows.Forms.TextBox
        Me.flxMatching = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtAdjBalance = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtAdjDebit = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtAdjCredit = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUnAdjCredit = New System.Windows.Forms.TextBox
        Me.txtUnAdjDebit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.pctgreen = New System.Windows.Forms.PictureBox
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flxMatching, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctgreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbCustCode)
        Me.Panel1.Controls.Add(Me.dtpDocDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmdView)
        Me.Panel1.Controls.Add(Me.cmbAccounts)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1005, 40)
        Me.Panel1.TabIndex = 0
        '
        'cmbCustCode
        '
        Me.cmbCustCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Lowered
        Me.cmbCustCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCustCode.ColumnNum = 3
        Me.cmbCustCode.ColumnWidth = "150;0;0"
        Me.cmbCustCode.DisplayMember = "Text"
        Me.cmbCustCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCustCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbCustCode.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbCustCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbCustCode.DropDownWidth = 170
        Me.cmbCustCode.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbCustCode.GridLineHorizontal = True
        Me.cmbCustCode.GridLineVertical = True
        Me.cmbCustCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.FromStoredProcedure
        Me.cmbCustCode.Location = New System.Drawing.Point(104, 9)
        Me.cmbCustCode.ManagingFastMouseMoving = True
        Me.cmbCustCode.ManagingFastMouseMovingInterval = 30
        Me.cmbCustCode.Name = "cmbCustCode"
        Me.cmbCustCode.Size = New System.Drawing.Size(150, 21)
        Me.cmbCustCode.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmbCustCode, "Customer")
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Checked = False
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(832, 8)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(150, 20)
        Me.dtpDocDate.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.dtpDocDate, "Document date")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(776, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Date:"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(639, 9)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(64, 23)
        Me.cmdView.TabIndex = 3
        Me.cmdView.Text = "View"
        Me.ToolTip1.SetToolTip(Me.cmdView, "View Accounts Details")
        '
        'cmbAccounts
        '
        Me.cmbAccounts.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Lowered
        Me.cmbAccounts.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccounts.ColumnNum = 3
        Me.cmbAccounts.ColumnWidth = "370;0;0"
        Me.cmbAccounts.DisplayMember = "Text"
        Me.cmbAccounts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccounts.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccounts.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccounts.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDown
        Me.cmbAccounts.DropDownWidth = 370
        Me.cmbAccounts.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccounts.GridLineHorizontal = True
        Me.cmbAccounts.GridLineVertical = True
        Me.cmbAccounts.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.FromStoredProcedure
        Me.cmbAccounts.Location = New System.Drawing.Point(260, 9)
        Me.cmbAccounts.ManagingFastMouseMoving = True
        Me.cmbAccounts.ManagingFastMouseMovingInterval = 30
        Me.cmbAccounts.Name = "cmbAccounts"
        Me.cmbAccounts.Size = New System.Drawing.Size(371, 21)
        Me.cmbAccounts.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbAccounts, "Customer")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Acc. Code/Name:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCredit)
        Me.GroupBox1.Controls.Add(Me.txtDebit)
        Me.GroupBox1.Controls.Add(Me.flxMatching)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1005, 432)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'txtCredit
        '
        Me.txtCredit.Location = New System.Drawing.Point(352, 174)
        Me.txtCredit.Name = "txtCredit"
        Me.txtCredit.Size = New System.Drawing.Size(100, 20)
        Me.txtCredit.TabIndex = 3
        Me.txtCredit.Text = "Credit"
        Me.txtCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCredit, "Credit")
        '
        'txtDebit
        '
        Me.txtDebit.Location = New System.Drawing.Point(160, 136)
        Me.txtDebit.Name = "txtDebit"
        Me.txtDebit.Size = New System.Drawing.Size(100, 20)
        Me.txtDebit.TabIndex = 2
        Me.txtDebit.Text = "debit"
        Me.txtDebit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDebit, "Debit")
        '
        'flxMatching
        '
        Me.flxMatching.Location = New System.Drawing.Point(8, 16)
        Me.flxMatching.Name = "flxMatching"
        Me.flxMatching.OcxState = CType(resources.GetObject("flxMatching.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxMatching.Size = New System.Drawing.Size(980, 408)
        Me.flxMatching.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.flxMatching, "Matching Data")
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtAdjBalance)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtAdjDebit)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtAdjCredit)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtUnAdjCredit)
        Me.Panel2.Controls.Add(Me.txtUnAdjDebit)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(8, 496)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1005, 80)
        Me.Panel2.TabIndex = 2
        '
        'txtAdjBalance
        '
        Me.txtAdjBalance.Location = New System.Drawing.Point(832, 16)
        Me.txtAdjBalance.Name = "txtAdjBalance"
        Me.txtAdjBalance.Size = New System.Drawing.Size(150, 20)
        Me.txtAdjBalance.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(816, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "="
        '
        'txtAdjDebit
        '
        Me.txtAdjDebit.Location = New System.Drawing.Point(664, 16)
        Me.txtAdjDebit.Name = "txtAdjDebit"
        Me.txtAdjDebit.Size = New System.Drawing.Size(150, 20)
        Me.txtAdjDebit.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(656, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(8, 23)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "-"
        '
        'txtAdjCredit
        '
        Me.txtAdjCredit.Location = New System.Drawing.Point(504, 16)
        Me.txtAdjCredit.Name = "txtAdjCredit"
        Me.txtAdjCredit.Size = New System.Drawing.Size(150, 20)
        Me.txtAdjCredit.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(274, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Total Adjustable Credits - Debits = Balance:"
        '
        'txtUnAdjCredit
        '
        Me.txtUnAdjCredit.Location = New System.Drawing.Point(112, 42)
        Me.txtUnAdjCredit.Name = "txtUnAdjCredit"
        Me.txtUnAdjCredit.ReadOnly = True
        Me.txtUnAdjCredit.Size = New System.Drawing.Size(150, 20)
        Me.txtUnAdjCredit.TabIndex = 3
        '
        'txtUnAdjDebit
        '
        Me.txtUnAdjDebit.Location = New System.Drawing.Point(112, 16)
        Me.txtUnAdjDebit.Name = "txtUnAdjDebit"
        Me.txtUnAdjDebit.ReadOnly = True
        Me.txtUnAdjDebit.Size = New System.Drawing.Size(150, 20)
        Me.txtUnAdjDebit.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "UnAdjusted Credit:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "UnAdjusted Debits:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pctgreen)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 584)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1012, 48)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'pctgreen
        '
        Me.pctgreen.Image = CType(resources.GetObject("pctgreen.Image"), System.Drawing.Image)
        Me.pctgreen.Location = New System.Drawing.Point(960, 19)
        Me.pctgreen.Name = "pctgreen"
        Me.pctgreen.Size = New System.Drawing.Size(40, 21)
        Me.pctgreen.TabIndex = 38
        Me.pctgreen.TabStop = False
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(962, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(40, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(912, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CmdCancel, "Clear")
        '
        'CmdPrint
        '
        Me.CmdPrint.Enabled = False
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(888, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(864, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CmdSave, "Save")
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(840, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(816, 20)
        Me.txtInformation.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.txtInformation, "Information")
        '
        'FrmMatching
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(992, 585)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "FrmMatching"
        Me.Text = "FrmMatching"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flxMatching, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctgreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
