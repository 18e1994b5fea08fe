''' <summary>
''' Batch holds: whole batches held or released for every location (global) and quantities of a
''' batch held or released at one location (SndBatch.BATCH_HOLD, SndBatch.HOLD_QTY), each hold
''' or release written to SndBatchHold with its remark.
''' </summary>
Partial Public Class bsBatchHold

    ''' <summary>The active products (table Product: PROD_NAME, PROD_CODE, PROD_ID, LOB_ID).</summary>
    Public Function GetProducts() As DataSet
        Try
            Return Db.GetDataSet("Product", "SELECT PROD_NAME, PROD_CODE, PROD_ID, LOB_ID FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') <> 'N' ORDER BY PROD_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The batches of a product over all locations (table Batch: BATCH_ID, BATCH_HOLD, Y when the
    ''' batch is held at every location that has it) and the latest global remark (BatchDetails).
    ''' </summary>
    Public Function GetBatches(ByVal strCompId As String, ByVal strProdId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("Batch", "SELECT BATCH_ID, MIN(IFNULL(BATCH_HOLD, 'N')) AS BATCH_HOLD FROM SndBatch " & _
                "WHERE COM_ID = ? AND PROD_ID = ? GROUP BY BATCH_ID ORDER BY BATCH_ID", strCompId, strProdId)
            Return AddRemarks(ds, strCompId, strProdId, "G", "%")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds table BatchDetails (REMARKS) with the latest remark saved for the product in that mode.</summary>
    Friend Shared Function AddRemarks(ByVal ds As DataSet, ByVal strCompId As String, ByVal strProdId As String, ByVal strType As String, ByVal strLocId As String) As DataSet
        Return Db.Fill(ds, "BatchDetails", "SELECT IFNULL(REMARKS, '') AS REMARKS FROM SndBatchHold WHERE COM_ID = ? AND PROD_ID = ? AND HOLD_TYPE = ? AND LOC_ID LIKE ? " & _
            "ORDER BY LOG_DATE DESC, ROWID DESC LIMIT 1", strCompId, strProdId, strType, strLocId)
    End Function

    ''' <summary>
    ''' Holds (dsHold: BATCH, HoldQty) and releases (dsRelease: BATCH, RelQty) quantities of the
    ''' product's batches at the location; a hold may not pass the free stock, a release the held
    ''' quantity. Returns the message the screen shows.
    ''' </summary>
    Public Function Update_Hold_Release(ByVal strProdId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strLocState As String, ByVal strYear As String, ByVal dtmLoginDate As Date, ByVal strUserId As String, ByVal strBHoldRate As String, ByVal dsHold As DataSet, ByVal dsRelease As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strRemarks As String, ByVal strIPAddress As String, ByVal strSystemName As String) As String
        Try
            Dim intCount As Integer = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsHold.Tables(0).Rows
                        Dim strBatch As String = CStr(dr("BATCH"))
                        Dim dblQty As Double = Val(dr("HoldQty") & "")
                        If dblQty <= 0 Then Continue For
                        Dim dblFree As Double = CDbl(Db.Scalar(cn, "SELECT IFNULL((SELECT SUM(QTY) FROM SndStockLedger L WHERE L.LOC_ID = B.LOC_ID AND L.PROD_ID = B.PROD_ID AND L.BATCH_ID = B.BATCH_ID), 0) - IFNULL(B.HOLD_QTY, 0) " & _
                            "FROM SndBatch B WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND B.BATCH_ID = ?", strLocId, strProdId, strBatch))
                        If dblQty > dblFree Then Return "Hold Qty of batch " & strBatch & " cannot be greater than Available Qty (" & dblFree & "). Nothing saved."
                        Db.Execute(cn, "UPDATE SndBatch SET HOLD_QTY = IFNULL(HOLD_QTY, 0) + ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                            dblQty, strUserId, Now, strIPAddress, strLocId, strProdId, strBatch)
                        Log(cn, strCompId, strLobId, strLocId, strProdId, strBatch, "Q", "H", dblQty, Rate(cn, strBHoldRate, strLocId, strProdId, strBatch, strLocState), strRemarks, strCurrency, strExchangeRate, strUserId, strIPAddress, strSystemName)
                        intCount += 1
                    Next
                    For Each dr As DataRow In dsRelease.Tables(0).Rows
                        Dim strBatch As String = CStr(dr("BATCH"))
                        Dim dblQty As Double = Val(dr("RelQty") & "")
                        If dblQty <= 0 Then Continue For
                        Dim dblHeld As Double = CDbl(Db.Scalar(cn, "SELECT IFNULL(HOLD_QTY, 0) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProdId, strBatch))
                        If dblQty > dblHeld Then Return "Release Qty of batch " & strBatch & " cannot be greater than Hold Qty (" & dblHeld & "). Nothing saved."
                        Db.Execute(cn, "UPDATE SndBatch SET HOLD_QTY = IFNULL(HOLD_QTY, 0) - ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                            dblQty, strUserId, Now, strIPAddress, strLocId, strProdId, strBatch)
                        Log(cn, strCompId, strLobId, strLocId, strProdId, strBatch, "Q", "R", dblQty, Rate(cn, strBHoldRate, strLocId, strProdId, strBatch, strLocState), strRemarks, strCurrency, strExchangeRate, strUserId, strIPAddress, strSystemName)
                        intCount += 1
                    Next
                    If intCount = 0 Then Return "Enter Hold Qty or Release Qty for atleast one batch."
                    tx.Commit()
                End Using
            End Using
            Return "Batch Hold / Release Updated Sucessfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Holds the batches of dsHold and releases those of dsRelease (BATCH, GLOBAL_HOLD = Y) at
    ''' every location. Returns the message the screen shows.
    ''' </summary>
    Public Function Update_Hold_Release_Global(ByVal strProdId As String, ByVal strCompId As String, ByVal dsHold As DataSet, ByVal dsRelease As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strRemarks As String, ByVal strUserId As String, ByVal strIPAddress As String, ByVal strSystemName As String) As String
        Try
            Return HoldFlags(strProdId, strCompId, "%", "G", dsHold, dsRelease, strCurrency, strExchangeRate, strRemarks, strUserId, strIPAddress, strSystemName)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Sets BATCH_HOLD to Y for the marked rows of dsHold and to N for those of dsRelease, at the locations matching strLocId (a row's LOC_ID wins when given).</summary>
    Friend Shared Function HoldFlags(ByVal strProdId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strType As String, ByVal dsHold As DataSet, ByVal dsRelease As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strRemarks As String, ByVal strUserId As String, ByVal strIPAddress As String, ByVal strSystemName As String) As String
        Dim intCount As Integer = 0
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                For Each objPair As KeyValuePair(Of DataSet, String) In New KeyValuePair(Of DataSet, String)() {New KeyValuePair(Of DataSet, String)(dsHold, "Y"), New KeyValuePair(Of DataSet, String)(dsRelease, "N")}
                    For Each dr As DataRow In objPair.Key.Tables(0).Rows
                        If CStr(dr("GLOBAL_HOLD") & "") <> "Y" Then Continue For
                        Dim strBatch As String = CStr(dr("BATCH"))
                        Dim strLoc As String = If(CStr(dr("LOC_ID") & "") = "", strLocId, CStr(dr("LOC_ID")))
                        If strLoc = "" Then Return "Select Location."
                        Db.Execute(cn, "UPDATE SndBatch SET BATCH_HOLD = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE COM_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND LOC_ID LIKE ?", _
                            objPair.Value, strUserId, Now, strIPAddress, strCompId, strProdId, strBatch, strLoc)
                        Log(cn, strCompId, "", strLoc, strProdId, strBatch, strType, If(objPair.Value = "Y", "H", "R"), 0, 0, strRemarks, strCurrency, strExchangeRate, strUserId, strIPAddress, strSystemName)
                        intCount += 1
                    Next
                Next
                If intCount = 0 Then Return "Select atleast one batch to Hold or Release."
                tx.Commit()
            End Using
        End Using
        Return intCount & " Batch(es) Updated Sucessfully."
    End Function

    ''' <summary>The batch's rate named by the gStrBatchHoldRate parameter (MRP, NRP, TRF …) for the state, or the ALL-states rate.</summary>
    Private Shared Function Rate(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strColumn As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strBatch As String, ByVal strState As String) As Double
        Dim strCol As String = UCase(Trim(strColumn))
        If Array.IndexOf(New String() {"MRP", "UED", "NRP", "TRF", "RATE1", "RATE2", "RATE3", "RATE4", "RATE5", "RATE6", "RATE7", "RATE8", "RATE9"}, strCol) < 0 Then Return 0
        Dim objRate As Object = Db.Scalar(cn, "SELECT " & strCol & " FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND STATE_ID IN (?, 'ALL') ORDER BY STATE_ID = 'ALL' LIMIT 1", strLocId, strProdId, strBatch, strState)
        Return If(objRate Is Nothing OrElse IsDBNull(objRate), 0, CDbl(objRate))
    End Function

    Private Shared Sub Log(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strBatch As String, ByVal strType As String, ByVal strAction As String, ByVal dblQty As Double, ByVal dblRate As Double, ByVal strRemarks As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strUserId As String, ByVal strIPAddress As String, ByVal strSystemName As String)
        Db.Execute(cn, "INSERT INTO SndBatchHold (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, HOLD_TYPE, ACTION, QTY, RATE, REMARKS, CURRENCY, EXCHANGE_RATE, USER_ID, LOG_DATE, SYSTEM_IP, SYSTEM_NAME) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
            strCompId, strLobId, strLocId, strProdId, strBatch, strType, strAction, dblQty, dblRate, strRemarks, strCurrency, strExchangeRate, strUserId, Now, strIPAddress, strSystemName)
    End Sub

End Class
