Imports BusServices.WsPackList
Imports BusServices
Imports Utilities
Imports BusServices.WsOrderEntry
Imports BusServices.WebRef_AllocMgr


Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
    Private Sub CmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRefresh.Click
        Dim blnStat As Boolean = True
        Try
            ' Row 0 is the fixed header, so a grid with one row has no order lines to send and the
            ' click does nothing.
            If flxOrd.Rows = 1 Then Exit Sub
            If Not ValidateCombo() Then
                Exit Sub
            End If
            ' Raised before the service call; only the error-message branch below lowers it again.
            bln_RefreshValue = True
            Me.Cursor = Cursors.AppStarting
            Me.TxtValue.Visible = False
            ' Commits the value still in the edit box into column 23 (AlocQty) of the current row.
            ' This must happen before InsertDS_FlxOrd reads the grid, or the user's last typed
            ' allocation would not be sent.
            flxOrd.TextMatrix(flxOrd.Row, 23) = TxtValue.Text
            TxtValue.Text = ""
            Dim objLoginData As New BusServices.fnaLoginData
            With objLoginData
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With
            Dim Obj_pl_fna As New BusServices.WsPackList.fnaPackList
            Dim ObjfnaPlFlxOrd As New DataSet
            Dim objPackList As New BusServices.bsPackList
            ' The service receives and returns lines through this DataSet. GetDataSet runs on it
            ' before InsertDS_FlxOrd adds rows to Tables(0) by column name.
            Obj_pl_fna.FlxOrd = New Data.DataSet
            GetDataSet(Obj_pl_fna.FlxOrd)
            ' "Refresh" mode copies every grid row, including rows with zero allocation, and also
            ' fills ExpDateNew.
            InsertDS_FlxOrd(Obj_pl_fna.FlxOrd, "Refresh")
            Obj_pl_fna.TRANSTYPE = TranType
            Obj_pl_fna.StrRateType = StrRateType
            With Obj_pl_fna
                ' ACC_ID and CUSTID both take col2 of the customer selection. CmbOrderNo supplies
                ' the order fields, so both combos must have a selection, or SelectedItem access
                ' throws into the Catch below.
                .ACC_ID = cmbOrdCustCode.SelectedItem.col2
                .TRANSTYPE = TranType
                .SUBTRANSTYPE = gstrSubTranType
                .CUSTID = cmbOrdCustCode.SelectedItem.col2
                .CUSTTYPE = cmbOrdCustCode.SelectedItem.col3
                .OrdCustId = CmbOrderNo.SelectedItem.col1
                .DocDate = CmbOrderNo.SelectedItem.col2
                .COMDOCID = CmbOrderNo.SelectedItem.col3
                .INST_ID = CmbOrderNo.SelectedItem.col4
                .StrTaxBase = cmbOrdCustCode.SelectedItem.col4
            End With
            ' The call works on Obj_pl_fna in place. The code reads the outcome from its
            ' ErrorMessage and FlxOrd afterwards, not from a return value.
            objPackList.cmdRefresh_Click(Obj_pl_fna, objLoginData, gstrFilePath_IbisParameter & "IbisParameters.xml")
            ' An empty ErrorMessage is taken as success, and only then is the grid rebuilt. On an
            ' error the grid keeps the rows the user had before the click.
            If Obj_pl_fna.ErrorMessage = "" Then
                UpdateFlxOrd_DS(Obj_pl_fna.FlxOrd)

                flxOrd.Redraw = True
                ' If the service returns no rows, CmdAllocate keeps whatever enabled state it had
                ' before the refresh.
                If Obj_pl_fna.FlxOrd.Tables(0).Rows.Count > 0 Then CmdAllocate.Enabled = blnStat And mblnCanSave
            Else
                bln_RefreshValue = False
                MsgBox(Obj_pl_fna.ErrorMessage, MsgBoxStyle.Information, "Error Message")
            End If
            Me.Cursor = Cursors.Default
            Me.TxtValue.Visible = False
            blnEnter_Cell = True
            Obj_pl_fna = Nothing
            objLoginData = Nothing
            ObjfnaPlFlxOrd = Nothing
            objPackList = Nothing
            ' Refresh is disabled after any run that reaches this point, including one that showed
            ' a service error message. An exception jumps past this line, so the button stays
            ' enabled on that path.
            Me.CmdRefresh.Enabled = False
        Catch ex As Exception
            ' Exceptions from this handler and from the called methods, including the
            ' ApplicationException thrown by UpdateFlxOrd_DS and InsertDS_FlxOrd, end up here as a
            ' message box.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from table 0 of the returned DataSet, in the order given by the
    ''' ViewOrderPacklistSort parameter. Grid row n is taken from view row n - 1. It returns an
    ''' empty string on success; on failure it throws instead of returning, so callers see the error
    ''' only as an exception.
    ''' </summary>
    Private Function UpdateFlxOrd_DS(ByVal ObjfnaPLFlxOrd As DataSet) As String
        Dim objMisclCache As New BusServices.bsMiscelleanous
        Dim strParamPlScTree As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
        ' This lookup runs outside the Try, so a failure here propagates as the original exception
        ' rather than the wrapped ApplicationException.
        Dim StrViewOrdPackListSort As String = objMisclCache.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "ViewOrderPacklistSort", strParamPlScTree, "")
        Try
            UpdateFlxOrd_DS = ""
            Dim drPackListFlxOrd As DataRowView
            Dim dtmtemp As Date
            ' Drops all data rows but keeps the header row 0 before the rows are added back one by
            ' one.
            flxOrd.Rows = 1
            ' The parameter is used as a DataView sort expression. For example, "ProdCODE,
            ' BatchID" puts all lines of a product together, ordered by batch. An empty expression
            ' keeps the table's own row order.
            ObjfnaPLFlxOrd.Tables(0).DefaultView.Sort = StrViewOrdPackListSort
            ' With three view rows, the grid's Rows count goes from 1 to 4 and data lands in grid
            ' rows 1 to 3.
            For IntRowNo = 1 To ObjfnaPLFlxOrd.Tables(0).DefaultView.Count
                blnEnter_Cell = False
                flxOrd.Rows = flxOrd.Rows + 1
                ' Each new row becomes the current row, so later CellBackColor calls apply to it.
                flxOrd.Row = flxOrd.Rows - 1
                drPackListFlxOrd = ObjfnaPLFlxOrd.Tables(0).DefaultView(IntRowNo - 1)
                ' Column 0 (FirstCol) is only filled here; InsertDS_FlxOrd never copies it back
                ' into a DataSet.
                flxOrd.TextMatrix(IntRowNo, 0) = drPackListFlxOrd.Item("FirstCol").ToString
                flxOrd.TextMatrix(IntRowNo, 1) = drPackListFlxOrd.Item("Com_Doc_ID").ToString
                flxOrd.TextMatrix(IntRowNo, 2) = drPackListFlxOrd.Item("DocID").ToString
                flxOrd.TextMatrix(IntRowNo, 3) = drPackListFlxOrd.Item("LOBID").ToString
                flxOrd.TextMatrix(IntRowNo, 4) = drPackListFlxOrd.Item("LOBName").ToString
                flxOrd.TextMatrix(IntRowNo, 5) = drPackListFlxOrd.Item("ProdID").ToString
                flxOrd.TextMatrix(IntRowNo, 6) = drPackListFlxOrd.Item("freeProdID").ToString
                flxOrd.TextMatrix(IntRowNo, 7) = drPackListFlxOrd.Item("ProdCODE").ToString
                flxOrd.TextMatrix(IntRowNo, 8) = drPackListFlxOrd.Item("ProdName").ToString
                flxOrd.TextMatrix(IntRowNo, 9) = drPackListFlxOrd.Item("BatchID").ToString
                flxOrd.TextMatrix(IntRowNo, 10) = drPackListFlxOrd.Item("UOM").ToString
                flxOrd.TextMatrix(IntRowNo, 11) = drPackListFlxOrd.Item("MfgDate").ToString
                If TranType = "INV" Then
                    flxOrd.TextMatrix(IntRowNo, 26) = drPackListFlxOrd.Item("DiscRate").ToString
                End If
                ' DBNull clears both expiry columns. A non-empty value is converted to Date and
                ' written to both column 12 (ExpDate) and column 13 (ExpDateNew). An empty string
                ' leaves both cells as they are.
                If IsDBNull(drPackListFlxOrd.Item("ExpDate")) Then
                    flxOrd.TextMatrix(IntRowNo, 12) = ""
                    flxOrd.TextMatrix(IntRowNo, 13) = ""
                ElseIf drPackListFlxOrd.Item("ExpDate") <> "" Then
                    dtmtemp = drPackListFlxOrd.Item("ExpDate")
                    ' Keeps the first ten characters of the date's string form. This drops the
                    ' time part when the current short date format is ten characters long.
                    flxOrd.TextMatrix(IntRowNo, 12) = Mid(dtmtemp, 1, 10)
                    flxOrd.TextMatrix(IntRowNo, 13) = Mid(dtmtemp, 1, 10)
                End If
                flxOrd.TextMatrix(IntRowNo, 14) = drPackListFlxOrd.Item("DelDate").ToString
                flxOrd.TextMatrix(IntRowNo, 15) = drPackListFlxOrd.Item("MRP").ToString
                flxOrd.TextMatrix(IntRowNo, 16) = drPackListFlxOrd.Item("Rate").ToString
                flxOrd.TextMatrix(IntRowNo, 17) = drPackListFlxOrd.Item("Rate1").ToString
                flxOrd.TextMatrix(IntRowNo, 18) = drPackListFlxOrd.Item("OrdQty").ToString
                flxOrd.TextMatrix(IntRowNo, 19) = drPackListFlxOrd.Item("OrdRefQty").ToString
                flxOrd.TextMatrix(IntRowNo, 20) = drPackListFlxOrd.Item("AvlQty").ToString
                flxOrd.TextMatrix(IntRowNo, 21) = drPackListFlxOrd.Item("FreeQty").ToString
                flxOrd.TextMatrix(IntRowNo, 22) = drPackListFlxOrd.Item("FREEProdQty").ToString
                flxOrd.TextMatrix(IntRowNo, 23) = drPackListFlxOrd.Item("AlocQty").ToString
                flxOrd.TextMatrix(IntRowNo, 24) = drPackListFlxOrd.Item("TotAlocQty").ToString
                flxOrd.TextMatrix(IntRowNo, 25) = drPackListFlxOrd.Item("GracePeriod").ToString
                ' Column 26 is written here for every transaction type, so the value written above
                ' for INV is replaced by the same field.
                flxOrd.TextMatrix(IntRowNo, 26) = drPackListFlxOrd.Item("DiscRate").ToString
                flxOrd.TextMatrix(IntRowNo, 27) = drPackListFlxOrd.Item("DiscPrice").ToString
                flxOrd.TextMatrix(IntRowNo, 28) = drPackListFlxOrd.Item("InstSpPrice").ToString
                flxOrd.TextMatrix(IntRowNo, 29) = drPackListFlxOrd.Item("isNearExpiry").ToString
                flxOrd.TextMatrix(IntRowNo, 30) = drPackListFlxOrd.Item("SchemeSpPrice").ToString
                flxOrd.TextMatrix(IntRowNo, 31) = drPackListFlxOrd.Item("SchemeNo").ToString
                flxOrd.TextMatrix(IntRowNo, 32) = drPackListFlxOrd.Item("SchemeType").ToString
                flxOrd.TextMatrix(IntRowNo, 33) = drPackListFlxOrd.Item("UCP").ToString
                flxOrd.TextMatrix(IntRowNo, 34) = drPackListFlxOrd.Item("TaxRate").ToString
                flxOrd.TextMatrix(IntRowNo, 35) = drPackListFlxOrd.Item("OctRate").ToString
                flxOrd.TextMatrix(IntRowNo, 36) = drPackListFlxOrd.Item("ISTpg").ToString
                flxOrd.TextMatrix(IntRowNo, 37) = drPackListFlxOrd.Item("Rate2").ToString
                flxOrd.TextMatrix(IntRowNo, 38) = drPackListFlxOrd.Item("Rate3").ToString
                flxOrd.TextMatrix(IntRowNo, 39) = drPackListFlxOrd.Item("Rate4").ToString
                flxOrd.TextMatrix(IntRowNo, 40) = drPackListFlxOrd.Item("Rate5").ToString
                flxOrd.TextMatrix(IntRowNo, 41) = drPackListFlxOrd.Item("Rate6").ToString
                flxOrd.TextMatrix(IntRowNo, 42) = drPackListFlxOrd.Item("Rate7").ToString
                flxOrd.TextMatrix(IntRowNo, 43) = drPackListFlxOrd.Item("Rate8").ToString
                flxOrd.TextMatrix(IntRowNo, 44) = drPackListFlxOrd.Item("Rate9").ToString
                flxOrd.TextMatrix(IntRowNo, 45) = drPackListFlxOrd.Item("nrp").ToString
                flxOrd.TextMatrix(IntRowNo, 46) = drPackListFlxOrd.Item("UED").ToString
                flxOrd.TextMatrix(IntRowNo, 47) = drPackListFlxOrd.Item("TRF").ToString
                flxOrd.TextMatrix(IntRowNo, 48) = drPackListFlxOrd.Item("IfNearExpAll").ToString
                flxOrd.TextMatrix(IntRowNo, 49) = drPackListFlxOrd.Item("stnFreeQty").ToString
                flxOrd.TextMatrix(IntRowNo, 50) = drPackListFlxOrd.Item("IfSpPrice").ToString
                flxOrd.TextMatrix(IntRowNo, 51) = drPackListFlxOrd.Item("STCK_MARGIN").ToString
                flxOrd.TextMatrix(IntRowNo, 52) = drPackListFlxOrd.Item("SP_DISC").ToString
                ' A "Y" flag shades the BatchID cell (column 9) of this row. The cell is first
                ' selected through Row and Col, because CellBackColor acts on the current cell.
                If drPackListFlxOrd.Item("ISUCP").ToString = "Y" Then
                    flxOrd.Row = IntRowNo
                    flxOrd.Col = 9
                    flxOrd.CellBackColor = Color.Bisque
                End If
                drPackListFlxOrd = Nothing
            Next
        Catch ex As Exception
            UpdateFlxOrd_DS = ex.Message
            ' The wrapped message adds the form's type name and the name of the failing method to
            ' the original message.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies grid rows 1 to Rows - 1 into new rows of table 0 and returns the same DataSet it was
    ''' given, with the rows added. The table must already have every column named below.
    ''' </summary>
    Private Function InsertDS_FlxOrd(ByVal dsFlxOrd As DataSet, ByVal StrCallFrm As String) As Object
        Try
            ' "Refresh" copies every line. Any other caller string copies only lines whose column
            ' 23 allocation is above zero.
            If StrCallFrm = "Refresh" Then
                Dim DrFlxOrd As DataRow
                ' Column 0 is skipped in both modes, and it runs through the shared IntRowNo
                ' counter.
                For IntRowNo = 1 To flxOrd.Rows - 1
                    DrFlxOrd = dsFlxOrd.Tables(0).NewRow
                    DrFlxOrd.Item("Com_Doc_ID") = flxOrd.TextMatrix(IntRowNo, 1)
                    DrFlxOrd.Item("DocID") = flxOrd.TextMatrix(IntRowNo, 2)
                    DrFlxOrd.Item("LOBID") = flxOrd.TextMatrix(IntRowNo, 3)
                    DrFlxOrd.Item("LOBName") = flxOrd.TextMatrix(IntRowNo, 4)
                    DrFlxOrd.Item("ProdID") = flxOrd.TextMatrix(IntRowNo, 5)
                    DrFlxOrd.Item("freeProdID") = flxOrd.TextMatrix(IntRowNo, 6)
                    DrFlxOrd.Item("ProdCODE") = flxOrd.TextMatrix(IntRowNo, 7)
                    DrFlxOrd.Item("ProdName") = flxOrd.TextMatrix(IntRowNo, 8)
                    DrFlxOrd.Item("BatchID") = flxOrd.TextMatrix(IntRowNo, 9)
                    DrFlxOrd.Item("UOM") = flxOrd.TextMatrix(IntRowNo, 10)
                    DrFlxOrd.Item("MfgDate") = flxOrd.TextMatrix(IntRowNo, 11)
                    ' Both expiry columns go back: ExpDate from grid column 12 and ExpDateNew from
                    ' column 13.
                    DrFlxOrd.Item("ExpDate") = flxOrd.TextMatrix(IntRowNo, 12)
                    DrFlxOrd.Item("ExpDateNew") = flxOrd.TextMatrix(IntRowNo, 13)
                    DrFlxOrd.Item("DelDate") = flxOrd.TextMatrix(IntRowNo, 14)
                    DrFlxOrd.Item("MRP") = flxOrd.TextMatrix(IntRowNo, 15)
                    DrFlxOrd.Item("Rate") = flxOrd.TextMatrix(IntRowNo, 16)
                    DrFlxOrd.Item("Rate1") = flxOrd.TextMatrix(IntRowNo, 17)
                    DrFlxOrd.Item("OrdQty") = flxOrd.TextMatrix(IntRowNo, 18)
                    DrFlxOrd.Item("OrdRefQty") = flxOrd.TextMatrix(IntRowNo, 19)
                    DrFlxOrd.Item("AvlQty") = flxOrd.TextMatrix(IntRowNo, 20)
                    ' Val turns the cell text into a number: "12" gives 12, "12abc" gives 12 and
                    ' an empty cell gives 0. So blank quantity cells reach the service as zero.
                    DrFlxOrd.Item("FreeQty") = Val(flxOrd.TextMatrix(IntRowNo, 21))
                    DrFlxOrd.Item("FREEProdQty") = flxOrd.TextMatrix(IntRowNo, 22)
                    ' In this mode AlocQty is sent as a number, matching the Val test used by the
                    ' filtered mode.
                    DrFlxOrd.Item("AlocQty") = Val(flxOrd.TextMatrix(IntRowNo, 23))
                    DrFlxOrd.Item("TotAlocQty") = flxOrd.TextMatrix(IntRowNo, 24)
                    DrFlxOrd.Item("GracePeriod") = flxOrd.TextMatrix(IntRowNo, 25)
                    DrFlxOrd.Item("DiscRate") = flxOrd.TextMatrix(IntRowNo, 26)
                    DrFlxOrd.Item("DiscPrice") = flxOrd.TextMatrix(IntRowNo, 27)
                    DrFlxOrd.Item("InstSpPrice") = flxOrd.TextMatrix(IntRowNo, 28)
                    DrFlxOrd.Item("isNearExpiry") = flxOrd.TextMatrix(IntRowNo, 29)
                    DrFlxOrd.Item("SchemeSpPrice") = flxOrd.TextMatrix(IntRowNo, 30)
                    DrFlxOrd.Item("SchemeNo") = flxOrd.TextMatrix(IntRowNo, 31)
                    DrFlxOrd.Item("SchemeType") = flxOrd.TextMatrix(IntRowNo, 32)
                    DrFlxOrd.Item("UCP") = flxOrd.TextMatrix(IntRowNo, 33)
                    DrFlxOrd.Item("TaxRate") = flxOrd.TextMatrix(IntRowNo, 34)
                    DrFlxOrd.Item("OctRate") = flxOrd.TextMatrix(IntRowNo, 35)
                    DrFlxOrd.Item("ISTpg") = flxOrd.TextMatrix(IntRowNo, 36)
                    DrFlxOrd.Item("Rate2") = flxOrd.TextMatrix(IntRowNo, 37)
                    DrFlxOrd.Item("Rate3") = flxOrd.TextMatrix(IntRowNo, 38)
                    DrFlxOrd.Item("Rate4") = flxOrd.TextMatrix(IntRowNo, 39)
                    DrFlxOrd.Item("Rate5") = flxOrd.TextMatrix(IntRowNo, 40)
                    DrFlxOrd.Item("Rate6") = flxOrd.TextMatrix(IntRowNo, 41)
                    DrFlxOrd.Item("Rate7") = flxOrd.TextMatrix(IntRowNo, 42)
                    DrFlxOrd.Item("Rate8") = flxOrd.TextMatrix(IntRowNo, 43)
                    DrFlxOrd.Item("Rate9") = flxOrd.TextMatrix(IntRowNo, 44)
                    DrFlxOrd.Item("nrp") = flxOrd.TextMatrix(IntRowNo, 45)
                    DrFlxOrd.Item("UED") = flxOrd.TextMatrix(IntRowNo, 46)
                    DrFlxOrd.Item("TRF") = flxOrd.TextMatrix(IntRowNo, 47)
                    DrFlxOrd.Item("IfNearExpAll") = flxOrd.TextMatrix(IntRowNo, 48)
                    DrFlxOrd.Item("stnFreeQty") = flxOrd.TextMatrix(IntRowNo, 49)
                    DrFlxOrd.Item("IfSpPrice") = flxOrd.TextMatrix(IntRowNo, 50)
                    DrFlxOrd.Item("STCK_MARGIN") = flxOrd.TextMatrix(IntRowNo, 51)
                    DrFlxOrd.Item("SP_DISC") = flxOrd.TextMatrix(IntRowNo, 52)
                    dsFlxOrd.Tables(0).Rows.Add(DrFlxOrd)
                Next
                Return dsFlxOrd
            Else
                Dim DrFlxOrd As DataRow
                For IntRowNo = 1 To flxOrd.Rows - 1
                    ' Val makes a blank or non-numeric cell count as zero, so such a line is left
                    ' out. For example "0", "" and "-1" are all skipped, while "5" is copied.
                    If Val(flxOrd.TextMatrix(IntRowNo, 23)) > 0 Then
                        DrFlxOrd = dsFlxOrd.Tables(0).NewRow
                        DrFlxOrd.Item("Com_Doc_ID") = flxOrd.TextMatrix(IntRowNo, 1)
                        DrFlxOrd.Item("DocID") = flxOrd.TextMatrix(IntRowNo, 2)
                        DrFlxOrd.Item("LOBID") = flxOrd.TextMatrix(IntRowNo, 3)
                        DrFlxOrd.Item("LOBName") = flxOrd.TextMatrix(IntRowNo, 4)
                        DrFlxOrd.Item("ProdID") = flxOrd.TextMatrix(IntRowNo, 5)
                        DrFlxOrd.Item("freeProdID") = flxOrd.TextMatrix(IntRowNo, 6)
                        DrFlxOrd.Item("ProdCODE") = flxOrd.TextMatrix(IntRowNo, 7)
                        DrFlxOrd.Item("ProdName") = flxOrd.TextMatrix(IntRowNo, 8)
                        DrFlxOrd.Item("BatchID") = flxOrd.TextMatrix(IntRowNo, 9)
                        DrFlxOrd.Item("UOM") = flxOrd.TextMatrix(IntRowNo, 10)
                        DrFlxOrd.Item("MfgDate") = flxOrd.TextMatrix(IntRowNo, 11)
                        ' This mode sends ExpDate but never ExpDateNew, so grid column 13 is not
                        ' read here.
                        DrFlxOrd.Item("ExpDate") = flxOrd.TextMatrix(IntRowNo, 12)
                        DrFlxOrd.Item("DelDate") = flxOrd.TextMatrix(IntRowNo, 14)
                        DrFlxOrd.Item("MRP") = flxOrd.TextMatrix(IntRowNo, 15)
                        DrFlxOrd.Item("Rate") = flxOrd.TextMatrix(IntRowNo, 16)
                        DrFlxOrd.Item("Rate1") = flxOrd.TextMatrix(IntRowNo, 17)
                        DrFlxOrd.Item("OrdQty") = flxOrd.TextMatrix(IntRowNo, 18)
                        DrFlxOrd.Item("OrdRefQty") = flxOrd.TextMatrix(IntRowNo, 19)
                        DrFlxOrd.Item("AvlQty") = flxOrd.TextMatrix(IntRowNo, 20)
                        DrFlxOrd.Item("FreeQty") = Val(flxOrd.TextMatrix(IntRowNo, 21))
                        DrFlxOrd.Item("FREEProdQty") = flxOrd.TextMatrix(IntRowNo, 22)
                        ' Unlike the Refresh mode, AlocQty is copied here as the raw cell text;
                        ' the row is only reached when its Val is above zero.
                        DrFlxOrd.Item("AlocQty") = flxOrd.TextMatrix(IntRowNo, 23)
                        DrFlxOrd.Item("TotAlocQty") = flxOrd.TextMatrix(IntRowNo, 24)
                        DrFlxOrd.Item("GracePeriod") = flxOrd.TextMatrix(IntRowNo, 25)
                        DrFlxOrd.Item("DiscRate") = flxOrd.TextMatrix(IntRowNo, 26)
                        DrFlxOrd.Item("DiscPrice") = flxOrd.TextMatrix(IntRowNo, 27)
                        DrFlxOrd.Item("InstSpPrice") = flxOrd.TextMatrix(IntRowNo, 28)
                        DrFlxOrd.Item("isNearExpiry") = flxOrd.TextMatrix(IntRowNo, 29)
                        DrFlxOrd.Item("SchemeSpPrice") = flxOrd.TextMatrix(IntRowNo, 30)
                        DrFlxOrd.Item("SchemeNo") = flxOrd.TextMatrix(IntRowNo, 31)
                        DrFlxOrd.Item("SchemeType") = flxOrd.TextMatrix(IntRowNo, 32)
                        DrFlxOrd.Item("UCP") = flxOrd.TextMatrix(IntRowNo, 33)
                        DrFlxOrd.Item("TaxRate") = flxOrd.TextMatrix(IntRowNo, 34)
                        DrFlxOrd.Item("OctRate") = flxOrd.TextMatrix(IntRowNo, 35)
                        DrFlxOrd.Item("ISTpg") = flxOrd.TextMatrix(IntRowNo, 36)
                        DrFlxOrd.Item("Rate2") = flxOrd.TextMatrix(IntRowNo, 37)
                        DrFlxOrd.Item("Rate3") = flxOrd.TextMatrix(IntRowNo, 38)
                        DrFlxOrd.Item("Rate4") = flxOrd.TextMatrix(IntRowNo, 39)
                        DrFlxOrd.Item("Rate5") = flxOrd.TextMatrix(IntRowNo, 40)
                        DrFlxOrd.Item("Rate6") = flxOrd.TextMatrix(IntRowNo, 41)
                        DrFlxOrd.Item("Rate7") = flxOrd.TextMatrix(IntRowNo, 42)
                        DrFlxOrd.Item("Rate8") = flxOrd.TextMatrix(IntRowNo, 43)
                        DrFlxOrd.Item("Rate9") = flxOrd.TextMatrix(IntRowNo, 44)
                        DrFlxOrd.Item("nrp") = flxOrd.TextMatrix(IntRowNo, 45)
                        DrFlxOrd.Item("UED") = flxOrd.TextMatrix(IntRowNo, 46)
                        DrFlxOrd.Item("TRF") = flxOrd.TextMatrix(IntRowNo, 47)
                        DrFlxOrd.Item("IfNearExpAll") = flxOrd.TextMatrix(IntRowNo, 48)
                        DrFlxOrd.Item("stnFreeQty") = flxOrd.TextMatrix(IntRowNo, 49)
                        DrFlxOrd.Item("IfSpPrice") = flxOrd.TextMatrix(IntRowNo, 50)
                        DrFlxOrd.Item("STCK_MARGIN") = flxOrd.TextMatrix(IntRowNo, 51)
                        DrFlxOrd.Item("SP_DISC") = flxOrd.TextMatrix(IntRowNo, 52)
                        dsFlxOrd.Tables(0).Rows.Add(DrFlxOrd)
                    End If
                Next
                Return dsFlxOrd
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Returns True when bsOrderEntry reports no problem for the company, location and login date
    ''' with the given line of business. Otherwise it shows the returned message followed by
    ''' dtLastTransDt in UI date format and returns False.
    ''' </summary>
    Private Function ValidateLastTransactDate(ByVal strLobID As String) As Boolean
        Dim objOrder As New BusServices.bsOrderEntry
        Dim objUtil As New Utilities.Utilities
        Dim strChkMsg As String, dtLastTransDt As Date
        Try
            ValidateLastTransactDate = True

            ' A non-empty returned string means the check failed; an empty string means the date
            ' is accepted.
            strChkMsg = objOrder.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtLastTransDt, strLobID)
            If strChkMsg <> "" Then
                ' The message and the formatted date are joined with nothing between them, so any
                ' separator must come from the message text.
                MsgBox(strChkMsg & "" & objUtil.DateInUIFormat(dtLastTransDt), MsgBoxStyle.Information, "Error Message")
                ValidateLastTransactDate = False
                ' Jumps to the same cleanup that the success path reaches by falling through, so
                ' both outcomes release the two helper objects.
                GoTo exit_tag
            End If

exit_tag:
            objOrder = Nothing
            objUtil = Nothing
        Catch ex As Exception
            objOrder = Nothing
            objUtil = Nothing
            ' The helpers are released before the exception is wrapped with the type and method
            ' names, so callers see an ApplicationException rather than the original error.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class
