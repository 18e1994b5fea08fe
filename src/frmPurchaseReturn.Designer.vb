<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPurchaseReturn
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

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents ssTabMain As System.Windows.Forms.TabControl
    Friend WithEvents ssTabDetails As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTransporter As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbLocName As IBISComboBox.IBISComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpLRDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLRNo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbCustName As IBISComboBox.IBISComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDBNTNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpPurReturnDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDocNodate As System.Windows.Forms.Label
    Friend WithEvents ssTabList As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents FgDet As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GrpFooter As System.Windows.Forms.GroupBox
    Friend WithEvents txtPurchaseReturnValue As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents cmbReason As IBISComboBox.IBISComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents txtBatchNumber As System.Windows.Forms.TextBox
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtMrp As System.Windows.Forms.TextBox
    Friend WithEvents TxtRetFree As System.Windows.Forms.TextBox
    Friend WithEvents TxtGRNQty As System.Windows.Forms.TextBox
    Friend WithEvents TxtGRNFree As System.Windows.Forms.TextBox
    Friend WithEvents TxtRetQty As System.Windows.Forms.TextBox
    Friend WithEvents CmbGRN As IBISComboBox.IBISComboBox
    Friend WithEvents txtSurcharge As System.Windows.Forms.TextBox
    Friend WithEvents txtTOT As System.Windows.Forms.TextBox
    Friend WithEvents cmbBatch As IBISComboBox.IBISComboBox

    Friend WithEvents FlxList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdTaxDetails As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label

End Class
