Partial Class FrmReasonMaster
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents flxReason As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtReasonName As System.Windows.Forms.TextBox
    Friend WithEvents txtReasonID As System.Windows.Forms.TextBox
    Friend WithEvents ToolTipReason As System.Windows.Forms.ToolTip
    Friend WithEvents chkUpdateStock As System.Windows.Forms.CheckBox
    Friend WithEvents Chkismisce As System.Windows.Forms.CheckBox
    Friend WithEvents icmbSourceID As IBISComboBox.IBISComboBox
    Friend WithEvents tabReason As System.Windows.Forms.TabControl
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReasonMaster))
        Me.tabReason = New System.Windows.Forms.TabControl
        Me.sstabDetails = New System.Windows.Forms.TabPage
        Me.GrpMain = New System.Windows.Forms.GroupBox
        Me.icmbSourceID = New IBISComboBox.IBISComboBox
        Me.Chkismisce = New System.Windows.Forms.CheckBox
        Me.chkUpdateStock = New System.Windows.Forms.CheckBox
        Me.txtReasonName = New System.Windows.Forms.TextBox
        Me.lblType = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.txtReasonID = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.sstabList = New System.Windows.Forms.TabPage
        Me.flxReason = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmdDosPrint = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.txtInformation = New System.Windows.Forms.TextBox
        Me.ToolTipReason = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabReason.SuspendLayout()
        Me.sstabDetails.SuspendLayout()
        Me.GrpMain.SuspendLayout()
        Me.sstabList.SuspendLayout()
        CType(Me.flxReason, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabReason
        '
        Me.tabReason.Controls.Add(Me.sstabDetails)
        Me.tabReason.Controls.Add(Me.sstabList)
        Me.tabReason.Location = New System.Drawing.Point(6, 8)
        Me.tabReason.Name = "tabReason"
        Me.tabReason.SelectedIndex = 0
        Me.tabReason.Size = New System.Drawing.Size(683, 568)
        Me.tabReason.TabIndex = 7
        '
        'sstabDetails
        '
        Me.sstabDetails.Controls.Add(Me.GrpMain)
        Me.sstabDetails.Location = New System.Drawing.Point(4, 22)
        Me.sstabDetails.Name = "sstabDetails"
        Me.sstabDetails.Size = New System.Drawing.Size(675, 542)
        Me.sstabDetails.TabIndex = 0
        Me.sstabDetails.Text = "Details"
        '
        'GrpMain
        '
        Me.GrpMain.BackColor = System.Drawing.SystemColors.Control
        Me.GrpMain.Controls.Add(Me.icmbSourceID)
        Me.GrpMain.Controls.Add(Me.Chkismisce)
        Me.GrpMain.Controls.Add(Me.chkUpdateStock)
        Me.GrpMain.Controls.Add(Me.txtReasonName)
        Me.GrpMain.Controls.Add(Me.lblType)
        Me.GrpMain.Controls.Add(Me.lblName)
        Me.GrpMain.Controls.Add(Me.txtReasonID)
        Me.GrpMain.Controls.Add(Me.lblCode)
        Me.GrpMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrpMain.Location = New System.Drawing.Point(0, 0)
        Me.GrpMain.Name = "GrpMain"
        Me.GrpMain.Size = New System.Drawing.Size(672, 536)
        Me.GrpMain.TabIndex = 0
        Me.GrpMain.TabStop = False
        '
        'icmbSourceID
        '
        Me.icmbSourceID.BackColor = System.Drawing.Color.Bisque
        Me.icmbSourceID.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Normale
        Me.icmbSourceID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbSourceID.ColumnNum = 4
        Me.icmbSourceID.ColumnWidth = "130;60;0;0"
        Me.icmbSourceID.DisplayMember = "Text"
        Me.icmbSourceID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbSourceID.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbSourceID.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbSourceID.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.GridStyleDropDown
        Me.icmbSourceID.DropDownWidth = 210
        Me.icmbSourceID.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbSourceID.GridLineHorizontal = True
        Me.icmbSourceID.GridLineVertical = True
        Me.icmbSourceID.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.DatSource
        Me.icmbSourceID.Location = New System.Drawing.Point(160, 208)
        Me.icmbSourceID.ManagingFastMouseMoving = True
        Me.icmbSourceID.ManagingFastMouseMovingInterval = 30
        Me.icmbSourceID.Name = "icmbSourceID"
        Me.icmbSourceID.Size = New System.Drawing.Size(208, 21)
        Me.icmbSourceID.TabIndex = 3
        Me.icmbSourceID.Tag = ""
        Me.ToolTipReason.SetToolTip(Me.icmbSourceID, "Reason Type")
        '
        'Chkismisce
        '
        Me.Chkismisce.Location = New System.Drawing.Point(56, 280)
        Me.Chkismisce.Name = "Chkismisce"
        Me.Chkismisce.Size = New System.Drawing.Size(120, 24)
        Me.Chkismisce.TabIndex = 42
        Me.Chkismisce.Text = "Is Miscellaneous"
        Me.ToolTipReason.SetToolTip(Me.Chkismisce, "Is Miscellaneous")
        '
        'chkUpdateStock
        '
        Me.chkUpdateStock.Location = New System.Drawing.Point(56, 256)
        Me.chkUpdateStock.Name = "chkUpdateStock"
        Me.chkUpdateStock.Size = New System.Drawing.Size(104, 24)
        Me.chkUpdateStock.TabIndex = 41
        Me.chkUpdateStock.Text = "Update Stock"
        Me.ToolTipReason.SetToolTip(Me.chkUpdateStock, "Update Stock")
        '
        'txtReasonName
        '
        Me.txtReasonName.BackColor = System.Drawing.Color.Bisque
        Me.txtReasonName.Location = New System.Drawing.Point(160, 232)
        Me.txtReasonName.MaxLength = 100
        Me.txtReasonName.Name = "txtReasonName"
        Me.txtReasonName.Size = New System.Drawing.Size(208, 20)
        Me.txtReasonName.TabIndex = 4
        Me.txtReasonName.Tag = "SndTransporter.PERSON"
        Me.ToolTipReason.SetToolTip(Me.txtReasonName, "Reason Name")
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(56, 208)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(71, 13)
        Me.lblType.TabIndex = 16
        Me.lblType.Text = "Reason Type"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(56, 232)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(75, 13)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Reason Name"
        '
        'txtReasonID
        '
        Me.txtReasonID.BackColor = System.Drawing.Color.Bisque
        Me.txtReasonID.Location = New System.Drawing.Point(160, 184)
        Me.txtReasonID.Name = "txtReasonID"
        Me.txtReasonID.Size = New System.Drawing.Size(208, 20)
        Me.txtReasonID.TabIndex = 2
        Me.txtReasonID.Tag = ""
        Me.ToolTipReason.SetToolTip(Me.txtReasonID, "Reason Code")
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(56, 184)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(72, 13)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Reason Code"
        '
        'sstabList
        '
        Me.sstabList.Controls.Add(Me.flxReason)
        Me.sstabList.Location = New System.Drawing.Point(4, 22)
        Me.sstabList.Name = "sstabList"
        Me.sstabList.Size = New System.Drawing.Size(675, 542)
        Me.sstabList.TabIndex = 1
        Me.sstabList.Text = "List"
        Me.sstabList.Visible = False
        '
        'flxReason
        '
        Me.flxReason.Location = New System.Drawing.Point(7, 5)
        Me.flxReason.Name = "flxReason"
        Me.flxReason.OcxState = CType(resources.GetObject("flxReason.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxReason.Size = New System.Drawing.Size(666, 539)
        Me.flxReason.TabIndex = 2
        Me.ToolTipReason.SetToolTip(Me.flxReason, "Supplier List")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmdDosPrint)
        Me.GroupBox2.Controls.Add(Me.CmdCancel)
        Me.GroupBox2.Controls.Add(Me.CmdPrint)
        Me.GroupBox2.Controls.Add(Me.CmdFind)
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.txtInformation)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 576)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'CmdDosPrint
        '
        Me.CmdDosPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDosPrint.Image = CType(resources.GetObject("CmdDosPrint.Image"), System.Drawing.Image)
        Me.CmdDosPrint.Location = New System.Drawing.Point(640, 16)
        Me.CmdDosPrint.Name = "CmdDosPrint"
        Me.CmdDosPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdDosPrint.TabIndex = 11
        Me.ToolTipReason.SetToolTip(Me.CmdDosPrint, "Print")
        '
        'CmdCancel
        '
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Image = CType(resources.GetObject("CmdCancel.Image"), System.Drawing.Image)
        Me.CmdCancel.Location = New System.Drawing.Point(616, 16)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(24, 24)
        Me.CmdCancel.TabIndex = 10
        Me.ToolTipReason.SetToolTip(Me.CmdCancel, "Refresh/Cancel")
        '
        'CmdPrint
        '
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(592, 16)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(24, 24)
        Me.CmdPrint.TabIndex = 9
        Me.ToolTipReason.SetToolTip(Me.CmdPrint, "Export To Excel")
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(568, 16)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(24, 24)
        Me.CmdFind.TabIndex = 8
        Me.ToolTipReason.SetToolTip(Me.CmdFind, "Find")
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(544, 16)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(24, 24)
        Me.CmdSave.TabIndex = 5
        Me.ToolTipReason.SetToolTip(Me.CmdSave, "Save")
        '
        'CmdDelete
        '
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(520, 16)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(24, 24)
        Me.CmdDelete.TabIndex = 7
        Me.ToolTipReason.SetToolTip(Me.CmdDelete, "Delete")
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(488, 16)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(24, 24)
        Me.CmdEdit.TabIndex = 6
        Me.ToolTipReason.SetToolTip(Me.CmdEdit, "Edit")
        '
        'CmdAdd
        '
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(464, 16)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdd.TabIndex = 1
        Me.ToolTipReason.SetToolTip(Me.CmdAdd, "Add")
        '
        'txtInformation
        '
        Me.txtInformation.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInformation.Location = New System.Drawing.Point(8, 16)
        Me.txtInformation.Name = "txtInformation"
        Me.txtInformation.ReadOnly = True
        Me.txtInformation.Size = New System.Drawing.Size(448, 20)
        Me.txtInformation.TabIndex = 24
        Me.txtInformation.Text = "Reason Master"
        '
        'FrmReasonMaster
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 629)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tabReason)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReasonMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Reason Master"
        Me.tabReason.ResumeLayout(False)
        Me.sstabDetails.ResumeLayout(False)
        Me.GrpMain.ResumeLayout(False)
        Me.GrpMain.PerformLayout()
        Me.sstabList.ResumeLayout(False)
        CType(Me.flxReason, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
