<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDivisionTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDivisionTransfer))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbView = New System.Windows.Forms.Button
        Me.icmbSourceTeam = New IBISComboBox.IBISComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.icmbProductCode = New IBISComboBox.IBISComboBox
        Me.txtTransferQty = New System.Windows.Forms.TextBox
        Me.icmbBatch = New IBISComboBox.IBISComboBox
        Me.icmbProduct = New IBISComboBox.IBISComboBox
        Me.FlxDetails = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.FlxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbView)
        Me.Panel1.Controls.Add(Me.icmbSourceTeam)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(953, 44)
        Me.Panel1.TabIndex = 0
        '
        'cmbView
        '
        Me.cmbView.Location = New System.Drawing.Point(369, 9)
        Me.cmbView.Name = "cmbView"
        Me.cmbView.Size = New System.Drawing.Size(67, 23)
        Me.cmbView.TabIndex = 6
        Me.cmbView.Text = "&View"
        Me.cmbView.UseVisualStyleBackColor = True
        '
        'icmbSourceTeam
        '
        Me.icmbSourceTeam.BackColor = System.Drawing.Color.Bisque
        Me.icmbSourceTeam.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.GrigliaNessuna
        Me.icmbSourceTeam.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbSourceTeam.ColumnNum = 4
        Me.icmbSourceTeam.ColumnWidth = "276;0;0;0"
        Me.icmbSourceTeam.DisplayMember = "Text"
        Me.icmbSourceTeam.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbSourceTeam.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbSourceTeam.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbSourceTeam.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.icmbSourceTeam.DropDownWidth = 296
        Me.icmbSourceTeam.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbSourceTeam.GridLineHorizontal = True
        Me.icmbSourceTeam.GridLineVertical = False
        Me.icmbSourceTeam.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbSourceTeam.Location = New System.Drawing.Point(87, 9)
        Me.icmbSourceTeam.ManagingFastMouseMoving = True
        Me.icmbSourceTeam.ManagingFastMouseMovingInterval = 30
        Me.icmbSourceTeam.Name = "icmbSourceTeam"
        Me.icmbSourceTeam.Size = New System.Drawing.Size(276, 21)
        Me.icmbSourceTeam.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source Team :"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.icmbProductCode)
        Me.Panel2.Controls.Add(Me.txtTransferQty)
        Me.Panel2.Controls.Add(Me.icmbBatch)
        Me.Panel2.Controls.Add(Me.icmbProduct)
        Me.Panel2.Controls.Add(Me.FlxDetails)
        Me.Panel2.Location = New System.Drawing.Point(3, 60)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(953, 453)
        Me.Panel2.TabIndex = 1
        '
        'icmbProductCode
        '
        Me.icmbProductCode.BackColor = System.Drawing.Color.Bisque
        Me.icmbProductCode.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.GrigliaNessuna
        Me.icmbProductCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbProductCode.ColumnNum = 4
        Me.icmbProductCode.ColumnWidth = "126;0;0;0"
        Me.icmbProductCode.DisplayMember = "Text"
        Me.icmbProductCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbProductCode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbProductCode.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbProductCode.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.icmbProductCode.DropDownWidth = 146
        Me.icmbProductCode.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbProductCode.GridLineHorizontal = True
        Me.icmbProductCode.GridLineVertical = True
        Me.icmbProductCode.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbProductCode.Location = New System.Drawing.Point(10, 89)
        Me.icmbProductCode.ManagingFastMouseMoving = True
        Me.icmbProductCode.ManagingFastMouseMovingInterval = 30
        Me.icmbProductCode.Name = "icmbProductCode"
        Me.icmbProductCode.Size = New System.Drawing.Size(126, 21)
        Me.icmbProductCode.TabIndex = 5
        Me.icmbProductCode.Visible = False
        '
        'txtTransferQty
        '
        Me.txtTransferQty.Location = New System.Drawing.Point(481, 89)
        Me.txtTransferQty.Name = "txtTransferQty"
        Me.txtTransferQty.Size = New System.Drawing.Size(78, 20)
        Me.txtTransferQty.TabIndex = 8
        Me.txtTransferQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTransferQty.Visible = False
        '
        'icmbBatch
        '
        Me.icmbBatch.BackColor = System.Drawing.Color.Bisque
        Me.icmbBatch.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.GrigliaNessuna
        Me.icmbBatch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbBatch.ColumnNum = 4
        Me.icmbBatch.ColumnWidth = "161;0;0;0"
        Me.icmbBatch.DisplayMember = "Text"
        Me.icmbBatch.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbBatch.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbBatch.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbBatch.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.icmbBatch.DropDownWidth = 181
        Me.icmbBatch.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbBatch.GridLineHorizontal = True
        Me.icmbBatch.GridLineVertical = True
        Me.icmbBatch.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbBatch.Location = New System.Drawing.Point(308, 88)
        Me.icmbBatch.ManagingFastMouseMoving = True
        Me.icmbBatch.ManagingFastMouseMovingInterval = 30
        Me.icmbBatch.Name = "icmbBatch"
        Me.icmbBatch.Size = New System.Drawing.Size(161, 21)
        Me.icmbBatch.TabIndex = 7
        Me.icmbBatch.Visible = False
        '
        'icmbProduct
        '
        Me.icmbProduct.BackColor = System.Drawing.Color.Bisque
        Me.icmbProduct.BorderStyle = IBISComboBox.IBISComboBox.TipiBordi.GrigliaNessuna
        Me.icmbProduct.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.icmbProduct.ColumnNum = 4
        Me.icmbProduct.ColumnWidth = "169;0;0;0"
        Me.icmbProduct.DisplayMember = "Text"
        Me.icmbProduct.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.icmbProduct.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.icmbProduct.DropDownForeColor = System.Drawing.Color.Black
        Me.icmbProduct.DropDownStyle = IBISComboBox.IBISComboBox.CustomDropDownStyle.Simple
        Me.icmbProduct.DropDownWidth = 189
        Me.icmbProduct.GridLineColor = System.Drawing.Color.LightGray
        Me.icmbProduct.GridLineHorizontal = True
        Me.icmbProduct.GridLineVertical = True
        Me.icmbProduct.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.Manuale
        Me.icmbProduct.Location = New System.Drawing.Point(142, 88)
        Me.icmbProduct.ManagingFastMouseMoving = True
        Me.icmbProduct.ManagingFastMouseMovingInterval = 30
        Me.icmbProduct.Name = "icmbProduct"
        Me.icmbProduct.Size = New System.Drawing.Size(169, 21)
        Me.icmbProduct.TabIndex = 6
        Me.icmbProduct.Visible = False
        '
        'FlxDetails
        '
        Me.FlxDetails.Location = New System.Drawing.Point(4, 6)
        Me.FlxDetails.Name = "FlxDetails"
        Me.FlxDetails.OcxState = CType(resources.GetObject("FlxDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxDetails.Size = New System.Drawing.Size(944, 441)
        Me.FlxDetails.TabIndex = 0
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(789, 523)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(87, 24)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "&Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(876, 523)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(79, 24)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'FrmDivisionTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 661)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmDivisionTransfer"
        Me.Text = "Division Transfer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.FlxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbView As System.Windows.Forms.Button
    Friend WithEvents icmbSourceTeam As IBISComboBox.IBISComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents txtTransferQty As System.Windows.Forms.TextBox
    Friend WithEvents icmbBatch As IBISComboBox.IBISComboBox
    Friend WithEvents icmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents FlxDetails As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents icmbProductCode As IBISComboBox.IBISComboBox
End Class
