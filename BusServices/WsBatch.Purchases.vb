Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>
        ''' Creates a batch of a product at the location with its dates, taking the prices of the
        ''' product's latest batch there. False (with the reason) when the batch exists already.
        ''' </summary>
        Public Function Insert_Batch(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strToLocId As String, ByVal strBatchId As String, ByVal strStateId As String, ByVal strExpDate As String, ByVal strMfgDate As String, ByVal strUserId As String, ByVal objLoginDate As Object, ByRef strErrorMessage As String) As Boolean
            Try
                If Trim(strBatchId) = "" Then
                    strErrorMessage = "Enter the batch"
                    Return False
                End If
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strToLocId, strProdId, strBatchId)) > 0 Then
                            strErrorMessage = "Batch " & strBatchId & " already exists"
                            Return False
                        End If
                        Dim strFrom As String = bsPurchaseGrn.LatestBatch(strToLocId, strProdId, strBatchId)
                        Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", _
                            strCompId, strLobId, strToLocId, strProdId, strBatchId, bsBatchMaster.ToDate(strMfgDate), bsBatchMaster.ToDate(strExpDate), strUserId, Now)
                        Db.Execute(cn, "INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, USER_ID, LOG_DATE) " & _
                            "SELECT COM_ID, LOB_ID, LOC_ID, PROD_ID, ?, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, ?, ? FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                            strBatchId, strUserId, Now, strToLocId, strProdId, strFrom)
                        tx.Commit()
                    End Using
                End Using
                strErrorMessage = "Batch " & strBatchId & " Created Successfully"
                Return True
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The batches of a product at the location with their stock and the prices for the state
        ''' (table Batch: BATCH_ID, PROD_ID, MFG_DATE, EXP_DATE, QTY, MRP, NRP, TRF, RATE1…); held
        ''' batches only when blnHold, batches without stock only when blnZeroStock.
        ''' </summary>
        Public Function GetBatchesQtyRate(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strUCP As String, ByVal strStateId As String, ByVal blnHold As Boolean, ByVal blnZeroStock As Boolean) As DataSet
            Try
                Return Db.GetDataSet("Batch", "SELECT B.BATCH_ID, B.PROD_ID, B.MFG_DATE, B.EXP_DATE, IFNULL(B.QTY, 0) AS QTY, IFNULL(B.BATCH_HOLD, 'N') AS BATCH_HOLD, " & _
                    "R.MRP, R.UED, R.NRP, R.TRF, R.RATE1, R.RATE2, R.RATE3, R.RATE4, R.RATE5, R.RATE6, R.RATE7, R.RATE8, R.RATE9 FROM SndBatch B " & _
                    "LEFT JOIN SndBatchRate R ON R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID AND R.STATE_ID = ? " & _
                    "WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND B.BATCH_ID LIKE ? AND (? OR IFNULL(B.BATCH_HOLD, 'N') <> 'Y') AND (? OR IFNULL(B.QTY, 0) > 0) ORDER BY B.EXP_DATE", _
                    strStateId, strLocId, strProdId, strBatchId, If(blnHold, 1, 0), If(blnZeroStock, 1, 0))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
