' Creates one new batch of a product at a target location inside a transaction. It rejects a blank
' or existing batch id, inserts the SndBatch row with zero quantity, and copies the rate rows of
' the batch that bsPurchaseGrn.LatestBatch names, so the new batch starts with those prices. The
' outcome reaches the caller through the Boolean and the ByRef message.
Namespace WsBatch

    Partial Public Class WsBatch

        ''' <summary>
        ''' Creates a batch of a product at the location with its dates, taking the prices of the
        ''' product's latest batch there. False (with the reason) when the batch exists already.
        ''' </summary>
        Public Function Insert_Batch(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strToLocId As String, ByVal strBatchId As String, ByVal strStateId As String, ByVal strExpDate As String, ByVal strMfgDate As String, ByVal strUserId As String, ByVal objLoginDate As Object, ByRef strErrorMessage As String) As Boolean
            Try
                ' VB's Trim returns "" for Nothing, so a missing id is rejected here too, before
                ' any connection is opened.
                If Trim(strBatchId) = "" Then
                    strErrorMessage = "Enter the batch"
                    Return False
                End If
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' Existence is checked at strToLocId, the location the rows are written
                        ' to. Returning here leaves the transaction uncommitted.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strToLocId, strProdId, strBatchId)) > 0 Then
                            strErrorMessage = "Batch " & strBatchId & " already exists"
                            Return False
                        End If
                        ' The source batch is chosen before the new SndBatch row is inserted.
                        Dim strFrom As String = bsPurchaseGrn.LatestBatch(strToLocId, strProdId, strBatchId)
                        Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", _
                            strCompId, strLobId, strToLocId, strProdId, strBatchId, bsBatchMaster.ToDate(strMfgDate), bsBatchMaster.ToDate(strExpDate), strUserId, Now)
                        ' Every state's rate row of the source batch is copied with the new id,
                        ' user and time. If the source has none, the batch is created without
                        ' rates.
                        Db.Execute(cn, "INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, USER_ID, LOG_DATE) " & _
                            "SELECT COM_ID, LOB_ID, LOC_ID, PROD_ID, ?, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, ?, ? FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                            strBatchId, strUserId, Now, strToLocId, strProdId, strFrom)
                        tx.Commit()
                    End Using
                End Using
                ' On success the ByRef message carries this text as well, so callers read it in
                ' both cases.
                strErrorMessage = "Batch " & strBatchId & " Created Successfully"
                Return True
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
