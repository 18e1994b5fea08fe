<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInvoiceFreeProduct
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInvoiceFreeProduct))
        Me.FlxDetails = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.cmdAllocate = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.txtStkAllocate = New System.Windows.Forms.TextBox()
        DirectCast(Me.FlxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlxDetails
        '
        Me.FlxDetails.Location = New System.Drawing.Point(6, 6)
        Me.FlxDetails.Name = "FlxDetails"
        Me.FlxDetails.OcxState = CType(resources.GetObject("FlxDetails.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FlxDetails.Size = New System.Drawing.Size(731, 385)
        Me.FlxDetails.TabIndex = 0
        '
        'cmdAllocate
        '
        Me.cmdAllocate.Location = New System.Drawing.Point(265, 399)
        Me.cmdAllocate.Name = "cmdAllocate"
        Me.cmdAllocate.Size = New System.Drawing.Size(120, 21)
        Me.cmdAllocate.TabIndex = 1
        Me.cmdAllocate.Text = "&Allocate"
        Me.cmdAllocate.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(391, 399)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(94, 21)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'txtStkAllocate
        '
        Me.txtStkAllocate.BackColor = System.Drawing.Color.Bisque
        Me.txtStkAllocate.Location = New System.Drawing.Point(111, 141)
        Me.txtStkAllocate.Name = "txtStkAllocate"
        Me.txtStkAllocate.Size = New System.Drawing.Size(111, 20)
        Me.txtStkAllocate.TabIndex = 3
        Me.txtStkAllocate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStkAllocate.Visible = False
        '
        'FrmInvoiceFreeProduct
        '
        Me.AcceptButton = Me.cmdAllocate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(741, 427)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtStkAllocate)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdAllocate)
        Me.Controls.Add(Me.FlxDetails)
        Me.KeyPreview = True
        Me.Name = "FrmInvoiceFreeProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Product To Product Scheme"
        DirectCast(Me.FlxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlxDetails As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdAllocate As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtStkAllocate As System.Windows.Forms.TextBox
End Class
