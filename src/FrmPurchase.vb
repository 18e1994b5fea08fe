#Region " Imports "
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Xml
#End Region
Partial Public Class FrmPurchase

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared As String, so it starts as Nothing and comparisons against it are text comparisons,
    ''' not Boolean tests.
    ''' </summary>
    Private gstrPrintingCompCode As String
    Private gstrAllowDecimalInQty As String
#Region " Windows Form Designer generated code "
    Friend WithEvents txtLooses As System.Windows.Forms.TextBox
    Friend WithEvents txtCartons As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Dim at class level is Private in VB, so this and the other Dim fields here are visible only
    ''' inside FrmPurchase.
    ''' </summary>
    Dim gstrCartonsInGRN As String
    Friend WithEvents cmbPONo As IBISComboBox.IBISComboBox
    Dim gstrPONoInGRN As String
    Friend WithEvents cmbBatch As IBISComboBox.IBISComboBox
    Dim gstrBatchesFromPO As String
    Dim gstrMasterAsPerSYTENIA As String
    Friend WithEvents txtBillQty As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Like the other g-prefixed String fields in this block, it holds its value as text and starts
    ''' as Nothing until assigned.
    ''' </summary>
    Private gstrGRNAcrossTeam As String
    Private gstrAllowhundredPercentInFreeQty As String
    ''' <summary>
    ''' Typed String despite its prefix, so code must set and compare it as text.
    ''' </summary>
    Private gblnPurchasegrnforSapImport As String
    Friend WithEvents cmdViewGRN As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' A Double rate value that starts at 0 until assigned.
    ''' </summary>
    Private gdblGRNRatePer As Double
    Private gblnRecQtyEditableInGRN As Boolean
    Dim gstrStnOrderToPackListLobWise As String
    ''' <summary>
    ''' Public, so code outside the form can set it after construction.
    ''' </summary>
    Public gblnPurchaseRequest As Boolean
    Friend WithEvents cmdViewProductwiseTax As System.Windows.Forms.Button
    ''' <summary>
    ''' Created with the form, so it starts as an empty DataSet rather than Nothing, and code can
    ''' add tables to it without first creating it.
    ''' </summary>
    Public dstTaxDetails As New DataSet
    Friend WithEvents txtDiscRate As System.Windows.Forms.TextBox
    Friend WithEvents chkWithInvocieRef As System.Windows.Forms.CheckBox
    Friend WithEvents txtRate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Public Boolean that starts False until set from inside or outside the form.
    ''' </summary>
    Public mShowProductTax As Boolean
    Dim gstrShowInvoiceRefCheckbox As String
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents cmbReason As System.Windows.Forms.ComboBox
    Private is_retail_loc As String
    Private gstrAllowExpiredBatchesInFGRN As String

    ''' <summary>
    ''' MyBase.New runs first, then field initializers such as xmlfilePath, then InitializeComponent
    ''' creates the controls. Code that touches a WithEvents control before InitializeComponent
    ''' finishes would find it Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        grdGrn.Cols = EnumProductDetails.LastColumn ' the grid's columns from the designer state (OcxState), which the grid stand-in ignores
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True, meaning an explicit Dispose
    ''' rather than finalization. MyBase.Dispose runs on both paths so the base form always releases
    ''' its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The check guards the case where the form holds no designer components, leaving the
            ' container Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Container that the designer code fills with non-control components, which Dispose releases
    ''' as one group.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOtherCharges As System.Windows.Forms.TextBox
    Friend WithEvents txtUnloadingRate As System.Windows.Forms.TextBox
    Friend WithEvents txtTranDays As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ActiveX MSFlexGrid wrapper, so its cells are reached through the grid's COM interface rather
    ''' than .NET data binding.
    ''' </summary>
    Friend WithEvents grdGrn As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Created at construction, so it is an empty DataSet rather than Nothing before any code fills
    ''' it.
    ''' </summary>
    Public _barcodeDst As New DataSet
    Public _msg As String
    Public gstrTransferMode As String
    Public gblnLocalsap As Boolean
#End Region
    Public gDocType As String
    ''' <summary>
    ''' Public Integer that starts at 0 until assigned.
    ''' </summary>
    Public IntRowNo As Integer
    Private mblnAddFlag As Boolean
    ''' <summary>
    ''' Built once when the instance is constructed, so a later change to gstrFilePath_IbisParameter
    ''' does not reach this form. The parts are joined with no separator, so the prefix must end
    ''' with a backslash: "Params\" gives "Params\IbisParameters.xml", while "Params" gives
    ''' "ParamsIbisParameters.xml".
    ''' </summary>
    Dim xmlfilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
    ''' <summary>
    ''' Created with the form, so it starts as an empty DataSet rather than Nothing.
    ''' </summary>
    Private dstOpenGrn As New DataSet
    ''' <summary>
    ''' Starts True, unlike the other Boolean fields here, which take the default False.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' These mblnCan flags all start False, the Boolean default, and keep that value until code in
    ''' the form assigns them.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    ''' <summary>
    ''' Public String that starts as Nothing until assigned.
    ''' </summary>
    Public strMnuItem As String
    Private mblnCanPrint As Boolean
End Class
