<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmQueryBuilder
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.lblReportTitle = New System.Windows.Forms.Label
        Me.lblComment = New System.Windows.Forms.Label
        Me.lblComment1 = New System.Windows.Forms.Label
        Me.lblLobLoc = New System.Windows.Forms.Label
        Me.flxResult = New AxMSFlexGridLib.AxMSFlexGrid
        Me.GrpButtons = New System.Windows.Forms.GroupBox
        Me.lblRecords = New System.Windows.Forms.Label
        Me.cmdExcel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        CType(Me.flxResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblCompanyName.Location = New System.Drawing.Point(8, 6)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(760, 18)
        Me.lblCompanyName.TabIndex = 0
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReportTitle
        '
        Me.lblReportTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblReportTitle.Location = New System.Drawing.Point(8, 26)
        Me.lblReportTitle.Name = "lblReportTitle"
        Me.lblReportTitle.Size = New System.Drawing.Size(760, 16)
        Me.lblReportTitle.TabIndex = 1
        Me.lblReportTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(8, 44)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(760, 16)
        Me.lblComment.TabIndex = 2
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblComment1
        '
        Me.lblComment1.Location = New System.Drawing.Point(8, 62)
        Me.lblComment1.Name = "lblComment1"
        Me.lblComment1.Size = New System.Drawing.Size(500, 16)
        Me.lblComment1.TabIndex = 3
        '
        'lblLobLoc
        '
        Me.lblLobLoc.Location = New System.Drawing.Point(510, 62)
        Me.lblLobLoc.Name = "lblLobLoc"
        Me.lblLobLoc.Size = New System.Drawing.Size(258, 16)
        Me.lblLobLoc.TabIndex = 4
        Me.lblLobLoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flxResult
        '
        Me.flxResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flxResult.Location = New System.Drawing.Point(8, 82)
        Me.flxResult.Name = "flxResult"
        Me.flxResult.Size = New System.Drawing.Size(760, 380)
        Me.flxResult.TabIndex = 5
        '
        'GrpButtons
        '
        Me.GrpButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpButtons.Controls.Add(Me.lblRecords)
        Me.GrpButtons.Controls.Add(Me.cmdExcel)
        Me.GrpButtons.Controls.Add(Me.CmdPrint)
        Me.GrpButtons.Controls.Add(Me.CmdClose)
        Me.GrpButtons.Location = New System.Drawing.Point(8, 464)
        Me.GrpButtons.Name = "GrpButtons"
        Me.GrpButtons.Size = New System.Drawing.Size(760, 44)
        Me.GrpButtons.TabIndex = 6
        Me.GrpButtons.TabStop = False
        '
        'lblRecords
        '
        Me.lblRecords.Location = New System.Drawing.Point(8, 18)
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(300, 16)
        Me.lblRecords.TabIndex = 0
        '
        'cmdExcel
        '
        Me.cmdExcel.Location = New System.Drawing.Point(510, 13)
        Me.cmdExcel.Name = "cmdExcel"
        Me.cmdExcel.Size = New System.Drawing.Size(75, 24)
        Me.cmdExcel.TabIndex = 1
        Me.cmdExcel.Text = "&Excel"
        '
        'CmdPrint
        '
        Me.CmdPrint.Location = New System.Drawing.Point(592, 13)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(75, 24)
        Me.CmdPrint.TabIndex = 2
        Me.CmdPrint.Text = "&Print"
        '
        'CmdClose
        '
        Me.CmdClose.Location = New System.Drawing.Point(674, 13)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(75, 24)
        Me.CmdClose.TabIndex = 3
        Me.CmdClose.Text = "&Close"
        '
        'FrmQueryBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 514)
        Me.Controls.Add(Me.GrpButtons)
        Me.Controls.Add(Me.flxResult)
        Me.Controls.Add(Me.lblLobLoc)
        Me.Controls.Add(Me.lblComment1)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.lblReportTitle)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "FrmQueryBuilder"
        Me.Text = "Query Builder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.flxResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents lblReportTitle As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents lblComment1 As System.Windows.Forms.Label
    Friend WithEvents lblLobLoc As System.Windows.Forms.Label
    Friend WithEvents flxResult As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents lblRecords As System.Windows.Forms.Label
    Friend WithEvents cmdExcel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
End Class
