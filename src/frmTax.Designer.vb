Partial Public Class FrmTax
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents dgTax As System.Windows.Forms.DataGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dgTax = New System.Windows.Forms.DataGrid
        Me.cmdOk = New System.Windows.Forms.Button
        CType(Me.dgTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgTax
        '
        Me.dgTax.DataMember = ""
        Me.dgTax.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgTax.Location = New System.Drawing.Point(18, 8)
        Me.dgTax.Name = "dgTax"
        Me.dgTax.ReadOnly = True
        Me.dgTax.Size = New System.Drawing.Size(520, 304)
        Me.dgTax.TabIndex = 0
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(456, 320)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        '
        'FrmTax
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 357)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.dgTax)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTax"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tax Details"
        CType(Me.dgTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
