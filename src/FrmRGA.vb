' Declares the state of a Windows Forms form whose class is split across partial files: controls
' created by the designer, a large set of Boolean, String and Integer setting fields, and two
' DataSets, followed by the constructor and the Dispose override. The constructor runs the base
' Form setup, then the field initializers, then InitializeComponent to build the controls. Most
' fields are Private, so only code in this class can read or assign them. Dispose releases the
' components container before the base Form cleans up.
Imports BusComponent.FrmRGA
Imports Microsoft.Office.Interop
Imports BusinessComponent = BusComponent.FrmRGA
Imports System.Runtime.InteropServices.Marshal
Imports System.IO.StringWriter
Imports System.Drawing
Imports System.Windows.Forms
Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Dispose frees this container only when it is not Nothing, so it stays harmless if no code
    ''' ever assigns one.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls, and assigning a new
    ''' control to one of these fields moves those handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
#End Region

    Private IntValue As Integer
    ''' <summary>
    ''' Starts as True, while the Boolean fields without initializers start as False.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    Private blnfullInvReturn As Boolean
    Private _StrMode As String
    Private IntRows As Integer
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until code assigns it or uses ReDim, and
    ''' indexing it before then throws a NullReferenceException.
    ''' </summary>
    Private objScanDoc() As Object
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Public strMnuItem As String
    Private IntGrdCol As Integer = 0
    ''' <summary>
    ''' Created when the form is constructed, so each form instance owns its own empty DataSet and
    ''' code can fill it without first checking for Nothing.
    ''' </summary>
    Private adoReasonsRs As System.Data.DataSet = New System.Data.DataSet
    Private gblnRgaReturnFreeQty As Boolean
    Private gstrPacklistAcrossLOB As String
    Private gblnIsRGAOnMRP As String
    Private gblnExpiredRGAPrivodor As Boolean
    Private gstrDeleteConvertedRGA As String
    Private gstrApprovalForSaleableRGA As String
    Private gstrApprovalForNonSaleableRGA As String
    Private gstrReasonsForRGAApproval As String
    Private gintRGAExpDateDiff As Integer
    ''' <summary>
    ''' The explicit zero matches the default for Integer, so gintRGAExpDateDiff above, which has no
    ''' initializer, also starts at 0.
    ''' </summary>
    Private gintRGAInvoiceDateDifference As Integer = 0
    Private gintInTransitRGALRDateDiff As Integer = 0
    Private gstrRGAMultipleDamage As Boolean
    Private gstrCartonDetailsinRGA As String
    Private gstrCartonDetailsMandatory As String
    Private gstrFreeQtyForExpiredDamageReturn As Boolean
    Private gstrTaxForAllRGA As String
    Private gblnLocationWisePricing As String
    Private gdblMonthExpiry As String
    Private gstrHideVatForCompany As String
    Private gblnRGACreditNoteDirect As String
    Private gstrPrintingCompCode As String
    Private mblnRgaOnNetRate As Boolean
    Private gblnCustomerCitywise As Boolean
    Private gblnIsMultiReasonRGA As Boolean
    Private gblnIsBatchComboVisible As String
    Private gstrInstitutionRGAAcrossLOB As String
    Private gstrInstitutionLobs As String
    Private gstrActiveProductsinRGA As String
    Private gstrSpCashDiscountInRGA As String
    Private gstrAllowLegacySaleableReturn As String
    Private gstrAllowDecimalInQty As String
    Private gstrFreeQtyLowRound As String
    Private gstrBatchSelection As String
    Public blnRGARequest As Boolean
    Private gintRGALRDateDifference As Integer
    Private gstrAllowLegacyReturn As String
    Private AttachScanDocForRGA As String
    Private gstrMultipleRGARequests As String
    Private gblnMRPgreaterthenPTS As Boolean
    Private gstrIsProductRatioAndOfferReqd As String
    Private gstrActiveProductsOfMasterinRGA As String
    Private gstrAVGRateforLegacyRGA As String
    Private gintRGAInvoiceDateDifferenceNearExpTax As String
    Private gintExpiryExpDateRgaLrDateDiffLimit As Integer
    Private gintExpiryExpDateRgaLrDateDiffTaxLimit As Integer
    Private gintExpiryInvDateRgaLrDateDiffLimit As Integer
    Private gintExpiryInvDateRgaLrDateDiffTaxLimit As Integer
    Private gstrCheckExpiryDateRgaLrDateDiffForLegacy As String
    Private gintSalableInvDateRgaLrDateDiffLimit As Integer
    Private gintSalableInvDateRgaLrDateDiffTaxLimit As Integer
    Private gintNearExpiryInvDateRgaLrDateDiffLimit As Integer
    Private gintNearExpiryInvDateRgaLrDateDiffTaxLimit As Integer
    Private gintNearNearExpiryInvDateRgaLrDateDiffLimit As Integer
    Private gintNearNearExpiryInvDateRgaLrDateDiffTaxLimit As Integer
    Private gintDamageInvDateRgaLrDateDiffLimit As Integer
    Private gintDamageInvDateRgaLrDateDiffTaxLimit As Integer
    Private gblnAllowExpiryReturnCurrenrtMonth As Boolean
    Private mblnCanConvertToCreditNote As Boolean
    Private gstrAllowSchemeOnRGALegacyInv As String
    Private gstrViewReasonTypeComboOnRGAHeader As String
    Private GSTTaxCreditDate As String
    Private SaleableRGAInvoiceDate As String
    Private GSTforOldInvoiceReturn As String
    Private gblnApplyGSTTaxCreditDate As String
    Private strIsPreGST As String
    Private gblnShowIsPreGSTTagtoviewInvoicesInRGA As String
    Private gstrDiscPerInRGA As String
    Private gstrAllowToEditTaxInRGA As String
    Private GSTBatchRateforOldInvoiceReturn As String
    Private GSTCreditDateForSaleableReturn As String
    Private GSTTaxForNonSaleableReturn As String
    ''' <summary>
    ''' Like adoReasonsRs, this DataSet exists from construction onward and belongs only to this
    ''' form instance.
    ''' </summary>
    Private dstTempInv As System.Data.DataSet = New System.Data.DataSet
    Private GSTMiscChargeForNonSaleableReturn As String
    Private GSTInvoiceDateForNonSaleableReturn As String
    Private gstrLastInvoiceReturnFirst As String
    Private RateEditableForRGAWithInvRef As String

    ''' <summary>
    ''' Visual Basic runs the field initializers right after MyBase.New returns and before
    ''' InitializeComponent. The DataSets, blnIsInEnterCell and IntGrdCol are therefore already set
    ''' when the controls are built and their events can first fire.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Called with disposing True from an explicit Dispose or Close, and with False from the
    ''' finalizer. Only the True path disposes the components container, because during finalization
    ''' the objects it holds may already have been finalized. MyBase.Dispose always runs last,
    ''' whether or not components is Nothing, so the base Form always releases its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
