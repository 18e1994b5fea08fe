Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private, so only this class reads or writes it, and it holds Nothing until assigned.
    ''' </summary>
    Private gstrPrintingCompCode As String
    ''' <summary>
    ''' The explicit False initializer matches the Boolean default, so every new instance of the
    ''' form starts with this flag off.
    ''' </summary>
    Dim mblnAddFlag As Boolean = False
    ''' <summary>
    ''' Any code holding the form instance can set this and the three public Booleans below, with no
    ''' checks here; the Booleans start False and the string starts Nothing.
    ''' </summary>
    Public gstrCDReasonType As String
    Public gblnCN As Boolean
    Public gblnJobWorkInvoice As Boolean
    Public gblnCNDNRequest As Boolean
#Region "Form Level variables"
    'Form level access privileges

    Private mblnCanAdd As Boolean  'Adding capability of the user
    ''' <summary>
    ''' Like the other capability flags, this defaults to False, so each capability reads as denied
    ''' until some code assigns it.
    ''' </summary>
    Private mblnCanEdit As Boolean  'Editing capability of the user
    Private mblnCanSave As Boolean  'Saving capability of the user
    Private mblnCanFind As Boolean  'Finding capability of the user
    Private mblnCanDelete As Boolean        'Deleting capability of the user
    Private mblnCanRefresh As Boolean        'Refreshing capability of the user
    Private mblnCanPrint As Boolean         'Printing of form
    ''' <summary>
    ''' Public and uninitialised, so it is Nothing until the caller or the form's own code sets it.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Both approval flags start False and are private, so only code inside this class can turn
    ''' them on.
    ''' </summary>
    Private gblnApprovalForMiscCRNote As Boolean
    Private gblnApprovalForMiscDBNote As Boolean
    ''' <summary>
    ''' These settings are held as strings rather than Booleans, so they start as Nothing until
    ''' assigned.
    ''' </summary>
    Private gstrEnableDocDateForUsers As String
    Private gstrAllowDecimalInQty As String

#End Region

    'bindings
    Private dtDetails As New DataTable
    ''' <summary>
    ''' Public and uninitialised, so it stays Nothing until other code sets it.
    ''' </summary>
    Public gstrSubTranType As String

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The constructor must run InitializeComponent before any control field below is used, since
    ''' those fields stay Nothing until the designer code creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, that is on an explicit
        ' Dispose call and not during finalization, when they may already be collected.
        If disposing Then
            ' components stays Nothing when the designer added no component that needs it, so this
            ' check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in every case, so the base form still frees its window handle and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents attaches any method declared with Handles on these controls when the field is
    ''' assigned, and detaches it when the field is reassigned.
    ''' </summary>
    Friend WithEvents tbDetails As System.Windows.Forms.TabPage
    Friend WithEvents tbView As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbInvoice As IBISComboBox.IBISComboBox
    Friend WithEvents dtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocNo As System.Windows.Forms.TextBox
    Friend WithEvents cmbCustomer As IBISComboBox.IBISComboBox
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pctRed As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents lblInvocie As System.Windows.Forms.Label
    Friend WithEvents cmbMiscReason As IBISComboBox.IBISComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgView As System.Windows.Forms.DataGrid
    Friend WithEvents tbCNDN As System.Windows.Forms.TabControl
    Friend WithEvents cmbGlAccount As IBISComboBox.IBISComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' This is an ActiveX host, so the MSFlexGrid control must be registered on the machine for
    ''' InitializeComponent to create it.
    ''' </summary>
    Friend WithEvents flxFind As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents CmbCustCode As IBISComboBox.IBISComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpFrmdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker

#End Region

End Class
