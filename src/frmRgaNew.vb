Option Strict Off
Option Explicit On
Imports Bus = CALDEMEX.busRga
Imports System.Math
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents lblInvoice As System.Windows.Forms.Label
    Friend WithEvents lblInvQty As System.Windows.Forms.Label
    Friend WithEvents TxtInvQty As System.Windows.Forms.TextBox
    Friend WithEvents lblInvFree As System.Windows.Forms.Label
    Friend WithEvents TxtInvFree As System.Windows.Forms.TextBox
    Friend WithEvents lblRetQty As System.Windows.Forms.Label
    Friend WithEvents lblRetFree As System.Windows.Forms.Label
    Friend WithEvents TxtRetFree As System.Windows.Forms.TextBox
    Friend WithEvents TxtRetQty As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtMrp As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdAddDetails As System.Windows.Forms.Button
    Friend WithEvents txtInvDate As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCartonDetRefNo As System.Windows.Forms.Label
    Friend WithEvents txtCartonDetNo As System.Windows.Forms.TextBox
    Friend WithEvents lblCartonDetNo As System.Windows.Forms.Label
    Friend WithEvents txtCartonDetRefNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetDetails As System.Windows.Forms.Button
    Friend WithEvents cmbInvNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmdInvCancel As System.Windows.Forms.Button
    Friend WithEvents cmbBatch As System.Windows.Forms.ComboBox
    Friend WithEvents cmdGetBatch As System.Windows.Forms.Button
    ''' <summary>
    ''' Column1 is a check box column held as a field, so code can find it in a grid by this
    ''' reference as well as by its name. Its cells hold check states.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtMfgExpDate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' chkCST is a check box, and the gstrCSTReimbursementInRGA setting below is held next to it.
    ''' </summary>
    Friend WithEvents chkCST As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdViewInvoice As System.Windows.Forms.Button
    Friend WithEvents txtInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbReason As System.Windows.Forms.ComboBox
    Friend WithEvents dtpInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtReturnQty As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' mstrMnuItem and mblnRgaRequest are Public, so the code that opens the form can set them
    ''' before showing it. Until then they are Nothing and False.
    ''' </summary>
    Public mstrMnuItem As String
    Public mblnRgaRequest As Boolean
    ''' <summary>
    ''' All permission flags are Private Booleans with no initializer, so every one starts False and
    ''' grants nothing until code in this class sets it.
    ''' </summary>
    Private mblnCanAdd As Boolean 'Save Permissions
    Private mblnCanEdit As Boolean 'save permissions
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

    ''' <summary>
    ''' mdtReason is created with each form instance and starts as an empty table with no columns.
    ''' It is a separate object from dtReason declared further down.
    ''' </summary>
    Private mdtReason As New DataTable

    ''' <summary>
    ''' These settings fields have no initializer. The String ones start as Nothing and the Boolean
    ''' ones start as False, so a String setting that is never loaded will equal neither a filled
    ''' value nor an empty string.
    ''' </summary>
    Private gstrPacklistAcrossLOB As String
    ''' <summary>
    ''' gblnIsRGAOnMRP is typed String, so tests on it compare text and not Boolean values.
    ''' </summary>
    Private gblnIsRGAOnMRP As String
    Private gstrDeleteConvertedRGA As String
    Private gstrReasonsForRGAApproval As String
    ''' <summary>
    ''' gintRGAExpDateDiff has no initializer but still starts at 0 as an Integer, the same value
    ''' the next two fields set explicitly.
    ''' </summary>
    Private gintRGAExpDateDiff As Integer
    Private gintRGAInvoiceDateDifference As Integer = 0
    Private gintInTransitRGALRDateDiff As Integer = 0
    ''' <summary>
    ''' gstrRGAMultipleDamage is typed Boolean, so it starts False whatever its prefix suggests.
    ''' </summary>
    Private gstrRGAMultipleDamage As Boolean
    Private gstrCartonDetailsinRGA As String
    Private gstrCartonDetailsMandatory As String
    Private gstrTaxForAllRGA As String
    Private gblnLocationWisePricing As String
    Private gblnRGACreditNoteDirect As String
    Private gstrPrintingCompCode As String
    ''' <summary>
    ''' mblnRgaOnNetRate, gblnCustomerCitywise and gblnIsMultiReasonRGA are true Booleans, while
    ''' gblnIsBatchComboVisible beside them is a String.
    ''' </summary>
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
    ''' <summary>
    ''' gintRGALRDateDifference is an Integer with no initializer, so it starts at 0.
    ''' </summary>
    Private gintRGALRDateDifference As Integer
    Private gstrIsProductRatioAndOfferReqd As String
    Private gstrFreeQtyForExpiredDamageReturn As String
    Private gstrInactiveCustomersInRGA As String
    Private AttachScanDocForRGA As String
    Private gstrAllowLegacyReturn As String
    ''' <summary>
    ''' gblnSingleRGARequest is Boolean, while gstrMultipleRGARequests just below it is a String.
    ''' </summary>
    Private gblnSingleRGARequest As Boolean
    Private gstrCSTReimbursementInRGA As String
    Private gstrMultipleRGARequests As String
    ''' <summary>
    ''' gdblMonthExpiry is typed String, so any number it stands for must be converted from text
    ''' before arithmetic.
    ''' </summary>
    Private gdblMonthExpiry As String
    ''' <summary>
    ''' dtCustomer, dtProduct and dtReason are each created once per form instance and start empty.
    ''' Code that fills them again works on the same table object, not a new one.
    ''' </summary>
    Private dtCustomer As New DataTable
    Private dtProduct As New DataTable
    Private dtReason As New DataTable
    ''' <summary>
    ''' strMODE is Nothing until code in this class assigns it.
    ''' </summary>
    Private strMODE As String

    ''' <summary>
    ''' InitializeComponent must run first, because it creates every control field declared above
    ''' and any component held in components.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its own resources even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the container is left alone, and only the base cleanup runs.
            ' The Nothing check covers a form whose designer code added nothing to components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This call runs whatever happened above, so the window handle and child controls are
            ' always released through the base Form.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
