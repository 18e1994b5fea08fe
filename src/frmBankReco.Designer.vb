<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankReco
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankReco))
        Me.tbDetails = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.dtDate = New System.Windows.Forms.DateTimePicker
        Me.flxBank = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblAccount = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.cmbLocation = New IBISComboBox.IBISComboBox
        Me.cmbAccount = New IBISComboBox.IBISComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tbDetails.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.flxBank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbDetails
        '
        Me.tbDetails.Controls.Add(Me.TabPage1)
        Me.tbDetails.Location = New System.Drawing.Point(5, 0)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.SelectedIndex = 0
        Me.tbDetails.Size = New System.Drawing.Size(992, 559)
        Me.tbDetails.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dtDate)
        Me.TabPage1.Controls.Add(Me.flxBank)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(984, 533)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dtDate
        '
        Me.dtDate.CalendarMonthBackground = System.Drawing.SystemColors.Window
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtDate.Location = New System.Drawing.Point(446, 255)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(93, 20)
        Me.dtDate.TabIndex = 5
        '
        'flxBank
        '
        Me.flxBank.Location = New System.Drawing.Point(7, 86)
        Me.flxBank.Name = "flxBank"
        Me.flxBank.OcxState = CType(resources.GetObject("flxBank.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxBank.Size = New System.Drawing.Size(977, 444)
        Me.flxBank.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblAccount)
        Me.GroupBox1.Controls.Add(Me.lblLocation)
        Me.GroupBox1.Controls.Add(Me.cmdView)
        Me.GroupBox1.Controls.Add(Me.cmbLocation)
        Me.GroupBox1.Controls.Add(Me.cmbAccount)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(971, 78)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'lblAccount
        '
        Me.lblAccount.AutoSize = True
        Me.lblAccount.Location = New System.Drawing.Point(7, 52)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(47, 13)
        Me.lblAccount.TabIndex = 34
        Me.lblAccount.Text = "Account"
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(6, 23)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(48, 13)
        Me.lblLocation.TabIndex = 33
        Me.lblLocation.Text = "Location"
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(845, 39)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(96, 23)
        Me.cmdView.TabIndex = 32
        Me.cmdView.Text = "View"
        Me.cmdView.UseVisualStyleBackColor = True
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbLocation.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbLocation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbLocation.ColumnNum = 4
        Me.cmbLocation.ColumnWidth = "50;0;0;0"
        Me.cmbLocation.DisplayMember = "Text"
        Me.cmbLocation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLocation.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbLocation.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbLocation.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownListBoxOnly
        Me.cmbLocation.DropDownWidth = 120
        Me.cmbLocation.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbLocation.GridLineHorizontal = False
        Me.cmbLocation.GridLineVertical = False
        Me.cmbLocation.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConTasto
        Me.cmbLocation.Location = New System.Drawing.Point(106, 17)
        Me.cmbLocation.ManagingFastMouseMoving = True
        Me.cmbLocation.ManagingFastMouseMovingInterval = 30
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(712, 21)
        Me.cmbLocation.TabIndex = 27
        '
        'cmbAccount
        '
        Me.cmbAccount.BackColor = System.Drawing.Color.Bisque
        Me.cmbAccount.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Fisso3D
        Me.cmbAccount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAccount.ColumnNum = 4
        Me.cmbAccount.ColumnWidth = "50;0;0;0"
        Me.cmbAccount.DisplayMember = "Text"
        Me.cmbAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbAccount.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbAccount.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbAccount.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownListBoxOnly
        Me.cmbAccount.DropDownWidth = 120
        Me.cmbAccount.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbAccount.GridLineHorizontal = False
        Me.cmbAccount.GridLineVertical = False
        Me.cmbAccount.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ConTasto
        Me.cmbAccount.Location = New System.Drawing.Point(106, 44)
        Me.cmbAccount.ManagingFastMouseMoving = True
        Me.cmbAccount.ManagingFastMouseMovingInterval = 30
        Me.cmbAccount.Name = "cmbAccount"
        Me.cmbAccount.Size = New System.Drawing.Size(712, 21)
        Me.cmbAccount.TabIndex = 26
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdCancel)
        Me.GroupBox3.Controls.Add(Me.cmdSave)
        Me.GroupBox3.Controls.Add(Me.txtInformation)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 562)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(988, 43)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(856, 13)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(96, 23)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "Save"
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Location = New System.Drawing.Point(8, 14)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(264, 20)
        Me.txtInformation.TabIndex = 0
        Me.txtInformation.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(733, 13)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'frmBankReco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 608)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.tbDetails)
        Me.Name = "frmBankReco"
        Me.Text = "Bank Reconcilation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbDetails.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.flxBank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbDetails As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents cmbAccount As IBISComboBox.IBISComboBox
    Friend WithEvents flxBank As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

End Class
