Namespace WsBatchHold

    ''' <summary>Location-wise batch holds: a batch held or released at one chosen location (SndBatch.BATCH_HOLD).</summary>
    Partial Public Class WsBatchHold

        ''' <summary>The locations (table Location: LOC_ID, LOC_NAME).</summary>
        Public Function GetLocation() As DataSet
            Try
                Return Db.GetDataSet("Location", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation ORDER BY LOC_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The batches of the product at the location (table Batch: BATCH_ID, BATCH_HOLD) and the
        ''' latest location-wise remark there (BatchDetails: REMARKS).
        ''' </summary>
        Public Function GetBatchesLocwise(ByVal strCompId As String, ByVal strProdId As String, ByVal strLocId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Batch", "SELECT BATCH_ID, IFNULL(BATCH_HOLD, 'N') AS BATCH_HOLD FROM SndBatch WHERE COM_ID = ? AND PROD_ID = ? AND LOC_ID = ? ORDER BY BATCH_ID", _
                    strCompId, strProdId, If(strLocId, ""))
                Return bsBatchHold.AddRemarks(ds, strCompId, strProdId, "L", If(strLocId, ""))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Holds and releases the marked batches (GLOBAL_HOLD = Y) at each row's LOC_ID. Returns the message the screen shows.</summary>
        Public Function Update_Hold_Release_Locwise(ByVal strProdId As String, ByVal strCompId As String, ByVal dsHold As DataSet, ByVal dsRelease As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strRemarks As String, ByVal strUserId As String, ByVal strIPAddress As String, ByVal strSystemName As String) As String
            Try
                Return bsBatchHold.HoldFlags(strProdId, strCompId, "", "L", dsHold, dsRelease, strCurrency, strExchangeRate, strRemarks, strUserId, strIPAddress, strSystemName)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
