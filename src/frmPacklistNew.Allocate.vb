Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

#Region "Allocate Click"

    Private Sub CmdAllocate_Click(sender As Object, e As EventArgs) Handles CmdAllocate.Click

        Dim ObjOrder As New BusServices.WsPackListNew.WsPackListNew()
        Dim DsInvoiceAllocate As New DataSet()
        Dim DtStopSupply As New DataTable()
        Dim DtLob1 As New DataTable()
        ' The net amount, other expenses and total are handed to the limit checks and then passed
        ' on unchanged to SendForApproval, so an approval request carries whatever values the last
        ' check left in them.
        Dim dblNetAmount As Double
        Dim dblOtherExpenses As Double
        Dim dblTotAmount As Double
        Dim strStockID As String
        Dim blnFreeValueFlag As Boolean

        ' Both guards return before any prompt, so an empty grid or a screen that may not add
        ' never reaches the services.
        If mblnCanAdd = False Then Exit Sub
        If dgrdOrd.RowCount = 0 Then Exit Sub
        Me.BindingContext(dgrdOrd.DataSource).EndCurrentEdit() ' Mono keeps the grid's current row in edit when the grid loses focus; ExecuteOrder reads the table

        Try

            If Not gstrSubTranType.Contains("G") Then
                If Not Me.ValidateData() Then Exit Sub
            End If

            ' Answering No here leaves before any stop-supply or limit check, so declining has no
            ' side effects.
            If MsgBox("Do you wish to execute this order", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            ' Stop-supply rules are evaluated first; the Boolean result is held until the end and
            ' is one of the conditions for ExecuteOrder, while DsInvoiceAllocate is filled for use
            ' as the allocation data.
            DtStopSupply = Me.GetDataStopSupplyDatatable
            DtLob1 = getAllocLobList()
            Dim blStopSupply As Boolean = ValidateStopSupply(DtStopSupply, DtLob1, DsInvoiceAllocate)
            Dim ObjLoginData As New BusServices.fnaLoginData()
            Dim ObjPacklist As New BusServices.WsPackList.fnaPackList()
            Dim objbspacklist As New BusServices.bsPackList()
            Dim DsOrders As New DataSet()
            Dim DtOrders As New DataTable()
            Dim errType As Integer = 0

            ' Starts False so that, when neither limit check runs, BlnFreeValueLimit stays False
            ' and does not block execution.
            blnFreeValueFlag = False



            ObjPacklist.FlxOrd = New DataSet()
            ObjPacklist.TRANSTYPE = mstrDocType
            ObjPacklist.INST_ID = dgrdOrd.Rows(0).Cells("INST_ID").Value
            ' Reads the first row of the first table of DsInvoiceAllocate, so ValidateStopSupply
            ' must have filled it; otherwise the indexer throws and the catch block shows the
            ' message.
            ObjPacklist.ReasonCodeTag = DsInvoiceAllocate.Tables(0).Rows(0).Item("LOB_ID")
            ObjPacklist.BlnFreeValueLimit = blnFreeValueFlag

            ' Copies the grid's DataTable so the limit checks work on a detached snapshot; the
            ' DataSource must be a DataTable or the cast throws.
            DtOrders = CType(dgrdOrd.DataSource, DataTable).Copy
            DsOrders.Tables.Add(DtOrders)

            ' Checking whether product level approval at free value limit data 

            If UCase(gstrApprovalMandatoryFreeLimit) = "TRUE" Then

                ' The product-level check is made only when the first grid row carries an
                ' institution ID that is neither empty nor the literal text "NULL".
                If ObjPacklist.INST_ID <> "" And ObjPacklist.INST_ID <> "NULL" Then

                    ' Product-level free value check for the order's first DOC_ID; afterwards the
                    ' code reads blnFreeValueFlag, errType and ObjPacklist.ErrorMessage to decide
                    ' what to do.
                    objbspacklist.StopSupply_FreeValueLimit(DsOrders, gStrLOBCode, CmbOrderAccCode.SelectedValue, gStrLocCode, dgrdOrd.Rows(0).Cells("DOC_ID").Value, gStrCompCode, gStrLoginDate, gstrUserId, ObjPacklist, String.Empty, blnFreeValueFlag, dblNetAmount, dblOtherExpenses, errType, dblTotAmount, gStrLOBYear)

                    ObjPacklist.StrSOID = dgrdOrd.Rows(0).Cells("DOC_ID").Value
                    ' This flag is the one tested before ExecuteOrder, so a True here blocks
                    ' execution even when the later checks pass.
                    ObjPacklist.BlnFreeValueLimit = blnFreeValueFlag

                    If ObjPacklist.ErrorMessage <> "" Then

                        ' errType 1 or 2 only informs: a message containing "Rejected" is shown as
                        ' critical, any other as information, and processing then continues to the
                        ' territory check and packing-list build.
                        If (errType = 1) Or (errType = 2) Then
                            If ObjPacklist.ErrorMessage.Contains("Rejected") Then
                                MsgBox(ObjPacklist.ErrorMessage, vbCritical)
                            Else
                                MsgBox(ObjPacklist.ErrorMessage, vbInformation)
                            End If
                        Else

                            ' For other error types the user decides: Yes raises an approval
                            ' request of type "6" and carries on; No clears the message and
                            ' abandons the click before the packing list is built.
                            If MsgBox(ObjPacklist.ErrorMessage, MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                                objbspacklist.SendForApproval(gStrLOBCode, CmbOrderAccCode.SelectedValue, dgrdOrd.Rows(0).Cells("DOC_ID").Value, "6", "Non-Budgeted Free Value Limit", "", "", "", gStrLocCode, gStrCompCode, gStrLoginDate, gstrUserId, dblNetAmount, dblOtherExpenses, dblTotAmount, String.Empty, dgrdOrd.Rows(0).Cells("DOC_ID").Value)
                            Else
                                ObjPacklist.ErrorMessage = ""
                                Exit Sub
                            End If

                        End If
                    End If

                End If

            End If

            ' Checking whether Territoy   level approval for free value limit data 

            If UCase(gstrApprovalMandatoryTerritoryFreeLimit) = "TRUE" Then
                ' Territory-level check with the same arguments as the product-level one; it runs
                ' whether or not an institution ID is present, and it reuses errType and the
                ' amount variables.
                objbspacklist.StopSupply_TerritoryFreeValueLimit(DsOrders, gStrLOBCode, CmbOrderAccCode.SelectedValue, gStrLocCode, dgrdOrd.Rows(0).Cells("DOC_ID").Value, gStrCompCode, gStrLoginDate, gstrUserId, ObjPacklist, String.Empty, blnFreeValueFlag, dblNetAmount, dblOtherExpenses, errType, dblTotAmount, gStrLOBYear)

                ObjPacklist.StrSOID = dgrdOrd.Rows(0).Cells("DOC_ID").Value
                ' Stored in a separate flag; the execution condition further down tests only
                ' BlnFreeValueLimit, not this one.
                ObjPacklist.BlnTerritoryFreeValueLimit = blnFreeValueFlag

                If ObjPacklist.ErrorMessage <> "" Then

                    ' Same handling as the product-level branch: type 1 or 2 shows the message and
                    ' continues, and any other type asks whether to send an approval request.
                    If (errType = 1) Or (errType = 2) Then
                        If ObjPacklist.ErrorMessage.Contains("Rejected") Then
                            MsgBox(ObjPacklist.ErrorMessage, vbCritical)
                        Else
                            MsgBox(ObjPacklist.ErrorMessage, vbInformation)
                        End If
                    Else
                        If MsgBox(ObjPacklist.ErrorMessage, MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                            ' Territory approval requests go out as type "7"; as with type "6",
                            ' execution below still depends on the other conditions.
                            objbspacklist.SendForApproval(gStrLOBCode, CmbOrderAccCode.SelectedValue, dgrdOrd.Rows(0).Cells("DOC_ID").Value, "7", "Non-Budgeted Territory Free Value Limit", "", "", "", gStrLocCode, gStrCompCode, gStrLoginDate, gstrUserId, dblNetAmount, dblOtherExpenses, dblTotAmount, String.Empty, dgrdOrd.Rows(0).Cells("DOC_ID").Value)
                        Else
                            ObjPacklist.ErrorMessage = ""
                            Exit Sub
                        End If
                    End If
                End If

            End If

            ' Must run before InsertDS_FlxOrd: FlxOrd was created empty, so "Details" becomes its
            ' Tables(0), the table that InsertDS_FlxOrd writes into.
            GetDataSet(ObjPacklist.FlxOrd)

            With ObjLoginData
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With

            ' Fills the Details table with one row per grid row, so FlxOrd holds the full
            ' packing-list data before the free-product scheme processing.
            InsertDS_FlxOrd(ObjPacklist.FlxOrd)

            ' Checking the available quantity of the free products
            ProductToProductScheme(ObjPacklist, ObjLoginData, gstrFilePath_IbisParameter)
            ' The free-product details are read from ObjFrmInvoiceFreeProduct after the scheme
            ' step; when present, stock for those products is checked before anything is executed.
            If ObjFrmInvoiceFreeProduct.dsFreeProductDetails IsNot Nothing Then
                If (checkForAvlQty(ObjFrmInvoiceFreeProduct.dsFreeProductDetails, ObjLoginData, strStockID) = False) Then
                    ' On a shortage the text returned in strStockID is stored as the error message
                    ' and the click ends, so the pending list is not refreshed and the controls
                    ' are not reset.
                    ObjPacklist.ErrorMessage = strStockID
                    Exit Sub
                End If
            End If
            ' Execution needs all three: stop-supply validation passed, the free-product step
            ' allows conversion to a packing list, and no product-level free value limit was
            ' flagged. And evaluates every operand, so the form's flag is read even when
            ' blStopSupply is False.
            If blStopSupply And ObjFrmInvoiceFreeProduct.blnConvertToPacklist And ObjPacklist.BlnFreeValueLimit = False Then
                ExecuteOrder(DsInvoiceAllocate, ObjFrmInvoiceFreeProduct.dsFreeProductDetails)
            ElseIf Not ObjFrmInvoiceFreeProduct.blnConvertToPacklist Then
            End If
            ' Runs whether or not the order was executed (as long as no earlier Exit Sub was
            ' taken): it refreshes the pending accounts and clears the non-saleable box and
            ' reason.
            FillPendingOrdAccounts()
            ChkNonSaleableSTN.Checked = False
            cmbReason.SelectedIndex = -1
        Catch ex As Exception
            ' Turns two known failures into guidance to reload the order: a batch already
            ' allocated (the CK_SndBatch_4 constraint) and a changed available quantity. Any other
            ' exception text is shown as it is.
            If ex.Message.Contains("CK_SndBatch_4") Then
                MsgBox("Cannot Execute this Order." & vbCrLf & "One or more batch selected has already been allocated." & vbCrLf & "Please click on the view button to view the order again")
            ElseIf ex.Message.Contains("Change In Available Quantity") Then
                MsgBox("Cannot Execute this Order." & vbCrLf & "There is a change in available quantity for one or more allocated batches ." & vbCrLf & "Please click on the view button to view the order again")
            Else
                MsgBox(ex.Message)
            End If

        End Try

        ' Reached after normal completion or a caught exception, but skipped by every Exit Sub
        ' inside the Try.
        DtStopSupply = Nothing
        DtLob1 = Nothing
        ObjOrder = Nothing
        DsInvoiceAllocate = Nothing
    End Sub
#End Region

#Region "Stop Supply data table"
    'Function to add the details table with its columns to a DataSet
    Public Function GetDataSet(ByVal gridDS As DataSet) As DataSet
        ' Adds a table named "Details" to the given DataSet; if a table with that name already
        ' exists, Tables.Add throws and the error is rethrown as an ApplicationException, so call
        ' it once per DataSet.
        Try
            ' String columns default to "", the two date columns to DBNull and the numeric columns
            ' to 0, so columns that InsertDS_FlxOrd never sets still get those values.
            Dim gridTable As DataTable = gridDS.Tables.Add("Details")

            gridTable.Columns.Add("FirstCol", Type.GetType("System.String"))
            gridTable.Columns("FirstCol").DefaultValue = ""

            gridTable.Columns.Add("Com_Doc_ID", Type.GetType("System.String"))
            gridTable.Columns("Com_Doc_ID").DefaultValue = ""

            gridTable.Columns.Add("DocId", Type.GetType("System.String"))
            gridTable.Columns("DocId").DefaultValue = ""

            gridTable.Columns.Add("LobId", Type.GetType("System.String"))
            gridTable.Columns("LobId").DefaultValue = ""

            gridTable.Columns.Add("LobName", Type.GetType("System.String"))
            gridTable.Columns("LobName").DefaultValue = ""

            gridTable.Columns.Add("ProdId", Type.GetType("System.String"))
            gridTable.Columns("ProdId").DefaultValue = ""

            gridTable.Columns.Add("freeProdID", Type.GetType("System.String"))
            gridTable.Columns("freeProdID").DefaultValue = ""

            gridTable.Columns.Add("ProdCode", Type.GetType("System.String"))
            gridTable.Columns("ProdCode").DefaultValue = ""

            gridTable.Columns.Add("ProdName", Type.GetType("System.String"))
            gridTable.Columns("ProdName").DefaultValue = ""

            gridTable.Columns.Add("BatchId", Type.GetType("System.String"))
            gridTable.Columns("BatchId").DefaultValue = ""

            gridTable.Columns.Add("UOM", Type.GetType("System.String"))
            gridTable.Columns("UOM").DefaultValue = ""

            gridTable.Columns.Add("MfgDate", Type.GetType("System.DateTime"))
            gridTable.Columns("MfgDate").DefaultValue = DBNull.Value

            gridTable.Columns.Add("ExpDate", Type.GetType("System.DateTime"))
            gridTable.Columns("ExpDate").DefaultValue = DBNull.Value

            gridTable.Columns.Add("ExpDateNew", Type.GetType("System.String"))
            gridTable.Columns("ExpDateNew").DefaultValue = ""

            gridTable.Columns.Add("DelDate", Type.GetType("System.String"))
            gridTable.Columns("DelDate").DefaultValue = ""

            gridTable.Columns.Add("MRP", Type.GetType("System.String"))
            gridTable.Columns("MRP").DefaultValue = ""

            gridTable.Columns.Add("Rate", Type.GetType("System.String"))
            gridTable.Columns("Rate").DefaultValue = ""

            gridTable.Columns.Add("Rate1", Type.GetType("System.String"))
            gridTable.Columns("Rate1").DefaultValue = ""

            ' The quantity columns are numeric, so grid cell values assigned to them must convert
            ' to a number or Rows.Add and the assignment raise an error.
            gridTable.Columns.Add("OrdQty", Type.GetType("System.Double"))
            gridTable.Columns("OrdQty").DefaultValue = 0

            gridTable.Columns.Add("OrdRefQty", Type.GetType("System.Double"))
            gridTable.Columns("OrdRefQty").DefaultValue = 0

            gridTable.Columns.Add("AvlQty", Type.GetType(" System.Double"))
            gridTable.Columns("AvlQty").DefaultValue = 0

            ' FreeQty, FREEProdQty and ToTAlocQty are Int32, so fractional values from the grid
            ' are converted on assignment.
            gridTable.Columns.Add("FreeQty", Type.GetType("System.Int32"))
            gridTable.Columns("FreeQty").DefaultValue = 0

            gridTable.Columns.Add("FREEProdQty", Type.GetType("System.Int32"))
            gridTable.Columns("FREEProdQty").DefaultValue = 0

            ' The allocated quantity is held as text, unlike the other quantity columns.
            gridTable.Columns.Add("AlocQty", Type.GetType("System.String"))
            gridTable.Columns("AlocQty").DefaultValue = ""

            gridTable.Columns.Add("ToTAlocQty", Type.GetType("System.Int32"))
            gridTable.Columns("ToTAlocQty").DefaultValue = 0

            gridTable.Columns.Add("GracePeriod", Type.GetType("System.String"))
            gridTable.Columns("GracePeriod").DefaultValue = ""

            gridTable.Columns.Add("DiscRate", Type.GetType("System.String"))
            gridTable.Columns("DiscRate").DefaultValue = ""

            gridTable.Columns.Add("DiscPrice", Type.GetType("System.String"))
            gridTable.Columns("DiscPrice").DefaultValue = ""

            gridTable.Columns.Add("InstSpPrice", Type.GetType("System.String"))
            gridTable.Columns("InstSpPrice").DefaultValue = ""

            gridTable.Columns.Add("isNearExpiry", Type.GetType("System.String"))
            gridTable.Columns("isNearExpiry").DefaultValue = ""

            gridTable.Columns.Add("SchemeSpPrice", Type.GetType("System.String"))
            gridTable.Columns("SchemeSpPrice").DefaultValue = ""

            gridTable.Columns.Add("SchemeNo", Type.GetType("System.String"))
            gridTable.Columns("SchemeNo").DefaultValue = ""

            gridTable.Columns.Add("SchemeType", Type.GetType("System.String"))
            gridTable.Columns("SchemeType").DefaultValue = ""

            gridTable.Columns.Add("UCP", Type.GetType("System.String"))
            gridTable.Columns("UCP").DefaultValue = ""

            gridTable.Columns.Add("ISUCP", Type.GetType("System.String"))
            gridTable.Columns("ISUCP").DefaultValue = ""


            gridTable.Columns.Add("TaxRate", Type.GetType("System.String"))
            gridTable.Columns("TaxRate").DefaultValue = ""

            gridTable.Columns.Add("OctRate", Type.GetType("System.String"))
            gridTable.Columns("OctRate").DefaultValue = ""

            gridTable.Columns.Add("ISTpg", Type.GetType("System.String"))
            gridTable.Columns("ISTpg").DefaultValue = ""

            gridTable.Columns.Add("Rate2", Type.GetType("System.String"))
            gridTable.Columns("Rate2").DefaultValue = ""


            gridTable.Columns.Add("Rate3", Type.GetType("System.String"))
            gridTable.Columns("Rate3").DefaultValue = ""

            gridTable.Columns.Add("Rate4", Type.GetType("System.String"))
            gridTable.Columns("Rate4").DefaultValue = ""

            gridTable.Columns.Add("Rate5", Type.GetType("System.String"))
            gridTable.Columns("Rate5").DefaultValue = ""

            gridTable.Columns.Add("Rate6", Type.GetType("System.String"))
            gridTable.Columns("Rate6").DefaultValue = ""

            gridTable.Columns.Add("Rate7", Type.GetType("System.String"))
            gridTable.Columns("Rate7").DefaultValue = ""

            gridTable.Columns.Add("Rate8", Type.GetType("System.String"))
            gridTable.Columns("Rate8").DefaultValue = ""

            gridTable.Columns.Add("Rate9", Type.GetType("System.String"))
            gridTable.Columns("Rate9").DefaultValue = ""

            gridTable.Columns.Add("NRP", Type.GetType("System.String"))
            gridTable.Columns("NRP").DefaultValue = ""

            gridTable.Columns.Add("UED", Type.GetType("System.String"))
            gridTable.Columns("UED").DefaultValue = ""

            gridTable.Columns.Add("TRF", Type.GetType("System.String"))
            gridTable.Columns("TRF").DefaultValue = ""

            gridTable.Columns.Add("IfNearExpAll", Type.GetType("System.String"))
            gridTable.Columns("IfNearExpAll").DefaultValue = ""

            gridTable.Columns.Add("stnFreeQty", Type.GetType("System.Int32"))
            gridTable.Columns("stnFreeQty").DefaultValue = 0

            gridTable.Columns.Add("IfSpPrice", Type.GetType("System.String"))
            gridTable.Columns("IfSpPrice").DefaultValue = ""

            gridTable.Columns.Add("STCK_MARGIN", Type.GetType("System.Int32"))
            gridTable.Columns("STCK_MARGIN").DefaultValue = 0

            gridTable.Columns.Add("SP_DISC", Type.GetType("System.String"))
            ' The numeric default 0 is converted to the column's String type, so new rows hold "0"
            ' rather than "".
            gridTable.Columns("SP_DISC").DefaultValue = 0

            ' The last column has no default, so rows that do not set it hold DBNull.
            gridTable.Columns.Add("Seq_Id", Type.GetType("System.String"))
        Catch myexp As Exception
            ' Wraps any failure with the form's type name and the failing method name, losing the
            ' original exception type.
            Throw New ApplicationException(myexp.Message & vbNewLine & TypeName(Me) & ":" & myexp.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Appends one Details row per grid row, in grid order, to Tables(0) of the given DataSet; the
    ''' table must already have the GetDataSet columns.
    ''' </summary>
    Private Function InsertDS_FlxOrd(ByVal dstdata As DataSet, Optional ByVal StrCallFrm As String = "")
        Dim Xrow As DataRow
        Try
            For i As Integer = 0 To dgrdOrd.RowCount - 1
                Dim dr As DataGridViewRow = CType(dgrdOrd.Rows(i), DataGridViewRow)

                ' Column names here differ in case from GetDataSet ("LOBID" against "LobId",
                ' "TotAlocQty" against "ToTAlocQty"); DataRow lookups still match them because
                ' column names are found case-insensitively when there is no exact match.
                Xrow = dstdata.Tables(0).NewRow()
                ' Com_Doc_ID and DocID both take the grid's DOC_ID, so every row carries the
                ' order's document number twice.
                Xrow("Com_Doc_ID") = dr.Cells("DOC_ID").Value
                Xrow("DocID") = dr.Cells("DOC_ID").Value
                Xrow("LOBID") = dr.Cells("LOB_ID").Value
                Xrow("LOBName") = dr.Cells("LOB_NAME").Value
                Xrow("ProdID") = dr.Cells("PROD_ID").Value
                Xrow("freeProdID") = dr.Cells("FREEPROD_ID").Value
                Xrow("ProdCODE") = dr.Cells("PROD_CODE").Value
                Xrow("ProdName") = dr.Cells("PROD_NAME").Value
                Xrow("BatchID") = dr.Cells("BATCH_ID").Value
                ' Date cells must hold DateTime or DBNull values, since MfgDate and ExpDate are
                ' DateTime columns.
                Xrow("MfgDate") = dr.Cells("MFG_DATE").Value
                Xrow("ExpDate") = dr.Cells("EXP_DATE").Value
                Xrow("MRP") = dr.Cells("MRP").Value
                Xrow("Rate") = dr.Cells("RATE").Value
                ' Rate1 is taken from the grid's PTR column, not from a rate column.
                Xrow("Rate1") = dr.Cells("PTR").Value
                Xrow("OrdQty") = dr.Cells("ORD_QTY").Value
                Xrow("OrdRefQty") = dr.Cells("ORD_REF_QTY").Value
                Xrow("AvlQty") = dr.Cells("AVL_QTY").Value
                Xrow("FreeQty") = dr.Cells("ALLOC_FREE_QTY").Value
                Xrow("FREEProdQty") = dr.Cells("FREEPROD_QTY").Value
                Xrow("AlocQty") = dr.Cells("ALLOC_QTY").Value
                Xrow("TotAlocQty") = dr.Cells("TOTAL_ALLOC_QTY").Value
                Xrow("GracePeriod") = dr.Cells("GRACE_PERIOD").Value
                Xrow("DiscRate") = dr.Cells("DISC_RATE").Value
                Xrow("InstSpPrice") = dr.Cells("INST_SP_PRICE").Value
                Xrow("isNearExpiry") = dr.Cells("NEAR_EXP").Value
                Xrow("SchemeSpPrice") = dr.Cells("SCHEME_SP_PRICE").Value
                Xrow("SchemeNo") = dr.Cells("SCHEME_NO").Value
                Xrow("SchemeType") = dr.Cells("SCHEME_TYPE").Value
                ' The UCP column receives the grid's ISUCP flag, while the ISUCP column itself
                ' keeps its default of "".
                Xrow("UCP") = dr.Cells("ISUCP").Value

                ' The tax, octroi and extra rate columns are string-typed, so these zeros are
                ' stored as "0" rather than read from the grid.
                Xrow("TaxRate") = 0
                Xrow("OctRate") = 0
                Xrow("ISTpg") = 0
                Xrow("Rate2") = 0
                Xrow("Rate3") = 0
                Xrow("Rate4") = 0
                Xrow("Rate5") = 0
                Xrow("Rate6") = 0
                Xrow("Rate7") = 0
                Xrow("Rate8") = 0
                Xrow("Rate9") = 0

                Xrow("UED") = dr.Cells("UED").Value
                Xrow("TRF") = 0
                ' Rows are added one at a time, so if a later grid row fails the earlier rows stay
                ' in the table when the exception is rethrown.
                dstdata.Tables(0).Rows.Add(Xrow)
            Next

            ' Returns the same DataSet it was given; the caller relies on the rows being added to
            ' that object, not on the return value.
            Return dstdata

        Catch myexp As Exception
            Throw New ApplicationException(myexp.Message & vbNewLine & TypeName(Me) & ":" & myexp.TargetSite.Name)
        End Try
    End Function

#End Region
End Class
