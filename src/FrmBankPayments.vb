#Region "Imports"

Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

#Region "Local Variables "

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents on these control fields lets Handles clauses bind their events, and each field
    ''' stays Nothing until InitializeComponent assigns it in the constructor.
    ''' </summary>
    Friend WithEvents ssTabMain As System.Windows.Forms.TabControl
    Friend WithEvents ssTabDetails As System.Windows.Forms.TabPage
    Friend WithEvents ssTabList As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents DtpDocumentDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocumentNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbAccount As IBISComboBox.IBISComboBox
    Friend WithEvents ibisProdCategory As System.Windows.Forms.Label
    Friend WithEvents cmbReceivedFrom As IBISComboBox.IBISComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpChequeDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtChequeNo As System.Windows.Forms.TextBox
    Friend WithEvents lblChequeNoDate As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblChequeReversal As System.Windows.Forms.Label
    Friend WithEvents DtpDocReversalDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents FlxBRBP As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GrpFooter As System.Windows.Forms.GroupBox
    Friend WithEvents txtDocumentAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GrpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmbLob As IBISComboBox.IBISComboBox
    Friend WithEvents cmdArap As System.Windows.Forms.Button
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtDeductions As System.Windows.Forms.TextBox
    Friend WithEvents cmbAccountName As IBISComboBox.IBISComboBox
    Friend WithEvents txtExchangeRate As System.Windows.Forms.TextBox
    Friend WithEvents FlxBRBPList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbCustcode As IBISComboBox.IBISComboBox
    ''' <summary>
    ''' This flag starts False, while blnIsInEnterCell below starts True, so any code that tests
    ''' them before an event changes them sees these values.
    ''' </summary>
    Private gblnAttachorAdjust As Boolean = False
    Private blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' Both flags are declared Boolean in one statement and both default to False.
    ''' </summary>
    Private gblnPayinSlipSyatemGenerated, gblnCustomerCitywise As Boolean
    Private gBlnSystemDocDate As Boolean
    Private gstrCashDiscountGL As String
    Private gblnCashDiscountForARAP As Boolean
    Private gstrChequeNoLength As Integer
    Private _StrMode As String
    Private IntRowNo As Integer
    ''' <summary>
    ''' The DataSet is created empty along with the form and holds no tables until something fills
    ''' it.
    ''' </summary>
    Private DSGL_CUST As New DataSet
    ''' <summary>
    ''' Both strings are Public, so code outside the form can set them before it is used, and they
    ''' are Nothing until then.
    ''' </summary>
    Public gstrBankRP, gstrBC_PC_DD As String
    Public gstrCallArapTrasaction As String
    Private gstrAllRecieptsForSearch As String
    Private gstrMulticustomerinBKPY As String
    Private gstrGLAccountsInReceipts As String
    ''' <summary>
    ''' All seven permission flags default to False until something assigns them.
    ''' </summary>
    Private mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    Public strMnuItem As String
    ''' <summary>
    ''' The instance is built as a field initializer, so this FrmArap exists as soon as this form is
    ''' constructed, before InitializeComponent runs, whether or not it is ever shown.
    ''' </summary>
    Dim FrmArap As FrmArap = New FrmArap

#End Region

    ''' <summary>
    ''' InitializeComponent creates and lays out the designer controls, so the control fields above
    ''' can be used only after it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if releasing components throws.
        Try
            ' The components container is released only on an explicit Dispose call, not during
            ' finalization, when other managed objects may already be finalized. It can also be
            ' Nothing if the designer added no component that needs a container, which is why it
            ' is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Local Routines"

#Region "Generate Payment Print file"


#End Region

#End Region
#Region "Toolbar Functions/Controls"

#End Region
End Class
