Partial Public Class FrmBlankCheques
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with a Handles clause attach to whatever control is
    ''' assigned to the field, and reassigning the field moves those handlers to the new instance.
    ''' Friend lets other code in the same assembly reach these controls.
    ''' </summary>
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbAccountName As IBISComboBox.IBISComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The grid is an ActiveX control wrapper, so it is hosted through COM interop rather than
    ''' being a native Windows Forms control.
    ''' </summary>
    Friend WithEvents flxChequeDetails As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents txtBranchName As System.Windows.Forms.TextBox
    Friend WithEvents txtAccountNo As System.Windows.Forms.TextBox
    Friend WithEvents txtChequeAmount As System.Windows.Forms.TextBox
    Friend WithEvents cmbBankName As IBISComboBox.IBISComboBox
    Friend WithEvents DtpChequeDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents ToolTipBlankCheque As System.Windows.Forms.ToolTip
    Friend WithEvents CndDosPrint As System.Windows.Forms.Button
    Friend WithEvents fraPayinSlip As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdClearDetails As System.Windows.Forms.Button
    Friend WithEvents cmbPayinslip As IBISComboBox.IBISComboBox
    Friend WithEvents chkNewBank As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAccountCode As IBISComboBox.IBISComboBox
    Friend WithEvents DtpExpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbLob As IBISComboBox.IBISComboBox
    Friend WithEvents tabChequeDetails As System.Windows.Forms.TabControl

    ''' <summary>
    ''' This is Public, so code outside the form can assign it directly.
    ''' </summary>
    Public strChequeType As String
    Private gstrChequeNoLength As Integer
    Private gstrIntransitCheques As String
    Private blnEnter_Cell As Boolean
    Private _StrMode As String
    Private StartupSate As Integer
    ''' <summary>
    ''' Boolean fields start as False, so each of these flags stays False until some code sets it.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Public strMnuItem As String

    ''' <summary>
    ''' InitializeComponent runs before anything else so the designer-created controls exist before
    ''' the constructor returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True. On a finalizer call they
        ' are left alone.
        If disposing Then
            ' The components container can be Nothing if the form never created one, so it is
            ' checked first.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so Form always releases its own resources and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
