<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChqClearance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmChqClearance))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkClearedchq = New System.Windows.Forms.CheckBox()
        Me.icmbBankBook = New IBISComboBox.IBISComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.dgView = New System.Windows.Forms.DataGridView()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ChkClearedchq)
        Me.Panel1.Controls.Add(Me.icmbBankBook)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.dtpFromDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 64)
        Me.Panel1.TabIndex = 1
        '
        'ChkClearedchq
        '
        Me.ChkClearedchq.AutoSize = True
        Me.ChkClearedchq.Location = New System.Drawing.Point(373, 7)
        Me.ChkClearedchq.Name = "ChkClearedchq"
        Me.ChkClearedchq.Size = New System.Drawing.Size(84, 17)
        Me.ChkClearedchq.TabIndex = 5
        Me.ChkClearedchq.Text = "Cleared Chq"
        Me.ChkClearedchq.UseVisualStyleBackColor = True
        '
        'icmbBankBook
        '
        Me.icmbBankBook.BackColor = System.Drawing.Color.White
        Me.icmbBankBook.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.[Default]
        Me.icmbBankBook.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBankBook.ColumnNum = 4
        Me.icmbBankBook.ColumnWidth = "259;0;0;0"
        Me.icmbBankBook.DisplayMember = "Text"
        Me.icmbBankBook.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBankBook.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBankBook.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBankBook.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.icmbBankBook.DropDownWidth = 299
        Me.icmbBankBook.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBankBook.GridLineHorizontal = True
        Me.icmbBankBook.GridLineVertical = True
        Me.icmbBankBook.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.icmbBankBook.Location = New System.Drawing.Point(88, 33)
        Me.icmbBankBook.ManagingFastMouseMoving = True
        Me.icmbBankBook.ManagingFastMouseMovingInterval = 30
        Me.icmbBankBook.Name = "icmbBankBook"
        Me.icmbBankBook.Size = New System.Drawing.Size(279, 21)
        Me.icmbBankBook.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Bank book :"
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(373, 32)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(68, 22)
        Me.CmdView.TabIndex = 0
        Me.CmdView.Text = "View"
        Me.CmdView.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpToDate.Location = New System.Drawing.Point(260, 6)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.ShowCheckBox = True
        Me.DtpToDate.Size = New System.Drawing.Size(107, 20)
        Me.DtpToDate.TabIndex = 4
        Me.DtpToDate.Value = New Date(2015, 2, 16, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(202, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "To Date :"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(88, 7)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.ShowCheckBox = True
        Me.dtpFromDate.Size = New System.Drawing.Size(102, 20)
        Me.dtpFromDate.TabIndex = 2
        Me.dtpFromDate.Value = New Date(2015, 2, 16, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "From Date :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CmdCancel)
        Me.Panel2.Controls.Add(Me.dgView)
        Me.Panel2.Controls.Add(Me.CmdSave)
        Me.Panel2.Location = New System.Drawing.Point(12, 97)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 543)
        Me.Panel2.TabIndex = 2
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(964, 504)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 1
        '
        'dgView
        '
        Me.dgView.AllowUserToAddRows = False
        Me.dgView.Location = New System.Drawing.Point(5, 6)
        Me.dgView.Name = "dgView"
        Me.dgView.Size = New System.Drawing.Size(988, 492)
        Me.dgView.TabIndex = 0
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(932, 504)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(25, 24)
        Me.CmdSave.TabIndex = 0
        '
        'FrmChqClearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 685)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmChqClearance"
        Me.Text = "Cheque Clearance"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents icmbBankBook As IBISComboBox.IBISComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgView As System.Windows.Forms.DataGridView
    Friend WithEvents ChkClearedchq As System.Windows.Forms.CheckBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
End Class
