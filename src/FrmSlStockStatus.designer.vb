<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSlStockStatus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSlStockStatus))
        Me.FgrStock = New AxMSFlexGridLib.AxMSFlexGrid
        Me.chkExcludeZero = New System.Windows.Forms.CheckBox
        Me.lblSearchCriteria = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        CType(Me.FgrStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FgrStock
        '
        Me.FgrStock.Location = New System.Drawing.Point(5, 45)
        Me.FgrStock.Name = "FgrStock"
        Me.FgrStock.OcxState = CType(resources.GetObject("FgrStock.OcxState"), System.Windows.Forms.AxHost.State)
        Me.FgrStock.Size = New System.Drawing.Size(716, 505)
        Me.FgrStock.TabIndex = 0
        '
        'chkExcludeZero
        '
        Me.chkExcludeZero.AutoSize = True
        Me.chkExcludeZero.Checked = True
        Me.chkExcludeZero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeZero.Location = New System.Drawing.Point(7, 25)
        Me.chkExcludeZero.Name = "chkExcludeZero"
        Me.chkExcludeZero.Size = New System.Drawing.Size(67, 17)
        Me.chkExcludeZero.TabIndex = 1
        Me.chkExcludeZero.Text = "Show All"
        Me.chkExcludeZero.UseVisualStyleBackColor = True
        '
        'lblSearchCriteria
        '
        Me.lblSearchCriteria.AutoSize = True
        Me.lblSearchCriteria.Location = New System.Drawing.Point(84, 10)
        Me.lblSearchCriteria.Name = "lblSearchCriteria"
        Me.lblSearchCriteria.Size = New System.Drawing.Size(0, 13)
        Me.lblSearchCriteria.TabIndex = 6
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(4, 7)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(79, 13)
        Me.lblSearch.TabIndex = 5
        Me.lblSearch.Text = "Searching For :"
        '
        'FrmSlStockStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 555)
        Me.Controls.Add(Me.lblSearchCriteria)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.chkExcludeZero)
        Me.Controls.Add(Me.FgrStock)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSlStockStatus"
        Me.Text = "Stock Status Qty is at the lowest level. - (excluding HOLD batches)"
        CType(Me.FgrStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FgrStock As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents chkExcludeZero As System.Windows.Forms.CheckBox
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
End Class
