<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFrcToRga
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFrcToRga))
        Me.FgrRGA = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lbl = New System.Windows.Forms.Label
        Me.lblTotRGAValue = New System.Windows.Forms.Label
        CType(Me.FgrRGA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FgrRGA
        '
        Me.FgrRGA.Location = New System.Drawing.Point(7, 5)
        Me.FgrRGA.Name = "FgrRGA"
        Me.FgrRGA.OcxState = CType(resources.GetObject("FgrRGA.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgrRGA.Size = New System.Drawing.Size(628, 222)
        Me.FgrRGA.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(268, 233)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 22)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.Location = New System.Drawing.Point(410, 238)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(133, 13)
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Total RGA Value Rs. :"
        '
        'lblTotRGAValue
        '
        Me.lblTotRGAValue.AutoSize = True
        Me.lblTotRGAValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotRGAValue.Location = New System.Drawing.Point(549, 238)
        Me.lblTotRGAValue.Name = "lblTotRGAValue"
        Me.lblTotRGAValue.Size = New System.Drawing.Size(14, 13)
        Me.lblTotRGAValue.TabIndex = 3
        Me.lblTotRGAValue.Text = "0"
        '
        'FrmFrcToRga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(642, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTotRGAValue)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.FgrRGA)
        Me.KeyPreview = True
        Me.Name = "FrmFrcToRga"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pending RGA's"
        CType(Me.FgrRGA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FgrRGA As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents lblTotRGAValue As System.Windows.Forms.Label
End Class
