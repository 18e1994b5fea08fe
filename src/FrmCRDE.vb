Imports IBIS.FA.BusinessLayer
Imports IBIS.FA.BusObjects
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data
Imports System.Xml
Imports Printing
Imports Utilities
Imports DosPrinting
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    Private gstrPrintingCompCode As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets event handlers declared with Handles on these controls attach automatically,
    ''' and assigning a new instance to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents tbCNDN As System.Windows.Forms.TabControl
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbInvoice As IBISComboBox.IBISComboBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgView As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbGlAccount As IBISComboBox.IBISComboBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbRga As IBISComboBox.IBISComboBox
    Friend WithEvents dtpRgadate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Ax-prefixed types wrap ActiveX controls, so the MSFlexGrid control must be registered on the
    ''' machine for this form to be created.
    ''' </summary>
    Friend WithEvents flxCNDN As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents dtpRgaRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRgaRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblS As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblComman As System.Windows.Forms.Label
    Friend WithEvents cmdTaxDetails As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblInvocie As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents pGrid As System.Windows.Forms.Panel
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    Friend WithEvents tpCnDn As System.Windows.Forms.ToolTip
    Friend WithEvents flxFind As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents cmdViewData As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFrmdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSpPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtAllocatedQty As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPTD As System.Windows.Forms.TextBox
    Friend WithEvents CmbDoctors As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbRefNo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDiscReason As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdDosPrint As Button

    ''' <summary>
    ''' These DataSets are Nothing until some code assigns them, so any reader must check for
    ''' Nothing first.
    ''' </summary>
    Dim dstEleCombined As DataSet
    Dim dstEleCombinedTaxes As DataSet
    Dim dstEleProductTaxes As DataSet
    ''' <summary>
    ''' A field initializer runs when the form instance is constructed, before InitializeComponent
    ''' in New, so the path takes whatever gstrFilePath_IbisParameter holds at that moment and does
    ''' not follow later changes to it.
    ''' </summary>
    Dim xmlfilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
    ''' <summary>
    ''' Defaults to False, so a new form instance does not start in add mode.
    ''' </summary>
    Private mblnAddFlag As Boolean
    Public gstrCDReasonType As String
    ''' <summary>
    ''' Public so code outside the form can set the mode; a Boolean defaults to False, so the form
    ''' is in debit-note mode unless this is set.
    ''' </summary>
    Public gblnCN As Boolean 'False = Debit Note
    Public gblnCNDNRequest As Boolean
    ''' <summary>
    ''' The permission flags from here down all default to False, so every action they guard is
    ''' denied until something sets them.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Private gblnSchemeDiscCustomerwise As Boolean
    Private gstrIntDBNTOnChqDt As String
    Private gstrPriceDiff As String

    ''' <summary>
    ''' Public so code outside the form can read or set it.
    ''' </summary>
    Public strMnuItem As String
    'BTN-050
    Private gstrSchemeCNForInvoice As String
    'BTN-108
    Private gstrPTDVisible As Boolean
    'BTN-117
    Private gblnIsRefNoMandatoryForSPPriceandPDCN As Boolean
    'BTN-084
    Private gblnDebitNoteInterestOnReceiptAmt As Boolean
    Private GSTforDebitNoteInterest As String
    ''' <summary>
    ''' Defaults to 0.0, so any tax worked out from it stays zero until a rate is assigned.
    ''' </summary>
    Private dblGSTper As Double

    ''' <summary>
    ''' The control fields above are Nothing until InitializeComponent creates them, so no control
    ''' may be touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only when Dispose is called directly rather than from the finalizer, and only then
        ' is it proper to dispose other managed objects.
        If disposing Then
            ' The components container may be Nothing, and calling Dispose on Nothing would throw
            ' a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base Form always releases its own
        ' resources and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
