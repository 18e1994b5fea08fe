Option Strict Off

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every control declared below through the designer's InitializeComponent. Until it
    ''' returns, the WithEvents fields are Nothing, so code that touches them must not run before
    ''' it. Field initializers such as ObjBsOrdProc and dstdata have already run by then, because
    ''' Visual Basic executes them before the rest of the constructor body.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on the explicit Dispose path. When the finalizer calls with
        ' False, other managed objects may already be finalized, so components is left alone.
        If disposing Then
            ' components stays Nothing when the designer created nothing that needed a container,
            ' so this check keeps Dispose from throwing.
            If Not (components Is Nothing) Then
                ' Releases the components held by the container, such as a ToolTip created with
                ' it. Child controls are released by the base form instead.
                components.Dispose()
            End If
        End If
        ' Runs whatever the value of disposing, so the base Form always frees its window handle
        ' and child controls, even when components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls. Reassigning
    ''' one of these fields moves those handlers to the new instance. Friend makes each control
    ''' reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCustType As IBISComboBox.IBISComboBox
    Friend WithEvents TxtNoOfInv As System.Windows.Forms.TextBox
    Friend WithEvents optAllDCInv As System.Windows.Forms.RadioButton
    Friend WithEvents optPendingDC As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' AxMSFlexGrid is the Windows Forms wrapper around the MSFlexGrid ActiveX control. The COM
    ''' control must be registered on the machine, or creating it during InitializeComponent fails.
    ''' </summary>
    Friend WithEvents FgrInvoice As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Grp As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

#Region "   Form Variables"

    ''' <summary>
    ''' Created once per form instance as a field initializer, so it exists before
    ''' InitializeComponent runs and lasts as long as the form.
    ''' </summary>
    Private ObjBsOrdProc As BusServices.bsOrderProcess = New BusServices.bsOrderProcess
    ''' <summary>
    ''' Declared Boolean despite its gstr prefix, so it holds only True or False and starts False.
    ''' gstrInvoiceReversalAfterMonthClose and gstrIsProformaInvoice are declared the same way.
    ''' </summary>
    Private gstrInvOrderToPackListLobWise As Boolean
    Private gstrStnOrderToPackListLobWise As String
    Private gstrInvoiceReversalAfterMonthClose As Boolean
    Private gstrIsProformaInvoice As Boolean
    ''' <summary>
    ''' These String settings start as Nothing. In Visual Basic, comparing with = treats Nothing and
    ''' an empty string as equal, but calling a method on an unassigned one throws
    ''' NullReferenceException.
    ''' </summary>
    Private gstrCashDiscountOn As String
    Private gblnCustomerCitywise As Boolean
    Private gblnAttachorAdjust As Boolean
    ''' <summary>
    ''' Starts True, unlike the other Boolean flags here, which default to False.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' Also starts True, so it reads as set until code assigns False.
    ''' </summary>
    Private IsBankDtlAvailable As Boolean = True
    Private MSTR As String
    ''' <summary>
    ''' Declared Long while IntClickRow is Integer. Under Option Strict Off a Long can be assigned
    ''' to an Integer without a cast, but the assignment throws OverflowException when the value is
    ''' outside Integer range.
    ''' </summary>
    Private RowSel As Long
    Private PrevShippers As Integer
    Private IsSaveCanceled As Boolean
    ''' <summary>
    ''' StrCashDisc and StrFreight hold Double values despite their Str prefix. With Option Strict
    ''' Off, assigning text such as "12.5" converts implicitly to 12.5, while non-numeric text
    ''' throws InvalidCastException.
    ''' </summary>
    Private StrCashDisc As Double
    Private StrFreight As Double
    Private mblnOnlyDetails As Boolean
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string methods called on it before the
    ''' first assignment do not throw, unlike the String fields with no initializer.
    ''' </summary>
    Private StrInvStn_DocId As String = ""
    ''' <summary>
    ''' Starts at 0, so reading it before any assignment yields row 0.
    ''' </summary>
    Private IntClickRow As Integer = 0
    Private BlnValue As Boolean
    Private mblnEnterCellMain As Boolean
    Private mblnEnterCellProd As Boolean
    Private mblnIsLoaded As Boolean
    Private mblnAligningControlsOnGrid As Boolean
    Private _strTranType As String
    ''' <summary>
    ''' Public, unlike most of the state here, so code outside the form can read or set it directly.
    ''' strMnuItem is public in the same way.
    ''' </summary>
    Public gstrSubTranType As String
    Private gstrPrintingCompCode As String
    ''' <summary>
    ''' The mblnCan flags all start False, so each stays off until code assigns True.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Public strMnuItem As String
    Private gstrRoadPermitFromMaster As String
    Private gstrAllowCashDiscEntry As String
    Private gstrPrintUnadjustedInvoices As String
    Private gstrHideCashDiscinOrderProcess As String
    ''' <summary>
    ''' Unlike the gstr settings around it, this one is a Boolean and starts False.
    ''' </summary>
    Private gblnCashDiscCrNote As Boolean
    Private gstrInvoiceReversalAfterDayClose As String
    ''' <summary>
    ''' Declared String despite its gbln prefix. Under Option Strict Off, assigning a Boolean stores
    ''' it as text, so True becomes "True".
    ''' </summary>
    Private gblnCommissionMenu As String
    Private gstrExciseInvoice As String
    Private StrInvNo As String
    Private strUserInvNo As String    ' To get User inputed invoice No
    ''' <summary>
    ''' A Date field cannot be Nothing, so this holds Date.MinValue until it is assigned.
    ''' </summary>
    Private dtInvDate As Date
    ''' <summary>
    ''' Each form instance gets its own empty DataSet. Indexing Tables(0) before any table is added
    ''' or filled throws.
    ''' </summary>
    Private dstdata As New DataSet
    Private gstrCashDisFixPerInOrderProcess As String
    ''' <summary>
    ''' Boolean companion to the String setting above. It starts False and holds no text.
    ''' </summary>
    Private gblnAllowFixCashDiscPerInOrderProcess As Boolean
    Private gstrAllowFreightEntry As String

#End Region

End Class
