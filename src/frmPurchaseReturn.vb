Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-action permission flags for the command buttons; as Booleans they hold False until
    ''' something assigns them.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

    Private mblnIsLoaded As Boolean


    Public strMnuItem As String

    Private _StrMode As String

    Private mblnAligningControlsOnGrid As Boolean

    Private blnIsInEnterCell As Boolean = True

    Private gStrPurchaseReturnRate As String

    Private gstrAllowDecimalInQty As String

    Private gdblGRNRatePer As Double

    Public gblnPurchaseRequest As Boolean

    Private gstrNoTaxForExpiredPurchaseReturn As String

    Private gstTax As Decimal = 0

    ''' <summary>
    ''' Creates the controls declared in the designer part. It must run before any control field is
    ''' read, because each field stays Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
