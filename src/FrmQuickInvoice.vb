Imports System.Data.SqlClient
Imports BusComLayer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents and without New, so each one stays Nothing until
    ''' it is assigned. Any Handles clause in this class binds to whichever control the field
    ''' currently holds, so assigning a different control to a field moves its handlers to that
    ''' control.
    ''' </summary>
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents lblCashDisc As System.Windows.Forms.Label
    Friend WithEvents txtCashDisc As System.Windows.Forms.TextBox
    Friend WithEvents chkCashDisc As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpecialPrice As System.Windows.Forms.CheckBox
    Friend WithEvents chkOctroi As System.Windows.Forms.CheckBox
    Friend WithEvents CmbCustName As IBISComboBox.IBISComboBox
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgFreeDetails As System.Windows.Forms.DataGridView
    Friend WithEvents cmbBatch As IBISComboBox.IBISComboBox
    Friend WithEvents cmbProdCode As IBISComboBox.IBISComboBox
    Friend WithEvents TxtOrdQty As System.Windows.Forms.TextBox
    Friend WithEvents CmbProdName As IBISComboBox.IBISComboBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdAddProduct As System.Windows.Forms.Button
    Friend WithEvents dgrdOrder As System.Windows.Forms.DataGridView
    Friend WithEvents txtAvlQty As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdGetBatch As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOctroi As System.Windows.Forms.TextBox
    Friend WithEvents txtTax As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTradeDisc As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetCustDet As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSPDisc As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderValue As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteProduct As System.Windows.Forms.Button
    Friend WithEvents cmdPack As System.Windows.Forms.Button
    Friend WithEvents txtCgst As System.Windows.Forms.TextBox
    Friend WithEvents txtSgst As System.Windows.Forms.TextBox
    Friend WithEvents txtIgst As System.Windows.Forms.TextBox

    ''' <summary>
    ''' None of these permission flags gets a value here, so any check on them sees False until
    ''' something sets them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' This field is Public, so a caller can set it before the form is shown. Like the other String
    ''' fields here, it stays Nothing until it is assigned.
    ''' </summary>
    Public strMnuItem As String
    Dim mstrState_ID As String
    Dim mstrCashTradeDiscCustwise As String

    ''' <summary>
    ''' This is held as a String rather than a Boolean, so any test on it compares text.
    ''' </summary>
    Dim RetailDiscSchemeMandatory As String
#Region "Declartion of variables"
    ''' <summary>
    ''' Both objects are created by field initializers, which run before the constructor body. They
    ''' therefore already exist, with no tables or rows, when InitializeComponent is called.
    ''' </summary>
    Dim mdstHoProduct As New DataSet
    Dim mdtCombi As New DataTable
#End Region

    ''' <summary>
    ''' InitializeComponent must stay the first call, because the control fields are Nothing until
    ''' it assigns them; any setup that touches a control belongs after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form disposal still runs even if disposing the
        ' component container throws.
        Try
            ' disposing is False when Dispose is called from the finalizer, where other managed
            ' objects must not be touched. components is declared without New and can be Nothing,
            ' so both conditions are checked before it is disposed.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
