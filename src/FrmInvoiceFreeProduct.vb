Imports System.Data.SqlClient

''' <summary>
''' Lets the user split each free scheme product's ordered quantity across stock batches, then
''' returns the chosen allocations as a DataSet. flxSettingLoad lays out the grid. A floating
''' txtStkAllocate textbox sits over the AllocFreeQty cell of the clicked row, and whatever is typed
''' into it is copied straight into that cell. On Allocate, Validatedata checks the grid rows, and
''' GetDataSet builds an empty Details table. InsertDS_FlxDetails then copies rows with a positive
''' allocation into that table, calcAllocatedQty totals them per product against the ordered
''' quantity, and UpdateFlxDetails_DS redraws the grid from the result. The public
''' dsFreeProductDetails and blnConvertToPacklist carry the outcome out of the form, and two
''' parameter flags read at load switch cell editing and the short-allocation check.
''' </summary>
Public Class FrmInvoiceFreeProduct
    Dim objbs As New BusServices.bsInvoiceFreeProduct
    ''' <summary>
    ''' Holds the allocation result. A new DataSet is assigned only when the user confirms Allocate
    ''' and the grid passes Validatedata, so it stays Nothing until then.
    ''' </summary>
    Public dsFreeProductDetails As DataSet
    ''' <summary>
    ''' Set to True only after the whole allocation path in cmdAllocate_Click succeeds, and set to
    ''' False by a confirmed cancel. It is left unchanged when the user answers No to the Allocate
    ''' prompt.
    ''' </summary>
    Public blnConvertToPacklist As Boolean
    ''' <summary>
    ''' Read at load from the parameter file; only a case-insensitive "TRUE" lets a grid click show
    ''' the edit textbox.
    ''' </summary>
    Private gstrAllowFreeProductsAllocationEdit As String
    ''' <summary>
    ''' Read at load; only a case-insensitive "FALSE" turns on the check in calcAllocatedQty that
    ''' rejects an allocation smaller than the ordered free quantity.
    ''' </summary>
    Private gstrFreeAllocationWithLessQty As String

    ''' <summary>
    ''' Grid column indices, numbered from 0. AllocFreeQty is 14 and TaxRate is 30, and LASTCOLUMN
    ''' (31) is used as the column count, not as a column.
    ''' </summary>
    Private Enum EnumFlx
        FirstCol
        LOBID
        LOBName
        MainProdId
        ProdId
        ProdCODE
        ProdName
        BatchID
        ProdUOM
        MfgDate
        ExpDate
        Rate
        OrdFreeQty
        AvlQty
        AllocFreeQty
        TotAllocFreeQty
        UCP
        Rate1
        Rate2
        Rate3
        Rate4
        Rate5
        Rate6
        Rate7
        Rate8
        Rate9
        MRP
        nrp
        UED
        TRF
        TaxRate
        LASTCOLUMN
    End Enum

    ''' <summary>
    ''' Must run before rows are filled, because it fixes the column count, widths, alignment and
    ''' headers. Setting Rows to 2 leaves the header row plus one blank data row. The textbox is
    ''' aligned to its column last, because that step reads the column widths and positions set just
    ''' before.
    ''' </summary>
    Public Sub flxSettingLoad()

        With FlxDetails
            .Cols = EnumFlx.LASTCOLUMN

            SetFlxColWidth()
            SetFlxColAlignment()
            setFlxColName()
            ' Restrict-columns merging joins equal adjacent cells only in the flagged columns. A
            ' product's batch rows therefore show its name, ordered quantity and total allocation
            ' once.
            .MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeRestrictColumns
            .MergeCol(EnumFlx.LOBID) = True
            .MergeCol(EnumFlx.LOBName) = True
            .MergeCol(EnumFlx.ProdId) = True
            .MergeCol(EnumFlx.ProdName) = True
            .MergeCol(EnumFlx.ProdCODE) = True
            .MergeCol(EnumFlx.ProdUOM) = True
            .MergeCol(EnumFlx.OrdFreeQty) = True
            .MergeCol(EnumFlx.TotAllocFreeQty) = True

            FlxDetails.Rows = 2
            VerticallyAlignControlOnGrid(FlxDetails, EnumFlx.AllocFreeQty, txtStkAllocate)
        End With

    End Sub
    ''' <summary>
    ''' Only row 0, the fixed header row, is written. MainProdId and TaxRate get no caption, and
    ''' FirstCol and the zero-width columns keep whatever the grid already holds.
    ''' </summary>
    Private Sub setFlxColName()
        With FlxDetails
            .TextMatrix(0, EnumFlx.AllocFreeQty) = "AllocQty"
            .TextMatrix(0, EnumFlx.AvlQty) = "Avl Qty"
            .TextMatrix(0, EnumFlx.BatchID) = "Batch ID"
            .TextMatrix(0, EnumFlx.ExpDate) = "Exp Date"
            .TextMatrix(0, EnumFlx.LOBID) = "LOBID"
            .TextMatrix(0, EnumFlx.LOBName) = "TEAM"
            .TextMatrix(0, EnumFlx.MfgDate) = "Mfg Date"
            .TextMatrix(0, EnumFlx.MRP) = "MRP"
            .TextMatrix(0, EnumFlx.nrp) = "NRP"
            .TextMatrix(0, EnumFlx.OrdFreeQty) = "Ord F.Qty"
            .TextMatrix(0, EnumFlx.ProdCODE) = "Product Code"
            .TextMatrix(0, EnumFlx.ProdId) = "ProdID"
            .TextMatrix(0, EnumFlx.ProdName) = "Product Name"
            .TextMatrix(0, EnumFlx.ProdUOM) = "UOM"

            .TextMatrix(0, EnumFlx.Rate) = "Rate"
            .TextMatrix(0, EnumFlx.Rate1) = "Rate1"
            .TextMatrix(0, EnumFlx.Rate2) = "Rate2"
            .TextMatrix(0, EnumFlx.Rate3) = "Rate3"
            .TextMatrix(0, EnumFlx.Rate4) = "Rate4"
            .TextMatrix(0, EnumFlx.Rate5) = "Rate5"
            .TextMatrix(0, EnumFlx.Rate6) = "Rate6"
            .TextMatrix(0, EnumFlx.Rate7) = "Rate7"
            .TextMatrix(0, EnumFlx.Rate8) = "Rate8"
            .TextMatrix(0, EnumFlx.Rate9) = "Rate9"

            .TextMatrix(0, EnumFlx.TotAllocFreeQty) = "Tot Alloc"
            .TextMatrix(0, EnumFlx.TRF) = "TRF"
            .TextMatrix(0, EnumFlx.UCP) = "UCP"
            .TextMatrix(0, EnumFlx.UED) = "UED"

        End With
    End Sub
    ''' <summary>
    ''' In MSFlexGrid alignment settings, 1 is left-centre and 7 is right-centre. Quantities and
    ''' rates are right-aligned, and identifiers and dates are left-aligned.
    ''' </summary>
    Private Sub SetFlxColAlignment()
        With FlxDetails
            .ColAlignment(EnumFlx.AllocFreeQty) = 7
            .ColAlignment(EnumFlx.AvlQty) = 7
            .ColAlignment(EnumFlx.BatchID) = 1
            .ColAlignment(EnumFlx.ExpDate) = 1
            .ColAlignment(EnumFlx.LOBID) = 1
            .ColAlignment(EnumFlx.LOBName) = 1
            .ColAlignment(EnumFlx.MfgDate) = 1
            .ColAlignment(EnumFlx.MRP) = 1
            .ColAlignment(EnumFlx.nrp) = 1
            .ColAlignment(EnumFlx.OrdFreeQty) = 7
            .ColAlignment(EnumFlx.ProdCODE) = 1
            .ColAlignment(EnumFlx.ProdId) = 1
            .ColAlignment(EnumFlx.ProdName) = 1
            .ColAlignment(EnumFlx.ProdUOM) = 1
            .ColAlignment(EnumFlx.Rate) = 7

            .ColAlignment(EnumFlx.Rate1) = 7
            .ColAlignment(EnumFlx.Rate2) = 7
            .ColAlignment(EnumFlx.Rate3) = 7
            .ColAlignment(EnumFlx.Rate4) = 7
            .ColAlignment(EnumFlx.Rate5) = 7
            .ColAlignment(EnumFlx.Rate6) = 7
            .ColAlignment(EnumFlx.Rate7) = 7
            .ColAlignment(EnumFlx.Rate8) = 7
            .ColAlignment(EnumFlx.Rate9) = 7

            .ColAlignment(EnumFlx.TotAllocFreeQty) = 7
            .ColAlignment(EnumFlx.TRF) = 7
            .ColAlignment(EnumFlx.UCP) = 7
            .ColAlignment(EnumFlx.UED) = 7

        End With
    End Sub
    ''' <summary>
    ''' Widths are in twips. A width of 0 hides a column, but its text is still read by
    ''' InsertDS_FlxDetails, so the hidden columns carry the IDs, UOM, dates and rate data through
    ''' to the dataset.
    ''' </summary>
    Private Sub SetFlxColWidth()
        With FlxDetails
            .ColWidth(EnumFlx.FirstCol) = 250
            .ColWidth(EnumFlx.LOBID) = 0
            .ColWidth(EnumFlx.LOBName) = 1000
            .ColWidth(EnumFlx.MainProdId) = 0
            .ColWidth(EnumFlx.ProdId) = 0
            .ColWidth(EnumFlx.ProdCODE) = 1100
            .ColWidth(EnumFlx.ProdName) = 2500
            .ColWidth(EnumFlx.BatchID) = 1000
            .ColWidth(EnumFlx.ProdUOM) = 0
            .ColWidth(EnumFlx.MfgDate) = 0
            .ColWidth(EnumFlx.ExpDate) = 950
            .ColWidth(EnumFlx.Rate) = 800

            .ColWidth(EnumFlx.MRP) = 0
            .ColWidth(EnumFlx.nrp) = 0
            .ColWidth(EnumFlx.UED) = 0
            .ColWidth(EnumFlx.OrdFreeQty) = 800
            .ColWidth(EnumFlx.AvlQty) = 700
            .ColWidth(EnumFlx.AllocFreeQty) = 680
            .ColWidth(EnumFlx.TotAllocFreeQty) = 700
            .ColWidth(EnumFlx.TRF) = 0
            .ColWidth(EnumFlx.Rate1) = 0
            .ColWidth(EnumFlx.Rate2) = 0
            .ColWidth(EnumFlx.Rate3) = 0
            .ColWidth(EnumFlx.Rate4) = 0
            .ColWidth(EnumFlx.Rate5) = 0
            .ColWidth(EnumFlx.Rate6) = 0
            .ColWidth(EnumFlx.Rate7) = 0
            .ColWidth(EnumFlx.Rate8) = 0
            .ColWidth(EnumFlx.Rate9) = 0
            .ColWidth(EnumFlx.UCP) = 0
            .ColWidth(EnumFlx.TaxRate) = 0
        End With
    End Sub

    ''' <summary>
    ''' The two flags come from the parameter XML file, keyed by the global company, LOB and
    ''' location codes. Both are kept as raw strings and compared with UCase when they are used.
    ''' </summary>
    Private Sub FrmInvoiceFreeProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objbsmisc As New BusServices.bsMiscelleanous
        gstrAllowFreeProductsAllocationEdit = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllowFreeProductsAllocationEdit", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        gstrFreeAllocationWithLessQty = objbsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeAllocationWithLessQty", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        txtStkAllocate.Visible = False
    End Sub

    ''' <summary>
    ''' Returns True only when every data row passes both quantity checks and the user accepts any
    ''' mismatch. Every early exit returns the default False after moving the grid selection to the
    ''' offending row's AllocFreeQty cell. Val turns empty cells into 0, so a blank allocation never
    ''' fails the stock check.
    ''' </summary>
    Private Function Validatedata() As Boolean
        Dim blnYesNotAllocateQtyAll As Boolean
        Dim intRowCount As Integer
        Dim blnAllocated As Boolean = False
        Dim objflx As AxMSFlexGridLib.AxMSFlexGrid
        objflx = FlxDetails
        With objflx
            For intRowCount = .FixedRows To .Rows - 1
                ' A single batch row cannot take more than its own available stock. For example,
                ' Avl Qty 5 with AllocQty 6 stops here.
                If Val(.TextMatrix(intRowCount, EnumFlx.AvlQty)) < Val(.TextMatrix(intRowCount, EnumFlx.AllocFreeQty)) Then
                    MsgBox("Cannot Allocate Qty More Than Available Qty", MsgBoxStyle.Information, "Message")
                    .Row = intRowCount
                    .Col = EnumFlx.AllocFreeQty
                    .Focus()
                    Exit Function
                End If

                ' TotAllocFreeQty holds the per-product total that calcAllocatedQty stores and
                ' UpdateFlxDetails_DS writes back. It is not summed here from the AllocQty cells.
                If Val(.TextMatrix(intRowCount, EnumFlx.OrdFreeQty)) < Val(.TextMatrix(intRowCount, EnumFlx.TotAllocFreeQty)) Then
                    MsgBox("Total Allocated Qty Cannot Be More Than Ordered Qty", MsgBoxStyle.Information, "Message")
                    .Row = intRowCount
                    .Col = EnumFlx.AllocFreeQty
                    .Focus()
                    Exit Function
                End If

                ' A mismatch here is not an error. It only sets a flag so that the user is asked
                ' once, after all rows pass, whether to go on.
                If Val(.TextMatrix(intRowCount, EnumFlx.TotAllocFreeQty)) <> Val(.TextMatrix(intRowCount, EnumFlx.OrdFreeQty)) Then
                    blnYesNotAllocateQtyAll = True
                End If
            Next
            If blnYesNotAllocateQtyAll Then
                If MsgBox("Allocation Not Proper For Some Or All Products. Proceed???", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Message") = MsgBoxResult.No Then
                    .Focus()
                    Exit Function
                End If
            End If
            blnAllocated = True
        End With
        Return blnAllocated
    End Function

    ''' <summary>
    ''' Adds a Details table with every column that InsertDS_FlxDetails and calcAllocatedQty
    ''' address, and gives each column a default. The table is added to the DataSet passed in and no
    ''' value is returned, so callers use their own reference. Calling it twice on the same DataSet
    ''' fails, because the table name already exists; cmdAllocate_Click creates a fresh DataSet each
    ''' time.
    ''' </summary>
    Public Function GetDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            With gridDS.Tables.Add("Details")
                .Columns.Add("FirstCol", Type.GetType("System.String"))
                .Columns("FirstCol").DefaultValue = ""
                .Columns.Add("Com_Doc_ID", Type.GetType("System.String"))
                .Columns("Com_Doc_ID").DefaultValue = ""
                .Columns.Add("DocId", Type.GetType("System.String"))
                .Columns("DocId").DefaultValue = ""
                .Columns.Add("LobId", Type.GetType("System.String"))
                .Columns("LobId").DefaultValue = ""
                .Columns.Add("LobName", Type.GetType("System.String"))
                .Columns("LobName").DefaultValue = ""
                .Columns.Add("ProdId", Type.GetType("System.String"))
                .Columns("ProdId").DefaultValue = ""
                .Columns.Add("MainProdId", Type.GetType("System.String"))
                .Columns("MainProdId").DefaultValue = ""
                .Columns.Add("freeProdID", Type.GetType("System.String"))
                .Columns("freeProdID").DefaultValue = ""
                .Columns.Add("ProdCode", Type.GetType("System.String"))
                .Columns("ProdCode").DefaultValue = ""
                .Columns.Add("ProdName", Type.GetType("System.String"))
                .Columns("ProdName").DefaultValue = ""
                .Columns.Add("BatchId", Type.GetType("System.String"))
                .Columns("BatchId").DefaultValue = ""
                .Columns.Add("UOM", Type.GetType("System.String"))
                .Columns("UOM").DefaultValue = ""
                .Columns.Add("MfgDate", Type.GetType("System.String"))
                .Columns("MfgDate").DefaultValue = ""
                .Columns.Add("ExpDate", Type.GetType("System.String"))
                .Columns("ExpDate").DefaultValue = ""
                .Columns.Add("ExpDateNew", Type.GetType("System.String"))
                .Columns("ExpDateNew").DefaultValue = ""
                .Columns.Add("DelDate", Type.GetType("System.String"))
                .Columns("DelDate").DefaultValue = ""
                .Columns.Add("MRP", Type.GetType("System.String"))
                .Columns("MRP").DefaultValue = ""
                .Columns.Add("Rate", Type.GetType("System.String"))
                .Columns("Rate").DefaultValue = ""
                .Columns.Add("Rate1", Type.GetType("System.String"))
                .Columns("Rate1").DefaultValue = ""
                ' OrdRefQty is the figure calcAllocatedQty compares each product's summed
                ' allocation against.
                .Columns.Add("OrdQty", Type.GetType("System.Int32"))
                .Columns("OrdQty").DefaultValue = 0
                .Columns.Add("OrdRefQty", Type.GetType("System.Int32"))
                .Columns("OrdRefQty").DefaultValue = 0
                .Columns.Add("AvlQty", Type.GetType("System.Int32"))
                .Columns("AvlQty").DefaultValue = 0
                .Columns.Add("FreeQty", Type.GetType("System.Int32"))
                .Columns("FreeQty").DefaultValue = 0
                .Columns.Add("FREEProdQty", Type.GetType("System.Int32"))
                .Columns("FREEProdQty").DefaultValue = 0
                ' AlocQty is a string, unlike the other quantity columns. calcAllocatedQty tests
                ' it against "" and replaces empty values with "0" before summing.
                .Columns.Add("AlocQty", Type.GetType("System.String"))
                .Columns("AlocQty").DefaultValue = ""
                ' Column lookups on a DataTable ignore case when the name is unique, so
                ' "ToTAlocQty" here and "TotAlocQty" elsewhere refer to the same column.
                .Columns.Add("ToTAlocQty", Type.GetType("System.Int32"))
                .Columns("ToTAlocQty").DefaultValue = 0
                .Columns.Add("GracePeriod", Type.GetType("System.String"))
                .Columns("GracePeriod").DefaultValue = ""
                .Columns.Add("DiscRate", Type.GetType("System.String"))
                .Columns("DiscRate").DefaultValue = ""
                .Columns.Add("DiscPrice", Type.GetType("System.String"))
                .Columns("DiscPrice").DefaultValue = ""
                .Columns.Add("InstSpPrice", Type.GetType("System.String"))
                .Columns("InstSpPrice").DefaultValue = ""
                .Columns.Add("isNearExpiry", Type.GetType("System.String"))
                .Columns("isNearExpiry").DefaultValue = ""
                .Columns.Add("SchemeSpPrice", Type.GetType("System.String"))
                .Columns("SchemeSpPrice").DefaultValue = ""
                .Columns.Add("SchemeNo", Type.GetType("System.String"))
                .Columns("SchemeNo").DefaultValue = ""
                .Columns.Add("SchemeType", Type.GetType("System.String"))
                .Columns("SchemeType").DefaultValue = ""
                .Columns.Add("UCP", Type.GetType("System.String"))
                .Columns("UCP").DefaultValue = ""

                ' ISUCP is defined here but never set by InsertDS_FlxDetails, so rows built in
                ' this form keep the empty default. UpdateFlxDetails_DS therefore never highlights
                ' them.
                .Columns.Add("ISUCP", Type.GetType("System.String"))
                .Columns("ISUCP").DefaultValue = ""

                .Columns.Add("TaxRate", Type.GetType("System.String"))
                .Columns("TaxRate").DefaultValue = ""

                .Columns.Add("OctRate", Type.GetType("System.String"))
                .Columns("OctRate").DefaultValue = ""
                .Columns.Add("ISTpg", Type.GetType("System.String"))
                .Columns("ISTpg").DefaultValue = ""
                .Columns.Add("Rate2", Type.GetType("System.String"))
                .Columns("Rate2").DefaultValue = ""
                .Columns.Add("Rate3", Type.GetType("System.String"))
                .Columns("Rate3").DefaultValue = ""
                .Columns.Add("Rate4", Type.GetType("System.String"))
                .Columns("Rate4").DefaultValue = ""
                .Columns.Add("Rate5", Type.GetType("System.String"))
                .Columns("Rate5").DefaultValue = ""
                .Columns.Add("Rate6", Type.GetType("System.String"))
                .Columns("Rate6").DefaultValue = ""
                .Columns.Add("Rate7", Type.GetType("System.String"))
                .Columns("Rate7").DefaultValue = ""
                .Columns.Add("Rate8", Type.GetType("System.String"))
                .Columns("Rate8").DefaultValue = ""
                .Columns.Add("Rate9", Type.GetType("System.String"))
                .Columns("Rate9").DefaultValue = ""

                .Columns.Add("NRP", Type.GetType("System.String"))
                .Columns("NRP").DefaultValue = ""
                .Columns.Add("UED", Type.GetType("System.String"))
                .Columns("UED").DefaultValue = ""
                .Columns.Add("TRF", Type.GetType("System.String"))
                .Columns("TRF").DefaultValue = ""
                .Columns.Add("IfNearExpAll", Type.GetType("System.String"))
                .Columns("IfNearExpAll").DefaultValue = ""
                .Columns.Add("stnFreeQty", Type.GetType("System.Int32"))
                .Columns("stnFreeQty").DefaultValue = 0
                .Columns.Add("IfSpPrice", Type.GetType("System.String"))
                .Columns("IfSpPrice").DefaultValue = ""
                .Columns.Add("SP_DISC", Type.GetType("System.String"))
                .Columns("SP_DISC").DefaultValue = ""

            End With
        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException that adds the form type name and
            ' the name of the failing method to the message. The same pattern is repeated
            ' throughout the class.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies into Tables(0) only the grid rows with a positive allocation, so zero and blank rows
    ''' never reach the dataset. The loop starts at row 1 and assumes a single fixed header row. The
    ''' same DataSet is returned after rows are added to it.
    ''' </summary>
    Private Function InsertDS_FlxDetails(ByVal dsFlxDetails As DataSet) As DataSet
        Try
            Dim intRowCount As Integer
            Dim drowFlxDetails As DataRow
            For intRowCount = 1 To FlxDetails.Rows - 1
                If Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.AllocFreeQty)) > 0 Then
                    drowFlxDetails = dsFlxDetails.Tables(0).NewRow()
                    drowFlxDetails("LOBID") = FlxDetails.TextMatrix(intRowCount, EnumFlx.LOBID)
                    drowFlxDetails("LOBName") = FlxDetails.TextMatrix(intRowCount, EnumFlx.LOBName)
                    drowFlxDetails("MainProdID") = FlxDetails.TextMatrix(intRowCount, EnumFlx.MainProdId)
                    drowFlxDetails("ProdID") = FlxDetails.TextMatrix(intRowCount, EnumFlx.ProdId)
                    drowFlxDetails("ProdCODE") = FlxDetails.TextMatrix(intRowCount, EnumFlx.ProdCODE)
                    drowFlxDetails("ProdName") = FlxDetails.TextMatrix(intRowCount, EnumFlx.ProdName)
                    drowFlxDetails("BatchID") = FlxDetails.TextMatrix(intRowCount, EnumFlx.BatchID)
                    drowFlxDetails("UOM") = FlxDetails.TextMatrix(intRowCount, EnumFlx.ProdUOM)
                    drowFlxDetails("MfgDate") = FlxDetails.TextMatrix(intRowCount, EnumFlx.MfgDate)
                    ' The expiry date is reformatted as month/day/year. An empty or unparsable
                    ' date makes CDate throw, and the method then rethrows that as an
                    ' ApplicationException.
                    drowFlxDetails("ExpDate") = CDate(FlxDetails.TextMatrix(intRowCount, EnumFlx.ExpDate)).ToString("MM/dd/yyyy")
                    drowFlxDetails("MRP") = FlxDetails.TextMatrix(intRowCount, EnumFlx.MRP)
                    drowFlxDetails("Rate") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate)
                    drowFlxDetails("Rate1") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate1)
                    ' The ordered free quantity is written to both OrdQty and OrdRefQty.
                    drowFlxDetails("OrdQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.OrdFreeQty))
                    drowFlxDetails("OrdRefQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.OrdFreeQty))
                    drowFlxDetails("AvlQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.AvlQty))
                    drowFlxDetails("FreeQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.AllocFreeQty))
                    ' The column argument "0" becomes index 0, so this and the similar lines below
                    ' read the FirstCol cell through Val.
                    drowFlxDetails("FREEProdQty") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    ' Val returns a Double, and assigning it to the string column stores its text.
                    ' For example, "4" becomes "4".
                    drowFlxDetails("AlocQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.AllocFreeQty))
                    drowFlxDetails("TotAlocQty") = Val(FlxDetails.TextMatrix(intRowCount, EnumFlx.TotAllocFreeQty))
                    drowFlxDetails("GracePeriod") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    drowFlxDetails("DiscRate") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    drowFlxDetails("DiscPrice") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate)
                    drowFlxDetails("InstSpPrice") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    drowFlxDetails("isNearExpiry") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    drowFlxDetails("SchemeSpPrice") = Val(FlxDetails.TextMatrix(intRowCount, "0"))
                    drowFlxDetails("SchemeNo") = ""
                    drowFlxDetails("SchemeType") = ""
                    drowFlxDetails("UCP") = FlxDetails.TextMatrix(intRowCount, EnumFlx.UCP)
                    drowFlxDetails("TaxRate") = FlxDetails.TextMatrix(intRowCount, EnumFlx.TaxRate)
                    drowFlxDetails("OctRate") = 0
                    drowFlxDetails("ISTpg") = "N"
                    drowFlxDetails("Rate2") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate2)
                    drowFlxDetails("Rate3") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate3)
                    drowFlxDetails("Rate4") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate4)
                    drowFlxDetails("Rate5") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate5)
                    drowFlxDetails("Rate6") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate6)
                    drowFlxDetails("Rate7") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate7)
                    drowFlxDetails("Rate8") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate8)
                    drowFlxDetails("Rate9") = FlxDetails.TextMatrix(intRowCount, EnumFlx.Rate9)

                    drowFlxDetails("nrp") = FlxDetails.TextMatrix(intRowCount, EnumFlx.nrp)
                    drowFlxDetails("UED") = FlxDetails.TextMatrix(intRowCount, EnumFlx.UED)
                    drowFlxDetails("TRF") = FlxDetails.TextMatrix(intRowCount, EnumFlx.TRF)
                    drowFlxDetails("IfNearExpAll") = "N"
                    drowFlxDetails("stnFreeQty") = 0
                    drowFlxDetails("IfSpPrice") = "N"
                    drowFlxDetails("SP_DISC") = "0"
                    dsFlxDetails.Tables(0).Rows.Add(drowFlxDetails)
                End If
            Next
            Return dsFlxDetails
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Because AcceptButton is cmdAllocate, pressing Enter also runs this handler. Cancel in the
    ''' prompt keeps the form open. No falls through to Close with the outputs left unchanged. A Yes
    ''' whose validation or calcAllocatedQty fails returns before Close, so the user can correct the
    ''' quantities.
    ''' </summary>
    Private Sub cmdAllocate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
         cmdAllocate.Click
        Try
            Select Case MsgBox("Allocate?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Message")
                Case vbCancel
                    Exit Sub
                Case vbYes
                    If Validatedata() Then
                        ' A fresh DataSet is needed each time, because GetDataSet would fail on a
                        ' DataSet that already has a Details table.
                        dsFreeProductDetails = New DataSet
                        Me.GetDataSet(dsFreeProductDetails)
                        Me.InsertDS_FlxDetails(dsFreeProductDetails)
                        If calcAllocatedQty(dsFreeProductDetails) = False Then Exit Sub
                        ' The grid is rebuilt from the dataset, so after a successful allocation
                        ' it shows only the rows that carried a positive quantity.
                        Me.UpdateFlxDetails_DS(dsFreeProductDetails)
                        blnConvertToPacklist = True
                    Else
                        Exit Sub
                    End If
            End Select
            Me.Close()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' ControlBox is off, so this button and Allocate are the only ways the form's own code closes.
    ''' Clearing blnConvertToPacklist tells the caller that nothing is to be converted.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
        CmdCancel.Click
        Try
            If MsgBox("Cancel Allocation", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                txtStkAllocate.Visible = False
                blnConvertToPacklist = False
                Me.Close()
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Groups rows by ProdId and MainProdId and sums their AlocQty. It checks each product's total
    ''' against that row's OrdRefQty and AvlQty, and writes the total into ToTAlocQty. It returns
    ''' False after showing a message when a total exceeds the ordered quantity, when a short total
    ''' is disallowed, or when every total is zero.
    ''' </summary>
    Public Function calcAllocatedQty(ByRef dsorderdet As DataSet) As Boolean
        Try
            Dim dblScanSum As Double
            Dim lngTotProdQty As Integer
            Dim ProdId As String
            Dim mainprodid As String
            ProdId = ""
            mainprodid = ""
            calcAllocatedQty = False
            Dim bln As Boolean = True
            Dim objPacklist As BusServices.WsPackList.WsPackList = New BusServices.WsPackList.WsPackList
            ' The row count is read once. The inner loops only change cell values and never add or
            ' remove rows, so the count stays valid.
            lngTotProdQty = dsorderdet.Tables(0).Rows.Count
            For intCount As Integer = 0 To (lngTotProdQty - 1)
                ' A new total is computed only when ProdId changes from the previous group and is
                ' not blank. Rows of the same product that follow reuse dblScanSum. Grouping
                ' relies on rows of one product being next to each other, as the grid lists them.
                If (ProdId <> dsorderdet.Tables(0).Rows(intCount)("ProdId") And dsorderdet.Tables(0).Rows(intCount)("ProdId") <> "") Then
                    ProdId = dsorderdet.Tables(0).Rows(intCount)("ProdId")
                    mainprodid = dsorderdet.Tables(0).Rows(intCount)("MainProdId")
                    dblScanSum = 0
                    For intCount1 As Integer = intCount To (lngTotProdQty - 1)
                        ' Only rows from the current one onward are scanned. For product P with
                        ' batches allocated 4 and 3, the sum becomes 7 at P's first row and is
                        ' reused at the second.
                        If (ProdId = dsorderdet.Tables(0).Rows(intCount1)("ProdId")) And (mainprodid = dsorderdet.Tables(0).Rows(intCount1)("MainProdId")) Then
                            If dsorderdet.Tables(0).Rows(intCount1)("AlocQty") = "" Then
                                dsorderdet.Tables(0).Rows(intCount1)("AlocQty") = "0"
                            End If
                            dblScanSum = dblScanSum + CType(dsorderdet.Tables(0).Rows(intCount1)("AlocQty"), Long)
                        End If
                    Next
                End If
                If dsorderdet.Tables(0).Rows(intCount)("ProdId") <> "" Then
                    ' With OrdRefQty 10, a total of 11 fails here and no further rows are
                    ' processed.
                    If dblScanSum > CType(dsorderdet.Tables(0).Rows(intCount)("OrdRefQty"), Long) Then
                        MsgBox("Allocated Free Qty Exceeds Free Qty For Product " & dsorderdet.Tables(0).Rows(intCount)("prodname"), MsgBoxStyle.Critical, "Message")
                        Exit Function
                    Else
                        ' A zero total records 0 but leaves bln True. If every product totals
                        ' zero, the final check rejects the whole allocation.
                        If dblScanSum = 0 Then
                            dsorderdet.Tables(0).Rows(intCount)("ToTAlocQty") = dblScanSum
                        Else
                            ' The shortfall check applies only when the parameter is "FALSE". With
                            ' OrdRefQty 10 and a total of 7, a row with AvlQty 20 is rejected,
                            ' because more stock was on hand. A row with AvlQty 5 is accepted as
                            ' limited by stock, and this branch leaves its ToTAlocQty unchanged.
                            If dblScanSum < CType(dsorderdet.Tables(0).Rows(intCount)("OrdRefQty"), Long) And UCase(gstrFreeAllocationWithLessQty) = "FALSE" Then
                                If dblScanSum < CType(dsorderdet.Tables(0).Rows(intCount)("AvlQty"), Long) Then
                                    MsgBox("Allocated Free Qty less than Free Qty For Product " & dsorderdet.Tables(0).Rows(intCount)("prodname"), MsgBoxStyle.Critical, "Message")
                                    Exit Function
                                End If
                                bln = False
                            Else
                                ' This branch covers a total equal to the ordered quantity, or any
                                ' short total when the shortfall check is off. For example, 7 of
                                ' 10 with the parameter "TRUE" stores 7.
                                dsorderdet.Tables(0).Rows(intCount)("ToTAlocQty") = dblScanSum
                                bln = False
                            End If
                        End If
                    End If
                End If
            Next
            ' bln turns False once any product has a non-zero total, which is what makes the
            ' result True.
            If bln = False Then
                calcAllocatedQty = True
            Else
                MsgBox("Cannot Allocate Zero Qty.", MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Each click hides the textbox first. When editing is allowed, it moves the textbox onto the
    ''' clicked row and reloads it with that row's AllocQty. Without the parameter, the grid stays
    ''' read-only for allocation.
    ''' </summary>
    Private Sub FlxDetails_ClickEvent(ByVal sender As Object, ByVal e As EventArgs) Handles _
        FlxDetails.ClickEvent
        Try
            txtStkAllocate.Visible = False
            If UCase(gstrAllowFreeProductsAllocationEdit) = "TRUE" Then
                HorizontallyAlignControlOnGrid(txtStkAllocate, FlxDetails)
                txtStkAllocate.Visible = True
            Else
                txtStkAllocate.Visible = False
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub FlxDetails_EnterCell(ByVal sender As Object, ByVal e As EventArgs) Handles _
        FlxDetails.EnterCell
    End Sub
    ''' <summary>
    ''' Moves a control onto the grid's current row and loads it from the cell in the column stored
    ''' in its Tag. VerticallyAlignControlOnGrid sets that Tag. CellTop and CellHeight are in twips,
    ''' and dividing by 15 converts them to pixels at the standard 15 twips per pixel. The control
    ''' is late-bound, so the same code serves textboxes, combo boxes and date pickers.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            'Arrange the textbox horizontally according to the grid row
            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15

            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo selection rather than assigning empty text.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    ' Clearing the date picker's check state is attempted, and any error from it
                    ' is ignored, so the positioning above still stands.
                    Try
                        Control.Checked = False
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the control's Tag to the column index, then fits its width and left edge to that
    ''' column. Any index past the last column is skipped. For AllocFreeQty, a width of 680 twips
    ''' gives (680 - 15) / 15, about 44 pixels.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            If flx.Cols - 1 < EnumValue Then Exit Sub
            'Arrange the textbox vertically according to the grid column
            cntl.Tag = EnumValue
            cntl.Width = (flx.ColWidth(EnumValue) - 15) / 15
            ' ColPos is the column's left offset inside the grid in twips. Converting it to
            ' pixels, adding the grid's Left and adding 3 pixels places the textbox inside the
            ' column's cell.
            cntl.Left = (3 + flx.Left + (flx.ColPos(EnumValue) - 15) / 15)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move the edit row while focus stays in the textbox. Row 1 and the
    ''' last row are the limits, so the header is never edited. Re-aligning reloads the textbox with
    ''' the new row's value.
    ''' </summary>
    Private Sub txtStkAllocate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _
        txtStkAllocate.KeyDown
        Try
            If e.KeyCode = Keys.Down Then
                If FlxDetails.Row <> FlxDetails.Rows - 1 Then
                    FlxDetails.Row = FlxDetails.Row + 1
                    HorizontallyAlignControlOnGrid(txtStkAllocate, FlxDetails)
                End If
            ElseIf e.KeyCode = Keys.Up Then
                If FlxDetails.Row <> 1 Then
                    FlxDetails.Row = FlxDetails.Row - 1
                    HorizontallyAlignControlOnGrid(txtStkAllocate, FlxDetails)
                End If
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Every keystroke is copied into the current row's AllocQty cell, so the grid always holds
    ''' what is typed. Reloading the text on a row change also fires this and writes the same value
    ''' back.
    ''' </summary>
    Private Sub txtStkAllocate_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
        txtStkAllocate.TextChanged
        Try
            If txtStkAllocate.Text <> "" Then
                FlxDetails.TextMatrix(FlxDetails.Row, EnumFlx.AllocFreeQty) = txtStkAllocate.Text
            Else : FlxDetails.TextMatrix(FlxDetails.Row, EnumFlx.AllocFreeQty) = ""
            End If

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same value again once the textbox passes validation, so the cell matches the text
    ''' even if no edit fired TextChanged.
    ''' </summary>
    Private Sub txtStkAllocate_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles _
        txtStkAllocate.Validated
        Try
            If txtStkAllocate.Text <> "" Then
                FlxDetails.TextMatrix(FlxDetails.Row, EnumFlx.AllocFreeQty) = txtStkAllocate.Text
            Else : FlxDetails.TextMatrix(FlxDetails.Row, EnumFlx.AllocFreeQty) = ""
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Both filters run before the character reaches the textbox, so the grid only receives the
    ''' input they let through.
    ''' </summary>
    Private Sub txtStkAllocate_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _
        txtStkAllocate.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    ''' <summary>
    ''' Clears all data rows, keeping header row 0, and adds one grid row for each dataset row, with
    ''' dataset row n - 1 written to grid row n. MainProdId and FirstCol are not written back. The
    ''' return value is always empty on success, because failures are rethrown.
    ''' </summary>
    Private Function UpdateFlxDetails_DS(ByVal ObjfnaPLFlxDetails As DataSet) As String

        'Purpose For Set New Value for Grid Display

        Dim strMsgs As String
        Try
            Dim intCount As Integer
            strMsgs = ""
            FlxDetails.Rows = 1
            For intCount = 1 To ObjfnaPLFlxDetails.Tables(0).Rows.Count
                FlxDetails.Rows = FlxDetails.Rows + 1
                FlxDetails.Row = FlxDetails.Rows - 1
                FlxDetails.TextMatrix(intCount, EnumFlx.LOBID) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("LOBID").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.LOBName) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("LOBName").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.ProdId) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ProdID").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.ProdCODE) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ProdCODE").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.ProdName) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ProdName").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.BatchID) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("BatchID").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.ProdUOM) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("UOM").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.MfgDate) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("MfgDate").ToString
                ' A DBNull expiry date leaves the cell blank. An empty string writes nothing,
                ' which on a freshly added row also leaves it blank.
                If IsDBNull(ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ExpDate")) Then
                    FlxDetails.TextMatrix(intCount, EnumFlx.ExpDate) = ""
                Else
                    If ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ExpDate") <> "" Then
                        FlxDetails.TextMatrix(intCount, EnumFlx.ExpDate) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ExpDate").ToString
                    End If
                End If
                FlxDetails.TextMatrix(intCount, EnumFlx.MRP) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("MRP").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate1) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate1").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.OrdFreeQty) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("OrdQty").ToString
                ' This overwrites the OrdQty value just written, so the Ord F.Qty column shows
                ' OrdRefQty.
                FlxDetails.TextMatrix(intCount, EnumFlx.OrdFreeQty) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("OrdRefQty").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.AvlQty) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("AvlQty").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.AllocFreeQty) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("AlocQty").ToString
                ' This puts calcAllocatedQty's per-product total back into Tot Alloc, where
                ' Validatedata compares it with the ordered quantity.
                FlxDetails.TextMatrix(intCount, EnumFlx.TotAllocFreeQty) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("TotAlocQty").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.UCP) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("UCP").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.TaxRate) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("TaxRate").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate2) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate2").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate3) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate3").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate4) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate4").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate5) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate5").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate6) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate6").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate7) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate7").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate8) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate8").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.Rate9) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("Rate9").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.nrp) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("nrp").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.UED) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("UED").ToString
                FlxDetails.TextMatrix(intCount, EnumFlx.TRF) = ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("TRF").ToString
                ' Rows flagged "Y" in ISUCP get a highlighted Batch ID cell. Setting Row and Col
                ' first is required, because CellBackColor applies to the current cell.
                If ObjfnaPLFlxDetails.Tables(0).Rows(intCount - 1)("ISUCP") = "Y" Then
                    FlxDetails.Row = intCount
                    FlxDetails.Col = EnumFlx.BatchID
                    FlxDetails.CellBackColor = Color.Bisque
                End If
            Next

            Return strMsgs
        Catch ex As Exception
            strMsgs = ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class
