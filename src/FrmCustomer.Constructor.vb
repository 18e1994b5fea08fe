Imports BlFreight
Imports BusServices
Imports System.Data.SqlClient
Imports DosPagePrinting.PagePrinting
Imports Utilities
Imports Common.CommonFunctions
Imports System.XML.XPath
Partial Public Class FrmCustomer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starts True when the form is constructed, as does the flag below, and stays True until
    ''' another member of the class assigns it.
    ''' </summary>
    Dim blnIsInEnterCell As Boolean = True
    Dim blnIsInEnterCell1 As Boolean = True
    ''' <summary>
    ''' Created at field initialisation, so code in this class can fill or query it without first
    ''' checking for Nothing.
    ''' </summary>
    Dim dstdetails As DataSet = New DataSet
    ''' <summary>
    ''' A Boolean field defaults to False, so the form starts with this flag cleared until it is
    ''' assigned.
    ''' </summary>
    Dim blnEditMode As Boolean

    ''' <summary>
    ''' Each of these starts empty, with no tables or columns, and the field initialisers run before
    ''' the constructor body. A DataTable created on its own here belongs to no DataSet until code
    ''' adds it to one.
    ''' </summary>
    Dim dstCustHierarchy As DataSet = New DataSet
    Dim mdtCustHierarchy As DataTable = New DataTable
    Dim mdtOrdDet As DataTable = New DataTable
    Dim dstMTdetails As DataSet = New DataSet
    Dim dtMTMargin As DataTable = New DataTable

    ''' <summary>
    ''' InitializeComponent runs first so the control fields are assigned before any handler or
    ''' other member uses them. The data sets above already exist by this point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True when the form is disposed or closed explicitly, and False when the
    ''' finalizer calls it. Only in the True case are the managed components touched.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' This check skips disposal when the container was never created, which avoids a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose is always called, whatever disposing is, so the base form still
        ' releases its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
