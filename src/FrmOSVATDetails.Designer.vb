<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOSVATDetails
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgrdOSVATDetails = New System.Windows.Forms.DataGridView()
        Me.txtCustName = New System.Windows.Forms.TextBox()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtOSAmt = New System.Windows.Forms.TextBox()
        Me.txtVATAmt = New System.Windows.Forms.TextBox()
        CType(Me.dgrdOSVATDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Agent Name :"
        '
        'dgrdOSVATDetails
        '
        Me.dgrdOSVATDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdOSVATDetails.Location = New System.Drawing.Point(14, 42)
        Me.dgrdOSVATDetails.Name = "dgrdOSVATDetails"
        Me.dgrdOSVATDetails.Size = New System.Drawing.Size(387, 191)
        Me.dgrdOSVATDetails.TabIndex = 1
        '
        'txtCustName
        '
        Me.txtCustName.Location = New System.Drawing.Point(89, 9)
        Me.txtCustName.Name = "txtCustName"
        Me.txtCustName.Size = New System.Drawing.Size(312, 20)
        Me.txtCustName.TabIndex = 6
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(21, 241)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(75, 23)
        Me.CmdOk.TabIndex = 8
        Me.CmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(101, 241)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'txtOSAmt
        '
        Me.txtOSAmt.Location = New System.Drawing.Point(219, 242)
        Me.txtOSAmt.Name = "txtOSAmt"
        Me.txtOSAmt.ReadOnly = True
        Me.txtOSAmt.Size = New System.Drawing.Size(79, 20)
        Me.txtOSAmt.TabIndex = 9
        '
        'txtVATAmt
        '
        Me.txtVATAmt.Location = New System.Drawing.Point(322, 242)
        Me.txtVATAmt.Name = "txtVATAmt"
        Me.txtVATAmt.ReadOnly = True
        Me.txtVATAmt.Size = New System.Drawing.Size(79, 20)
        Me.txtVATAmt.TabIndex = 9
        '
        'FrmOSVATDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 271)
        Me.Controls.Add(Me.txtVATAmt)
        Me.Controls.Add(Me.txtOSAmt)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtCustName)
        Me.Controls.Add(Me.dgrdOSVATDetails)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmOSVATDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OS - VAT Details "
        CType(Me.dgrdOSVATDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgrdOSVATDetails As System.Windows.Forms.DataGridView
    Friend WithEvents txtCustName As System.Windows.Forms.TextBox
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtOSAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtVATAmt As System.Windows.Forms.TextBox
End Class
