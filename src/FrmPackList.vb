Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Object

Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form
#Region "  Variables  "
    ''' <summary>
    ''' Shared text buffer for SQL statements; any method that uses it overwrites what the previous
    ''' one left there.
    ''' </summary>
    Dim StrSql As String
    Dim IntRowNo As Integer
    Dim blnEnter_Cell As Boolean

    ''' <summary>
    ''' Starts as True, unlike the other flags here, which begin as False by default.
    ''' </summary>
    Dim bln_RefreshValue As Boolean = True

    Dim StrRateType As String
    Dim IntNo As Integer


    Private _strTranType As String
    Public gstrSubTranType As String
    Public gstrDocType As String

    ''' <summary>
    ''' These permission flags are not initialised here, so every action starts as not allowed
    ''' (False) until code sets them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean

    Public strMnuItem As String

    ' Denotes ReasonCodeTag used to find the Reason Code of RC.
    Private strReasonCodeTag As String

#End Region

    Friend WithEvents lblChqAmt As System.Windows.Forms.Label

    ''' <summary>
    ''' Created by a field initialiser, so a new instance exists as soon as this form is
    ''' constructed, before InitializeComponent has built any controls.
    ''' </summary>
    Dim ObjFrmInvoiceFreeProduct As New FrmInvoiceFreeProduct

    Friend WithEvents cmbOrdCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents cmbPklCustcode As IBISComboBox.IBISComboBox
    ''' <summary>
    ''' Declared as String despite its prefix; Option Strict Off lets it be assigned or tested as a
    ''' Boolean through implicit conversion.
    ''' </summary>
    Private gblnAllowAllocationEdit As String
    Private gstrPrintingCompCode As String
    Private gstrMasterAsPerSYTENIA As String
    Private gstrAllowDecimalInQty As String
    ''' <summary>
    ''' Starts False, as an uninitialised Boolean field always does.
    ''' </summary>
    Private gblnPopupforDD As Boolean
    Friend WithEvents chkBilltoAgency As System.Windows.Forms.CheckBox
    Friend WithEvents CmdPacklistValue As System.Windows.Forms.Button
    Private gstrExciseInvoice As String

    Private gstrShowPacklistValueBtn As String
    Private gblnCheckDLNoExpired As Boolean

    ''' <summary>
    ''' MyBase.New runs first and the field initialisers follow it, so any initialiser that touches
    ''' designer controls would find them still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is True only for an explicit Dispose call; in that case the
        ' designer-created components held in the container are released as well.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called in every case so the base Form can release its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents sstab As System.Windows.Forms.TabControl
    Friend WithEvents OrderPackList As System.Windows.Forms.TabPage
    Friend WithEvents PackListInvoice As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmdAllocate As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LblValue As System.Windows.Forms.Label
    Friend WithEvents CmdInvoice As System.Windows.Forms.Button
    Friend WithEvents CmdCancelPkL As System.Windows.Forms.Button
    Friend WithEvents CmdRefresh As System.Windows.Forms.Button
    Friend WithEvents CmbOrderNo As IBISComboBox.IBISComboBox
    Friend WithEvents CmbOrdCustName As IBISComboBox.IBISComboBox
    Friend WithEvents cmdViewOrder As System.Windows.Forms.Button
    Friend WithEvents LblOrderNo As System.Windows.Forms.Label
    Friend WithEvents GrpOrderPackList As System.Windows.Forms.GroupBox
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ActiveX grid hosted through a Windows Forms wrapper.
    ''' </summary>
    Friend WithEvents flxPendingOrders As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbPklCustName As IBISComboBox.IBISComboBox
    Friend WithEvents CmdViewPkl As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LbLName As System.Windows.Forms.Label
    Friend WithEvents ToolTipPackList As System.Windows.Forms.ToolTip
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents CmbPklNo As IBISComboBox.IBISComboBox
    Friend WithEvents CmbTransport As IBISComboBox.IBISComboBox
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdPackPrint As System.Windows.Forms.Button
    Friend WithEvents flxOrd As AxMSFlexGridLib.AxMSFlexGrid
End Class
