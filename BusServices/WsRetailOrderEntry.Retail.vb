Namespace WsRetailOrderEntry

    ''' <summary>
    ''' Retail sales (FrmRetailOrderEntry): the products a bar code is scanned against, the billing
    ''' elements of the location, and the sale itself, saved as an invoice (SndDocument IN, sub type
    ''' RS) through bsPackList.PostDocument.
    ''' </summary>
    Partial Public Class WsRetailOrderEntry

        ''' <summary>
        ''' The active products (bsOrderEntry.GetHoProdMasters) with what a retail scan needs:
        ''' BAR_CODE, LTAX_RATE (the location's rate in SndHoProductTax, 0 when none), TAXOnMRP (Y/N),
        ''' TAX1 (surcharge %) and TAX2 (TOT %); and table ColorCode (CODE, Name) from SndHoColorCode.
        ''' </summary>
        Public Function GetHoProdMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strCatCode As String, ByVal strLoginLocId As String) As DataSet
            Try
                Dim ds As DataSet = New bsOrderEntry().GetHoProdMasters(strLobId, strLocId, strCompId, strCatCode, strLoginLocId)
                Dim dt As DataTable = ds.Tables(0)
                dt.Columns.Add("BAR_CODE", GetType(String))
                dt.Columns.Add("LTAX_RATE", GetType(Double))
                dt.Columns.Add("TAXOnMRP", GetType(String))
                dt.Columns.Add("TAX1", GetType(Double))
                dt.Columns.Add("TAX2", GetType(Double))
                Dim dsRetail As DataSet = Db.GetDataSet("RETAIL", "SELECT P.PROD_ID, IFNULL(P.BAR_CODE, '') AS BAR_CODE, IFNULL(P.TAX_ON_MRP, 'N') AS TAX_ON_MRP, " & _
                    "IFNULL(P.SURCHG_PER, 0) AS SURCHG_PER, IFNULL(P.TOT_PER, 0) AS TOT_PER, " & _
                    "IFNULL((SELECT T.TAX_PER FROM SndHoProductTax T WHERE T.PROD_ID = P.PROD_ID AND T.LOC_ID = ? ORDER BY IFNULL(T.TAX_BASE, '') = '' DESC LIMIT 1), 0) AS LTAX_RATE " & _
                    "FROM SndHoProduct P", If(strLoginLocId = "", strLocId, strLoginLocId))
                Dim htRetail As New Hashtable
                For Each dr As DataRow In dsRetail.Tables(0).Rows
                    htRetail(CStr(dr("PROD_ID"))) = dr
                Next
                For Each dr As DataRow In dt.Rows
                    Dim drRetail As DataRow = CType(htRetail(CStr(dr("PROD_ID"))), DataRow)
                    If drRetail Is Nothing Then Continue For
                    dr("BAR_CODE") = drRetail("BAR_CODE").ToString
                    dr("LTAX_RATE") = Val(drRetail("LTAX_RATE").ToString)
                    dr("TAXOnMRP") = drRetail("TAX_ON_MRP").ToString
                    dr("TAX1") = Val(drRetail("SURCHG_PER").ToString)
                    dr("TAX2") = Val(drRetail("TOT_PER").ToString)
                Next
                ds.AcceptChanges()
                Return Db.Fill(ds, "ColorCode", "SELECT CODE, NAME AS Name FROM SndHoColorCode ORDER BY CODE")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The billing elements of the location (SndHoLocElement) in the order they are worked out,
        ''' rounding (98) last: LOC_ID, ELE_ID, ELE_NAME, BASIS4CAL, EFFECT (A adds, L less),
        ''' ELE_POSITION, ROUNDING, ACC_ID, PRODUCT_DEPENDENT, and ELE_VALUE, BASED_ON, ELE_RATE (0),
        ''' which the caller fills.
        ''' </summary>
        Public Function GetElementInfo(ByVal strLocId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Elements", "SELECT LOC_ID, ELE_ID, ELE_NAME, BASIS4CAL, EFFECT, ELE_POSITION, IFNULL(ROUNDING, 'N') AS ROUNDING, " & _
                    "IFNULL(ACC_ID, '') AS ACC_ID, IFNULL(PRODUCT_DEPENDENT, 'N') AS PRODUCT_DEPENDENT FROM SndHoLocElement WHERE LOC_ID = ? " & _
                    "ORDER BY ELE_ID = '98', ELE_POSITION, ELE_ID", strLocId)
                With ds.Tables(0)
                    .Columns.Add("ELE_VALUE", GetType(Double)).DefaultValue = 0.0
                    .Columns.Add("BASED_ON", GetType(Double)).DefaultValue = 0.0
                    .Columns.Add("ELE_RATE", GetType(Double)).DefaultValue = 0.0
                    For Each dr As DataRow In .Rows
                        dr("ELE_VALUE") = 0.0 : dr("BASED_ON") = 0.0 : dr("ELE_RATE") = 0.0
                    Next
                End With
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves a retail sale as an invoice (DOC_TYPE IN, DOC_SUB_TYPE RS) for the customer of the
        ''' lines (ACC_ID; blank for a walk-in customer). dsLines holds one row a grid line (PROD_ID,
        ''' BATCH_ID, QTY including the free units, FREE_QTY, PRICE, DISC_RATE, TAX_RATE, NET_VAL the
        ''' document total); dsTaxes the form's element rows (ELE_ID, ELE_NAME, ELE_POSITION,
        ''' BASIS4CAL, EFFECT, ELE_RATE, BASED_ON, ELE_VALUE), saved as the document's elements with
        ''' the net value (element 20) added and the sales tax (11) also as tax rows; as on every
        ''' invoice, the rounding (the location's 98) is saved as element 10, and the location's net
        ''' amount before tax (10) is not saved. A line asking for more than the batch's free stock
        ''' stops the sale. Returns the message for the user; strDocId gets the invoice's id, whose
        ''' print rows are written for the DOS print.
        ''' </summary>
        Public Function InsertData(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYear As String, _
                                   ByVal dtLoginDate As Date, ByVal dsLines As DataSet, ByVal dsTaxes As DataSet, ByVal strUserId As String, _
                                   ByVal strCurrency As String, ByVal strExchangeRate As String, ByRef strDocId As String) As String
            Try
                Dim dtLines As DataTable = bsPackList.NewPostLines()
                Dim strAccId As String = ""
                Dim dblNet As Double = 0
                Dim objBatch As New bsBatch
                Dim strLocState As String = CStr(If(Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strLocId), ""))
                Dim htAsked As New Hashtable
                For Each dr As DataRow In dsLines.Tables(0).Rows
                    Dim dblQty As Double = Val(dr("QTY").ToString), dblFree As Double = Val(dr("FREE_QTY").ToString)
                    If dr("PROD_ID").ToString = "" OrElse dblQty <= 0 Then Continue For
                    If dr("ACC_ID").ToString <> "" Then strAccId = dr("ACC_ID").ToString
                    dblNet = Val(dr("NET_VAL").ToString)
                    Dim strKey As String = dr("PROD_ID").ToString & "|" & dr("BATCH_ID").ToString
                    htAsked(strKey) = CDbl(If(htAsked(strKey), 0.0)) + dblQty
                    Dim dsBatch As DataSet = objBatch.GetBatchesQtyRate(strLocId, "%", "%", dr("PROD_ID").ToString, dr("BATCH_ID").ToString, "", strLocState, False, False)
                    Dim dblAvl As Double = 0
                    If dsBatch.Tables(0).Rows.Count > 0 Then dblAvl = Val(dsBatch.Tables(0).Rows(0)("AVL_QTY").ToString)
                    If CDbl(htAsked(strKey)) > dblAvl Then
                        Return "Stock not available for " & dr("PROD_ID").ToString & " batch " & dr("BATCH_ID").ToString & " (available " & dblAvl & "). Sale not saved."
                    End If
                    ' The grid's QTY includes the free units; the invoice line bills QTY less FREE_QTY.
                    dtLines.Rows.Add(dr("PROD_ID").ToString, dr("BATCH_ID").ToString, dblQty - dblFree, dblFree, Val(dr("PRICE").ToString), Val(dr("DISC_RATE").ToString), Val(dr("TAX_RATE").ToString))
                Next
                If dtLines.Rows.Count = 0 Then Return "Please Enter Details"

                Dim dtEl As DataTable = bsBilling.NewElementTable()
                Dim dtTax As DataTable = bsBilling.NewTaxTable()
                If dsTaxes IsNot Nothing AndAlso dsTaxes.Tables.Count > 0 Then
                    For Each dr As DataRow In dsTaxes.Tables(0).Rows
                        Dim strEle As String = dr("ELE_ID").ToString
                        ' The location's net amount (10) is the value before tax, which an invoice keeps
                        ' as no element; its rounding (98) is saved as the invoice's rounding (10).
                        If strEle = "10" Then Continue For
                        dtEl.Rows.Add("", If(strEle = "98", bsBilling.EL_ROUNDING, strEle), dr("ELE_NAME").ToString, dr("ELE_POSITION").ToString, dr("BASIS4CAL").ToString, Val(dr("ELE_RATE").ToString), _
                            Math.Round(Val(dr("ELE_VALUE").ToString), 2), dr("EFFECT").ToString, "N", If(strEle = "98", Val(dr("ELE_VALUE").ToString), 0), dblNet, dblNet)
                        If strEle = "11" AndAlso Val(dr("ELE_VALUE").ToString) <> 0 Then
                            dtTax.Rows.Add(Math.Round(Val(dr("BASED_ON").ToString), 2), "", strEle, Val(dr("ELE_RATE").ToString), Math.Round(Val(dr("ELE_VALUE").ToString), 2), "GST", dr("ELE_RATE").ToString)
                        End If
                    Next
                End If
                dtEl.Rows.Add("", bsBilling.EL_NET, "NET VALUE", "100", "A", 0, dblNet, "", "N", 0, dblNet, dblNet)
                Dim dsElement As New DataSet, dsTax As New DataSet
                dsElement.Tables.Add(dtEl)
                dsTax.Tables.Add(dtTax)

                Dim objInfo As New WsPackList.fnaPackList
                Dim objLogin As New WsPackList.fnaLoginData
                objLogin.CompCode = strCompId : objLogin.LOB = strLobId : objLogin.LocCode = strLocId
                objLogin.LogDate = Format(dtLoginDate, "dd/MM/yyyy") : objLogin.LogYear = strYear : objLogin.UserId = strUserId
                Dim strMessage As String = bsPackList.PostDocument(objInfo, objLogin, "IN", "RS", strAccId, "", dtLines, dsElement, dsTax, Nothing)
                strDocId = CStr(Db.Scalar("SELECT DOC_ID FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = 'IN' AND DOC_NO = ?", strCompId, strLocId, Val(objInfo.DocId)))
                bsOrderProcess.RefreshPrintRows(strDocId)
                Return strMessage
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
