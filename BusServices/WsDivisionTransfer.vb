Namespace WsDivisionTransfer

    ''' <summary>
    ''' Division transfer: batches of one team (division) at the location pass to the current team. A
    ''' transfer is a SndDocument row (DOC_TYPE DVTR, ORDER_NO the source team), its lines in
    ''' SndDocDetail; the quantity leaves the source team and enters the current one in SndStockLedger,
    ''' and a batch whose whole quantity moved (SndBatch.LOB_ID) then belongs to the current team.
    ''' </summary>
    Partial Public Class WsDivisionTransfer

        ''' <summary>The company's teams other than the current one (LOB_ID, LOB_NAME).</summary>
        Public Function GetLOB(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                Return Db.GetDataSet("LOB", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? AND LOB_ID <> ? ORDER BY LOB_NAME", strCompId, strCompId, strLobId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The products with stock in the source team's batches at the location (PROD_ID, PROD_CODE, PROD_NAME, BATCH_ITEM).</summary>
        Public Function GetProducts(ByVal strCompId As String, ByVal strLocId As String, ByVal strSourceLob As String, ByVal strLobId As String) As DataSet
            Try
                Return Db.GetDataSet("Products", "SELECT P.PROD_ID, P.PROD_CODE, P.PROD_NAME, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM FROM SndHoProduct P " & _
                    "WHERE EXISTS (SELECT 1 FROM SndBatch B WHERE B.PROD_ID = P.PROD_ID AND B.LOC_ID = ? AND B.LOB_ID = ? AND IFNULL(B.QTY, 0) > 0) ORDER BY P.PROD_NAME", strLocId, strSourceLob)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>A product's batches of the source team with their free quantity (BATCH_ID, AVL_QTY).</summary>
        Public Function GetBatches(ByVal strCompId As String, ByVal strLocId As String, ByVal strSourceLob As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("Batches", "SELECT BATCH_ID, IFNULL(QTY, 0) - IFNULL(HOLD_QTY, 0) AS AVL_QTY FROM SndBatch WHERE LOC_ID = ? AND LOB_ID = ? AND PROD_ID = ? AND IFNULL(QTY, 0) - IFNULL(HOLD_QTY, 0) > 0 ORDER BY BATCH_ID", _
                    strLocId, strSourceLob, strProdId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The product's quantity still to be allocated on the current team's pending sales orders (ORDQTY, FREEQTY).</summary>
        Public Function GetOrderDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("Orders", "SELECT IFNULL(SUM(D.QTY - IFNULL(D.ALLOCATED_QTY, 0)), 0) AS ORDQTY, IFNULL(SUM(D.FREE_QTY), 0) AS FREEQTY FROM SndSOD D " & _
                    "INNER JOIN SndSalesOrder S ON S.COMP_DOC_ID = D.COMP_DOC_ID WHERE S.LOC_ID = ? AND S.LOB_ID = ? AND D.PROD_ID = ? AND IFNULL(S.SO_STATUS, 'P') = 'P'", strLocId, strLobId, strProdId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The lines (table Details: PROD_ID, BATCH_ID) that may not move, in four tables of PROD_NAME,
        ''' BATCH_ID: ProductInBatch (the batch is on hold), ProductInRGA (none kept here),
        ''' ProductInSAM (in a stock adjustment entry awaiting approval), ProductInGRN (none kept here).
        ''' </summary>
        Public Function GetProductStock(ByVal strCompId As String, ByVal strLocId As String, ByVal strSourceLob As String, ByVal dsDetails As DataSet) As DataSet
            Try
                Dim ds As New DataSet
                For Each strTable As String In New String() {"ProductInBatch", "ProductInRGA", "ProductInSAM", "ProductInGRN"}
                    Dim dt As DataTable = ds.Tables.Add(strTable)
                    dt.Columns.Add("PROD_NAME", GetType(String))
                    dt.Columns.Add("BATCH_ID", GetType(String))
                Next
                For Each dr As DataRow In dsDetails.Tables(0).Rows
                    Dim strProd As String = dr("PROD_ID").ToString, strBatch As String = dr("BATCH_ID").ToString
                    If CInt(Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND (IFNULL(BATCH_HOLD, 'N') = 'Y' OR IFNULL(HOLD_QTY, 0) > 0)", strLocId, strProd, strBatch)) > 0 Then
                        ds.Tables("ProductInBatch").Rows.Add(dr("PROD_NAME"), strBatch)
                    End If
                    If CInt(Db.Scalar("SELECT COUNT(*) FROM SndSamDetail D INNER JOIN SndSamHeader H ON H.DOC_ID = D.DOC_ID WHERE H.LOC_ID = ? AND H.IS_ENTRY = 'Y' AND H.STATUS = 'P' AND D.PROD_ID = ? AND D.BATCH_ID = ?", strLocId, strProd, strBatch)) > 0 Then
                        ds.Tables("ProductInSAM").Rows.Add(dr("PROD_NAME"), strBatch)
                    End If
                Next
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Posts the transfer; returns the message the form shows.</summary>
        Public Function Insert(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strSourceLob As String, ByVal strYear As String, ByVal strUserId As String, _
                               ByVal strLoginDate As String, ByVal dsDetails As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
            Try
                Dim strDocNo As String = ""
                Dim dtDate As Date = bsBilling.LoginDate(strLoginDate)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim strDocId As String = bsBilling.NewDocument(cn, strCompId, strLocId, strLobId, "DVTR", "DT", dtDate, "", 0, strSourceLob, "Division transfer from " & strSourceLob, strUserId, strDocNo)
                        Dim intLine As Integer = 0
                        For Each dr As DataRow In dsDetails.Tables(0).Rows
                            Dim strProd As String = dr("PROD_ID").ToString, strBatch As String = dr("BATCH_ID").ToString
                            Dim dblQty As Double = Val(dr("TRANSFER_QTY").ToString)
                            Dim dblAvl As Double = Val(bsBatchMaster.Nz(Db.Scalar(cn, "SELECT IFNULL(QTY, 0) - IFNULL(HOLD_QTY, 0) FROM SndBatch WHERE LOC_ID = ? AND LOB_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strSourceLob, strProd, strBatch), 0).ToString)
                            If dblQty > dblAvl Then Throw New ApplicationException("Transfer Qty of " & dr("PROD_NAME").ToString & " batch " & strBatch & " is more than the available " & dblAvl)
                            intLine += 1
                            Db.Execute(cn, "INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?)", strDocId, intLine, strProd, strBatch, dblQty)
                            Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strSourceLob, strLocId, strDocId, dtDate, strProd, strBatch, -dblQty)
                            Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strLobId, strLocId, strDocId, dtDate, strProd, strBatch, dblQty)
                            ' A batch row is one a location (SndBatch's key has no team): it passes to the
                            ' current team once its whole quantity has moved.
                            Db.Execute(cn, "UPDATE SndBatch SET LOB_ID = ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND IFNULL(QTY, 0) <= ?", strLobId, strLocId, strProd, strBatch, dblQty)
                            Db.Execute(cn, "UPDATE SndBatchRate SET LOB_ID = ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND EXISTS (SELECT 1 FROM SndBatch B WHERE B.LOC_ID = SndBatchRate.LOC_ID AND B.PROD_ID = SndBatchRate.PROD_ID AND B.BATCH_ID = SndBatchRate.BATCH_ID AND B.LOB_ID = ?)", strLobId, strLocId, strProd, strBatch, strLobId)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Division Transfer No. " & strDocNo & " Generated"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
