<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReports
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Tvw = New System.Windows.Forms.TreeView
        Me.RptVw = New Microsoft.Reporting.WinForms.ReportViewer
        Me.chkReportUrl = New System.Windows.Forms.CheckBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkReportUrl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Tvw)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RptVw)
        Me.SplitContainer1.Size = New System.Drawing.Size(1024, 641)
        Me.SplitContainer1.SplitterDistance = 240
        Me.SplitContainer1.TabIndex = 1
        '
        'Tvw
        '
        Me.Tvw.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tvw.Location = New System.Drawing.Point(0, 30)
        Me.Tvw.Name = "Tvw"
        Me.Tvw.Size = New System.Drawing.Size(240, 608)
        Me.Tvw.TabIndex = 2
        '
        'RptVw
        '
        Me.RptVw.AutoScroll = True
        Me.RptVw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RptVw.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RptVw.Location = New System.Drawing.Point(0, 0)
        Me.RptVw.Name = "RptVw"
        Me.RptVw.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Remote
        Me.RptVw.Size = New System.Drawing.Size(780, 641)
        Me.RptVw.TabIndex = 0
        '
        'chkReportUrl
        '
        Me.chkReportUrl.AutoSize = True
        Me.chkReportUrl.Location = New System.Drawing.Point(8, 7)
        Me.chkReportUrl.Name = "chkReportUrl"
        Me.chkReportUrl.Size = New System.Drawing.Size(89, 17)
        Me.chkReportUrl.TabIndex = 3
        Me.chkReportUrl.Text = "External URL"
        Me.chkReportUrl.UseVisualStyleBackColor = True
        '
        'FrmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 641)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmReports"
        Me.Text = "Reports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tvw As System.Windows.Forms.TreeView
    Friend WithEvents RptVw As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents chkReportUrl As System.Windows.Forms.CheckBox
End Class
