<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBatchHold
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GrpHoldBatch As System.Windows.Forms.GroupBox
    Friend WithEvents GrpRelease As System.Windows.Forms.GroupBox
    Friend WithEvents GrpButton As System.Windows.Forms.GroupBox
    Friend WithEvents CmdOk As System.Windows.Forms.Button
   Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents flxHold As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents flxRelease As AxMSFlexGridLib.AxMSFlexGrid
   Friend WithEvents cmbprod_code As IBISComboBox.IBISComboBox
    Friend WithEvents TxtHold As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRelease As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBatchHold))
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbprod_code = New IBISComboBox.IBISComboBox
        Me.GrpHoldBatch = New System.Windows.Forms.GroupBox
        Me.TxtHold = New System.Windows.Forms.TextBox
        Me.flxHold = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpRelease = New System.Windows.Forms.GroupBox
        Me.TxtRelease = New System.Windows.Forms.TextBox
        Me.flxRelease = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpButton = New System.Windows.Forms.GroupBox
        Me.CmdClose = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLocation = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.GrpHoldBatch.SuspendLayout()
        CType(Me.flxHold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpRelease.SuspendLayout()
        CType(Me.flxRelease, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Product  :"
        '
        'cmbprod_code
        '
        Me.cmbprod_code.BackColor = System.Drawing.SystemColors.Window
        Me.cmbprod_code.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.Semplice
        Me.cmbprod_code.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbprod_code.ColumnNum = 4
        Me.cmbprod_code.ColumnWidth = "220;100;0;0"
        Me.cmbprod_code.DisplayMember = "Text"
        Me.cmbprod_code.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbprod_code.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmbprod_code.DropDownForeColor = System.Drawing.Color.Black
        Me.cmbprod_code.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.IBISFind
        Me.cmbprod_code.DropDownWidth = 340
        Me.cmbprod_code.GridLineColor = System.Drawing.Color.LightGray
        Me.cmbprod_code.GridLineHorizontal = True
        Me.cmbprod_code.GridLineVertical = True
        Me.cmbprod_code.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.ComboChiuso
        Me.cmbprod_code.Location = New System.Drawing.Point(65, 41)
        Me.cmbprod_code.ManagingFastMouseMoving = True
        Me.cmbprod_code.ManagingFastMouseMovingInterval = 30
        Me.cmbprod_code.Name = "cmbprod_code"
        Me.cmbprod_code.Size = New System.Drawing.Size(430, 21)
        Me.cmbprod_code.TabIndex = 1
        Me.cmbprod_code.Tag = "SndTransporter.LOC_ID"
        '
        'GrpHoldBatch
        '
        Me.GrpHoldBatch.Controls.Add(Me.TxtHold)
        Me.GrpHoldBatch.Controls.Add(Me.flxHold)
        Me.GrpHoldBatch.Location = New System.Drawing.Point(8, 73)
        Me.GrpHoldBatch.Name = "GrpHoldBatch"
        Me.GrpHoldBatch.Size = New System.Drawing.Size(280, 248)
        Me.GrpHoldBatch.TabIndex = 27
        Me.GrpHoldBatch.TabStop = False
        Me.GrpHoldBatch.Text = "Hold Batch"
        '
        'TxtHold
        '
        Me.TxtHold.BackColor = System.Drawing.Color.AntiqueWhite
        Me.TxtHold.Location = New System.Drawing.Point(156, 43)
        Me.TxtHold.Name = "TxtHold"
        Me.TxtHold.Size = New System.Drawing.Size(64, 20)
        Me.TxtHold.TabIndex = 4
        Me.TxtHold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'flxHold
        '
        Me.flxHold.Location = New System.Drawing.Point(8, 16)
        Me.flxHold.Name = "flxHold"
        Me.flxHold.OcxState = CType(resources.GetObject("flxHold.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxHold.Size = New System.Drawing.Size(266, 224)
        Me.flxHold.TabIndex = 3
        '
        'GrpRelease
        '
        Me.GrpRelease.Controls.Add(Me.TxtRelease)
        Me.GrpRelease.Controls.Add(Me.flxRelease)
        Me.GrpRelease.Location = New System.Drawing.Point(302, 73)
        Me.GrpRelease.Name = "GrpRelease"
        Me.GrpRelease.Size = New System.Drawing.Size(280, 248)
        Me.GrpRelease.TabIndex = 28
        Me.GrpRelease.TabStop = False
        Me.GrpRelease.Text = "Release Batch"
        '
        'TxtRelease
        '
        Me.TxtRelease.BackColor = System.Drawing.Color.AntiqueWhite
        Me.TxtRelease.Location = New System.Drawing.Point(92, 114)
        Me.TxtRelease.Name = "TxtRelease"
        Me.TxtRelease.Size = New System.Drawing.Size(64, 20)
        Me.TxtRelease.TabIndex = 6
        Me.TxtRelease.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'flxRelease
        '
        Me.flxRelease.Location = New System.Drawing.Point(8, 16)
        Me.flxRelease.Name = "flxRelease"
        Me.flxRelease.OcxState = CType(resources.GetObject("flxRelease.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flxRelease.Size = New System.Drawing.Size(266, 224)
        Me.flxRelease.TabIndex = 5
        '
        'GrpButton
        '
        Me.GrpButton.Controls.Add(Me.CmdClose)
        Me.GrpButton.Controls.Add(Me.CmdOk)
        Me.GrpButton.Location = New System.Drawing.Point(202, 350)
        Me.GrpButton.Name = "GrpButton"
        Me.GrpButton.Size = New System.Drawing.Size(176, 48)
        Me.GrpButton.TabIndex = 30
        Me.GrpButton.TabStop = False
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(88, 14)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(72, 24)
        Me.CmdClose.TabIndex = 8
        Me.CmdClose.Text = "&Close"
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(16, 14)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(72, 24)
        Me.CmdOk.TabIndex = 7
        Me.CmdOk.Text = "&Ok"
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(502, 39)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(72, 24)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&View"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.AntiqueWhite
        Me.TxtRemarks.Location = New System.Drawing.Point(56, 328)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(526, 20)
        Me.TxtRemarks.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 331)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Remarks"
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(8, 18)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(54, 13)
        Me.lblLocation.TabIndex = 33
        Me.lblLocation.Text = "Location :"
        '
        'cmbLocation
        '
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Location = New System.Drawing.Point(65, 12)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(430, 21)
        Me.cmbLocation.TabIndex = 34
        '
        'FrmBatchHold
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(598, 405)
        Me.Controls.Add(Me.cmbLocation)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.cmbprod_code)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.GrpButton)
        Me.Controls.Add(Me.GrpRelease)
        Me.Controls.Add(Me.GrpHoldBatch)
        Me.Controls.Add(Me.Label2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBatchHold"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch Hold"
        Me.GrpHoldBatch.ResumeLayout(False)
        Me.GrpHoldBatch.PerformLayout()
        CType(Me.flxHold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpRelease.ResumeLayout(False)
        Me.GrpRelease.PerformLayout()
        CType(Me.flxRelease, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
