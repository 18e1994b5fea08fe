Imports System.Data.SqlClient
Imports BusServices
Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and Friend
    ''' makes the controls reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents LblAccountname As System.Windows.Forms.Label
    Friend WithEvents LblAccount As System.Windows.Forms.Label
    Friend WithEvents LblReceiptPayment As System.Windows.Forms.Label
    Friend WithEvents LblAmt As System.Windows.Forms.Label
    Friend WithEvents txtDebitAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditAmount As System.Windows.Forms.TextBox
    Friend WithEvents flxArap As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtTotDebitBal As System.Windows.Forms.TextBox
    Friend WithEvents txtTotCreditBal As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAdjustCredits As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAdjustDebits As System.Windows.Forms.TextBox
    Friend WithEvents txtTotAdjustableAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblTotDebitBal As System.Windows.Forms.Label
    Friend WithEvents lblTotCreditBal As System.Windows.Forms.Label
    Friend WithEvents txtAdjustedAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtTotBalanceAmt As System.Windows.Forms.TextBox
    Friend WithEvents lblAdjustableAmt As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents lblTotAdjustedAmt As System.Windows.Forms.Label
    Friend WithEvents lblTotDebitAmt As System.Windows.Forms.Label
    Friend WithEvents lblTotalsdr As System.Windows.Forms.Label
    Friend WithEvents lblTotalscr As System.Windows.Forms.Label
    Friend WithEvents LblBankDetails As System.Windows.Forms.Label

    ''' <summary>
    ''' As New creates the bsAttach instance when the form object is constructed, so it exists
    ''' before the constructor body runs.
    ''' </summary>
    Private objbsAttach As New bsAttach
    ''' <summary>
    ''' One declaration gives all three names the String type; like the other Public fields, code
    ''' outside the form can read or set them.
    ''' </summary>
    Public AccLobID, AccountID, AccountName As String
    Public AccAmount As Double
    Public CallArapFromAmtOrDeduc As String
    Public CallArapTrasaction As String
    Public ViewArap As Boolean   'To decide whether to show the transactions for single invoice in ArapAttachments
    Public ViewTransactID As String
    Public ViewSeqID As String
    Public InvDocId As String
    Public InvDocDate As Date
    ''' <summary>
    ''' Starts as an empty DataSet with no tables.
    ''' </summary>
    Private madoArapInsertDataRs As New DataSet
    Private mstrflxDCRow As String
    ''' <summary>
    ''' These Double totals hold zero until code assigns them.
    ''' </summary>
    Private DblAdjustableAmt As Double
    Private mDblBalAmt As Double
    Private DblTotalDebits As Double
    Private DblTotalCredits As Double
    Private fgrow As Integer
    Private strBCDD As String
    Private gblnSingleInvoice As Boolean 'Whether to select one invoice or multiple invoices.
    ''' <summary>
    ''' Each code equals three times the horizontal position plus the vertical one, with left,
    ''' center and right, and top, center and bottom, each numbered 0 to 2; right-center is 3*2+1 =
    ''' 7.
    ''' </summary>
    Private Const flexAlignLeftTop As Integer = 0
    Private Const flexAlignLeftCenter As Integer = 1
    Private Const flexAlignLeftBottom As Integer = 2
    Private Const flexAlignCenterTop As Integer = 3
    Private Const flexAlignCenterCenter As Integer = 4
    Private Const flexAlignCenterBottom As Integer = 5
    Private Const flexAlignRightTop As Integer = 6
    Private Const flexAlignRightCenter As Integer = 7
    Private Const flexAlignRightBottom As Integer = 8

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent creates them, so the constructor
    ''' must not touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only when disposing is True, the explicit-dispose path; on
        ' the finalizer path they are left alone.
        If disposing Then
            ' components stays Nothing when the designer created no components, so the check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
