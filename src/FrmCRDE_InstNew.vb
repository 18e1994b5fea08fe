Imports BusLogic
Imports VB = Microsoft.VisualBasic
Imports Utilities
Imports CRUtility
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.String
Imports System.Convert
Imports System.DateTime
Imports System.Xml
Imports DosPrinting
Imports Microsoft.Reporting.WinForms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpFromdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dgFind As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Built by plain concatenation when the form instance is created, before the constructor body
    ''' runs. gstrFilePath_IbisParameter must therefore already be set and end with a path
    ''' separator. A later change to that global does not reach a form that already exists.
    ''' </summary>
    Dim xmlfilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
    Private mblnAddFlag As Boolean
    ''' <summary>
    ''' These three fields are Public, so code that creates the form can set them before showing it.
    ''' They are plain fields, so changing one triggers nothing on the form by itself.
    ''' </summary>
    Public gstrCDReasonType As String
    Public gblnCN As Boolean
    Public gblnCNDNRequest As Boolean
    ''' <summary>
    ''' Like every Boolean field here, these flags start as False until something assigns them.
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
    Public strMnuItem As String

    ''' <summary>
    ''' Created with New at construction, so this DataSet is never Nothing and can be filled without
    ''' a null check.
    ''' </summary>
    Private mdstHoProduct As New DataSet

    ''' <summary>
    ''' Auto-implemented Date properties start at Date.MinValue, midnight on 1 January of year 1,
    ''' until assigned. Code that reads them before they are set gets that value rather than an
    ''' error.
    ''' </summary>
    Friend Property From_date As Date
    Friend Property To_date As Date
    Private Property Doc_date As Date
    ''' <summary>
    ''' Declared without New, so dstInvHdr, dtInvDetails, dtInvDetailsSub and dselements stay
    ''' Nothing until assigned. Any read before then must check for Nothing.
    ''' </summary>
    Private dstInvHdr As DataSet
    Public dtInvDetails As DataTable
    Public dtInvDetailsSub As DataTable
    Private dselements As DataSet
    ''' <summary>
    ''' Unlike the tables just above, this one is created empty with the form, so columns and rows
    ''' can be added straight away.
    ''' </summary>
    Private mdtTaxDataProductWise As New DataTable
    ''' <summary>
    ''' Numeric fields start at 0 until assigned.
    ''' </summary>
    Private PricediffrenceInvDateLogindateDiff As Int32
    Private dblFQty As Double
    ''' <summary>
    ''' Created empty at construction along with the form, so it is never Nothing.
    ''' </summary>
    Dim dstform As New DataSet

    ''' <summary>
    ''' Field initializers such as xmlfilePath and the New DataSet fields run before this body.
    ''' InitializeComponent then builds the controls, so no control may be touched until it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form cleanup still runs if disposing the container
        ' throws.
        Try
            ' disposing is False when the call comes from finalization, and then the managed
            ' container is left alone. components is Nothing when no designer component was given
            ' a container, so the check avoids a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the form's own window and child controls whichever branch was
            ' taken above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
