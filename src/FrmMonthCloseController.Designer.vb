<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMonthCloseController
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgrdLocation = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rblOpenTrans = New System.Windows.Forms.RadioButton()
        Me.rblBlockAllTransaction = New System.Windows.Forms.RadioButton()
        Me.rblOpenPreviousMonth = New System.Windows.Forms.RadioButton()
        Me.rblCloseCurrentMonth = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgrdLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgrdLocation)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(548, 392)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'dgrdLocation
        '
        Me.dgrdLocation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdLocation.Location = New System.Drawing.Point(8, 15)
        Me.dgrdLocation.Name = "dgrdLocation"
        Me.dgrdLocation.Size = New System.Drawing.Size(533, 367)
        Me.dgrdLocation.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rblOpenTrans)
        Me.GroupBox2.Controls.Add(Me.rblBlockAllTransaction)
        Me.GroupBox2.Controls.Add(Me.rblOpenPreviousMonth)
        Me.GroupBox2.Controls.Add(Me.rblCloseCurrentMonth)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 410)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(548, 80)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'rblOpenTrans
        '
        Me.rblOpenTrans.AutoSize = True
        Me.rblOpenTrans.Location = New System.Drawing.Point(226, 42)
        Me.rblOpenTrans.Name = "rblOpenTrans"
        Me.rblOpenTrans.Size = New System.Drawing.Size(201, 17)
        Me.rblOpenTrans.TabIndex = 3
        Me.rblOpenTrans.TabStop = True
        Me.rblOpenTrans.Text = "Open Transaction for Current Monthh"
        Me.rblOpenTrans.UseVisualStyleBackColor = True
        '
        'rblBlockAllTransaction
        '
        Me.rblBlockAllTransaction.AutoSize = True
        Me.rblBlockAllTransaction.Location = New System.Drawing.Point(226, 19)
        Me.rblBlockAllTransaction.Name = "rblBlockAllTransaction"
        Me.rblBlockAllTransaction.Size = New System.Drawing.Size(207, 17)
        Me.rblBlockAllTransaction.TabIndex = 2
        Me.rblBlockAllTransaction.TabStop = True
        Me.rblBlockAllTransaction.Text = "Block All Transaction of Current Month"
        Me.rblBlockAllTransaction.UseVisualStyleBackColor = True
        '
        'rblOpenPreviousMonth
        '
        Me.rblOpenPreviousMonth.AutoSize = True
        Me.rblOpenPreviousMonth.Location = New System.Drawing.Point(8, 42)
        Me.rblOpenPreviousMonth.Name = "rblOpenPreviousMonth"
        Me.rblOpenPreviousMonth.Size = New System.Drawing.Size(128, 17)
        Me.rblOpenPreviousMonth.TabIndex = 1
        Me.rblOpenPreviousMonth.TabStop = True
        Me.rblOpenPreviousMonth.Text = "Open Previous Month"
        Me.rblOpenPreviousMonth.UseVisualStyleBackColor = True
        '
        'rblCloseCurrentMonth
        '
        Me.rblCloseCurrentMonth.AutoSize = True
        Me.rblCloseCurrentMonth.Location = New System.Drawing.Point(8, 19)
        Me.rblCloseCurrentMonth.Name = "rblCloseCurrentMonth"
        Me.rblCloseCurrentMonth.Size = New System.Drawing.Size(121, 17)
        Me.rblCloseCurrentMonth.TabIndex = 0
        Me.rblCloseCurrentMonth.TabStop = True
        Me.rblCloseCurrentMonth.Text = "Close Current Month"
        Me.rblCloseCurrentMonth.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(207, 506)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(115, 26)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'FrmMonthCloseController
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(570, 544)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmMonthCloseController"
        Me.Text = "Month Close Controller"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgrdLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents rblOpenTrans As System.Windows.Forms.RadioButton
    Friend WithEvents rblBlockAllTransaction As System.Windows.Forms.RadioButton
    Friend WithEvents rblOpenPreviousMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rblCloseCurrentMonth As System.Windows.Forms.RadioButton
    Friend WithEvents dgrdLocation As System.Windows.Forms.DataGridView
End Class
