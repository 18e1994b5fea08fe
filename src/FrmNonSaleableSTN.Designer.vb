<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNonSaleableSTN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNonSaleableSTN))
        Me.tbMain = New System.Windows.Forms.TabControl
        Me.tbDetails = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.dgDetails = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.gbHeader = New System.Windows.Forms.GroupBox
        Me.lblSTNNo = New System.Windows.Forms.Label
        Me.cmbSTNno = New IBISComboBox.IBISComboBox
        Me.cmbToLoc = New IBISComboBox.IBISComboBox
        Me.lblToLocation = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.lblSDate = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbReason = New IBISComboBox.IBISComboBox
        Me.dtpRefDate = New System.Windows.Forms.DateTimePicker
        Me.txtRefNo = New System.Windows.Forms.TextBox
        Me.lblReason = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDocDate = New System.Windows.Forms.DateTimePicker
        Me.txtDocNo = New System.Windows.Forms.TextBox
        Me.cmbProduct = New IBISComboBox.IBISComboBox
        Me.lblProduct = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbView = New System.Windows.Forms.TabPage
        Me.dgView = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.pctRed = New System.Windows.Forms.PictureBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.tbMain.SuspendLayout()
        Me.tbDetails.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHeader.SuspendLayout()
        Me.tbView.SuspendLayout()
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbMain
        '
        Me.tbMain.Controls.Add(Me.tbDetails)
        Me.tbMain.Controls.Add(Me.tbView)
        Me.tbMain.Location = New System.Drawing.Point(8, 9)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(1008, 570)
        Me.tbMain.TabIndex = 0
        '
        'tbDetails
        '
        Me.tbDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tbDetails.Controls.Add(Me.Panel1)
        Me.tbDetails.Controls.Add(Me.dgDetails)
        Me.tbDetails.Controls.Add(Me.gbHeader)
        Me.tbDetails.Location = New System.Drawing.Point(4, 22)
        Me.tbDetails.Name = "tbDetails"
        Me.tbDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDetails.Size = New System.Drawing.Size(1000, 544)
        Me.tbDetails.TabIndex = 0
        Me.tbDetails.Text = "Details"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtRemark)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(10, 482)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(977, 56)
        Me.Panel1.TabIndex = 22
        '
        'txtRemark
        '
        Me.txtRemark.BackColor = System.Drawing.Color.Bisque
        Me.txtRemark.Location = New System.Drawing.Point(120, 8)
        Me.txtRemark.MaxLength = 1000
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(847, 37)
        Me.txtRemark.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Remark:"
        '
        'dgDetails
        '
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False
        Me.dgDetails.AllowUserToResizeColumns = False
        Me.dgDetails.AllowUserToResizeRows = False
        Me.dgDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.dgDetails.Location = New System.Drawing.Point(10, 96)
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.Size = New System.Drawing.Size(977, 374)
        Me.dgDetails.TabIndex = 19
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 30
        '
        'gbHeader
        '
        Me.gbHeader.Controls.Add(Me.lblSTNNo)
        Me.gbHeader.Controls.Add(Me.cmbSTNno)
        Me.gbHeader.Controls.Add(Me.cmbToLoc)
        Me.gbHeader.Controls.Add(Me.lblToLocation)
        Me.gbHeader.Controls.Add(Me.cmdView)
        Me.gbHeader.Controls.Add(Me.lblSDate)
        Me.gbHeader.Controls.Add(Me.Label9)
        Me.gbHeader.Controls.Add(Me.Label8)
        Me.gbHeader.Controls.Add(Me.cmbReason)
        Me.gbHeader.Controls.Add(Me.dtpRefDate)
        Me.gbHeader.Controls.Add(Me.txtRefNo)
        Me.gbHeader.Controls.Add(Me.lblReason)
        Me.gbHeader.Controls.Add(Me.Label5)
        Me.gbHeader.Controls.Add(Me.dtpDocDate)
        Me.gbHeader.Controls.Add(Me.txtDocNo)
        Me.gbHeader.Controls.Add(Me.cmbProduct)
        Me.gbHeader.Controls.Add(Me.lblProduct)
        Me.gbHeader.Controls.Add(Me.Label1)
        Me.gbHeader.Location = New System.Drawing.Point(8, 6)
        Me.gbHeader.Name = "gbHeader"
        Me.gbHeader.Size = New System.Drawing.Size(980, 82)
        Me.gbHeader.TabIndex = 18
        Me.gbHeader.TabStop = False
        '
        'lblSTNNo
        '
        Me.lblSTNNo.Location = New System.Drawing.Point(472, 47)
        Me.lblSTNNo.Name = "lblSTNNo"
        Me.lblSTNNo.Size = New System.Drawing.Size(75, 16)
        Me.lblSTNNo.TabIndex = 15
        Me.lblSTNNo.Text = "STN No :"
        Me.lblSTNNo.Visible = False
        '
        'cmbSTNno
        '
        Me.cmbSTNno.BackColor = System.Drawing.Color.Bisque
        Me.cmbSTNno.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.SingleFixed
        Me.cmbSTNno.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbSTNno.ColumnNum = 2
        Me.cmbSTNno.ColumnWidth = "121;66"
        Me.cmbSTNno.DisplayMember = "Text"
        Me.cmbSTNno.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSTNno.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbSTNno.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbSTNno.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbSTNno.DropDownWidth = 121
        Me.cmbSTNno.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbSTNno.GridLineHorizontal = True
        Me.cmbSTNno.GridLineVertical = True
        Me.cmbSTNno.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbSTNno.Location = New System.Drawing.Point(553, 45)
        Me.cmbSTNno.ManagingFastMouseMoving = True
        Me.cmbSTNno.ManagingFastMouseMovingInterval = 30
        Me.cmbSTNno.Name = "cmbSTNno"
        Me.cmbSTNno.Size = New System.Drawing.Size(139, 21)
        Me.cmbSTNno.TabIndex = 6
        Me.cmbSTNno.Visible = False
        '
        'cmbToLoc
        '
        Me.cmbToLoc.BackColor = System.Drawing.Color.Bisque
        Me.cmbToLoc.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.SingleFixed
        Me.cmbToLoc.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbToLoc.ColumnNum = 2
        Me.cmbToLoc.ColumnWidth = "121;66"
        Me.cmbToLoc.DisplayMember = "Text"
        Me.cmbToLoc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbToLoc.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbToLoc.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbToLoc.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbToLoc.DropDownWidth = 121
        Me.cmbToLoc.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbToLoc.GridLineHorizontal = True
        Me.cmbToLoc.GridLineVertical = True
        Me.cmbToLoc.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbToLoc.Location = New System.Drawing.Point(128, 45)
        Me.cmbToLoc.ManagingFastMouseMoving = True
        Me.cmbToLoc.ManagingFastMouseMovingInterval = 30
        Me.cmbToLoc.Name = "cmbToLoc"
        Me.cmbToLoc.Size = New System.Drawing.Size(264, 21)
        Me.cmbToLoc.TabIndex = 5
        Me.cmbToLoc.Visible = False
        '
        'lblToLocation
        '
        Me.lblToLocation.AutoSize = True
        Me.lblToLocation.Location = New System.Drawing.Point(8, 47)
        Me.lblToLocation.Name = "lblToLocation"
        Me.lblToLocation.Size = New System.Drawing.Size(70, 13)
        Me.lblToLocation.TabIndex = 13
        Me.lblToLocation.Text = "To Location :"
        Me.lblToLocation.Visible = False
        '
        'cmdView
        '
        Me.cmdView.Location = New System.Drawing.Point(280, 45)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(112, 23)
        Me.cmdView.TabIndex = 7
        Me.cmdView.Text = "View "
        '
        'lblSDate
        '
        Me.lblSDate.Location = New System.Drawing.Point(270, 104)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(7, 23)
        Me.lblSDate.TabIndex = 0
        Me.lblSDate.Text = "/"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(693, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(9, 23)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "/"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(268, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(10, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "/"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbReason
        '
        Me.cmbReason.BackColor = System.Drawing.Color.Bisque
        Me.cmbReason.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.SingleFixed
        Me.cmbReason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbReason.ColumnNum = 2
        Me.cmbReason.ColumnWidth = "121;66"
        Me.cmbReason.DisplayMember = "Text"
        Me.cmbReason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbReason.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbReason.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbReason.DropDownWidth = 121
        Me.cmbReason.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbReason.GridLineHorizontal = True
        Me.cmbReason.GridLineVertical = True
        Me.cmbReason.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbReason.Location = New System.Drawing.Point(128, 45)
        Me.cmbReason.ManagingFastMouseMoving = True
        Me.cmbReason.ManagingFastMouseMovingInterval = 30
        Me.cmbReason.Name = "cmbReason"
        Me.cmbReason.Size = New System.Drawing.Size(139, 21)
        Me.cmbReason.TabIndex = 6
        '
        'dtpRefDate
        '
        Me.dtpRefDate.Checked = False
        Me.dtpRefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRefDate.Location = New System.Drawing.Point(702, 18)
        Me.dtpRefDate.Name = "dtpRefDate"
        Me.dtpRefDate.ShowCheckBox = True
        Me.dtpRefDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpRefDate.TabIndex = 4
        '
        'txtRefNo
        '
        Me.txtRefNo.BackColor = System.Drawing.Color.Bisque
        Me.txtRefNo.Location = New System.Drawing.Point(552, 18)
        Me.txtRefNo.MaxLength = 100
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(139, 20)
        Me.txtRefNo.TabIndex = 3
        '
        'lblReason
        '
        Me.lblReason.Location = New System.Drawing.Point(8, 47)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(75, 23)
        Me.lblReason.TabIndex = 0
        Me.lblReason.Text = "Issue From :"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(472, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Ref No/Date :"
        '
        'dtpDocDate
        '
        Me.dtpDocDate.Checked = False
        Me.dtpDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDocDate.Location = New System.Drawing.Point(280, 18)
        Me.dtpDocDate.Name = "dtpDocDate"
        Me.dtpDocDate.ShowCheckBox = True
        Me.dtpDocDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpDocDate.TabIndex = 2
        '
        'txtDocNo
        '
        Me.txtDocNo.BackColor = System.Drawing.Color.Bisque
        Me.txtDocNo.Location = New System.Drawing.Point(128, 18)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(139, 20)
        Me.txtDocNo.TabIndex = 1
        '
        'cmbProduct
        '
        Me.cmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.cmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.SingleFixed
        Me.cmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbProduct.ColumnNum = 4
        Me.cmbProduct.ColumnWidth = "300;100;0;0"
        Me.cmbProduct.DisplayMember = "Text"
        Me.cmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.DropDownList
        Me.cmbProduct.DropDownWidth = 400
        Me.cmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbProduct.GridLineHorizontal = True
        Me.cmbProduct.GridLineVertical = True
        Me.cmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manual
        Me.cmbProduct.Location = New System.Drawing.Point(552, 45)
        Me.cmbProduct.ManagingFastMouseMoving = True
        Me.cmbProduct.ManagingFastMouseMovingInterval = 30
        Me.cmbProduct.Name = "cmbProduct"
        Me.cmbProduct.Size = New System.Drawing.Size(262, 21)
        Me.cmbProduct.TabIndex = 5
        Me.cmbProduct.Visible = False
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(472, 47)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(75, 16)
        Me.lblProduct.TabIndex = 0
        Me.lblProduct.Text = "Prod Code/Name :"
        Me.lblProduct.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Doc No/Date :"
        '
        'tbView
        '
        Me.tbView.BackColor = System.Drawing.SystemColors.Control
        Me.tbView.Controls.Add(Me.dgView)
        Me.tbView.Location = New System.Drawing.Point(4, 22)
        Me.tbView.Name = "tbView"
        Me.tbView.Padding = New System.Windows.Forms.Padding(3)
        Me.tbView.Size = New System.Drawing.Size(1000, 544)
        Me.tbView.TabIndex = 1
        Me.tbView.Text = "View"
        '
        'dgView
        '
        Me.dgView.AllowUserToAddRows = False
        Me.dgView.AllowUserToDeleteRows = False
        Me.dgView.AllowUserToResizeRows = False
        Me.dgView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgView.Location = New System.Drawing.Point(6, 6)
        Me.dgView.Name = "dgView"
        Me.dgView.ReadOnly = True
        Me.dgView.Size = New System.Drawing.Size(988, 532)
        Me.dgView.TabIndex = 20
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.pctRed)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.cmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.cmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 593)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1008, 56)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(977, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 41
        '
        'pctRed
        '
        Me.pctRed.Location = New System.Drawing.Point(984, 16)
        Me.pctRed.Name = "pctRed"
        Me.pctRed.Size = New System.Drawing.Size(16, 21)
        Me.pctRed.TabIndex = 37
        Me.pctRed.TabStop = False
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(953, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 7
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(929, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 6
        '
        'cmdFind
        '
        Me.cmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.Location = New System.Drawing.Point(905, 16)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(24, 24)
        Me.cmdFind.TabIndex = 2
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(881, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 15
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(857, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.cmdAdd.TabIndex = 1
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 19)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.Size = New System.Drawing.Size(843, 20)
        Me.txtInformation.TabIndex = 24
        '
        'FrmNonSaleableSTN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 661)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbMain)
        Me.KeyPreview = True
        Me.Name = "FrmNonSaleableSTN"
        Me.Text = "Non Saleable STN"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbMain.ResumeLayout(False)
        Me.tbDetails.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHeader.ResumeLayout(False)
        Me.gbHeader.PerformLayout()
        Me.tbView.ResumeLayout(False)
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pctRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents lblSTNNo As System.Windows.Forms.Label
    Friend WithEvents cmbSTNno As IBISComboBox.IBISComboBox
    Friend WithEvents cmbToLoc As IBISComboBox.IBISComboBox
    Friend WithEvents lblToLocation As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbReason As IBISComboBox.IBISComboBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgDetails As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgView As System.Windows.Forms.DataGridView
End Class
