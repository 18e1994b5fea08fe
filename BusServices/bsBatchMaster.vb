Imports System.Globalization

''' <summary>
''' Batch master: products, rate types, locations and states for the batch screens, the batches of
''' a product at a location (SndBatch) and their rates by state (SndBatchRate; STATE_ID 'ALL' holds
''' the rate of a batch priced alike in every state, ISUCP = 'N').
''' </summary>
Partial Public Class bsBatchMaster

    Private Const CONST_RATE_COLS As String = "MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9"

    ''' <summary>Products for the product pickers: PROD_NAME, PROD_ID, PROD_CODE, BATCH_ITEM, PROD_EXP_MONTH.</summary>
    Public Function FillComboData() As DataSet
        Try
            Return Db.GetDataSet("SndHoProduct", "SELECT PROD_NAME, PROD_ID, PROD_CODE, IFNULL(BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(PROD_EXP_MONTH, '') AS PROD_EXP_MONTH, PACK FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') <> 'N' ORDER BY PROD_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The rate types of the team (ATTB_ID, ATTB_NAME), in ATTB_ID order.</summary>
    Public Function OpenRateTypes(ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("SndHoRateType", "SELECT ATTB_ID, ATTB_NAME FROM SndHoRateType WHERE COM_ID = ? AND LOB_ID = ? ORDER BY ATTB_ID", strCompId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Table 0 (STATE): the states; table 1 (LOCATION) and table LocationPrice: the locations the
    ''' login may price for (all of them at HDOF, else its own).
    ''' </summary>
    Public Function ListLocations(ByVal strLocId As String, ByVal strProdId As String) As DataSet
        Try
            Dim strLocWhere As String = If(strLocId = "HDOF", "", " WHERE LOC_ID = ?")
            Dim objParams() As Object = If(strLocId = "HDOF", New Object() {}, New Object() {strLocId})
            Dim ds As DataSet = Db.GetDataSet("STATE", "SELECT STATE_ID, STATE_NAME FROM SndHoState ORDER BY STATE_NAME")
            Db.Fill(ds, "LOCATION", "SELECT LOC_ID, LOC_NAME, LOC_ID AS LOC_CODE, LOC_STATE FROM SndHoLocation" & strLocWhere & " ORDER BY LOC_NAME", objParams)
            Db.Fill(ds, "LocationPrice", "SELECT LOC_ID, LOC_NAME, LOC_STATE FROM SndHoLocation" & strLocWhere & " ORDER BY LOC_NAME", objParams)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Manufacturers: the accounts of type M (ACC_NAME, ACC_ID, ACC_CODE).</summary>
    Public Function ListManufName() As DataSet
        Try
            Return Db.GetDataSet("SndAccounts", "SELECT ACC_NAME, ACC_ID, ACC_CODE FROM SndAccounts WHERE ACC_TYPE = 'M' ORDER BY ACC_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Manufacturing types: the reasons of the source given (REASON_NAME, REASON_ID, SOURCE_ID).</summary>
    Public Function ListManufType(ByVal strSourceId As String) As DataSet
        Try
            Return Db.GetDataSet("SndHoReason", "SELECT REASON_NAME, REASON_ID, SOURCE_ID FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", strSourceId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The batches of a product at a location (a blank batch gives all of them), with the
    ''' manufacturer's name (ACC_NAME), manufacturing type (REASON_NAME) and the dates as they stand (OLD_MFG_DATE, OLD_EXP_DATE). Location and team may
    ''' be patterns (%).
    ''' </summary>
    Public Function OpenBatches(ByVal strLocId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("SndBatch", "SELECT B.*, B.MFG_DATE AS OLD_MFG_DATE, B.EXP_DATE AS OLD_EXP_DATE, P.PROD_NAME, P.PROD_CODE, A.ACC_NAME, R.REASON_NAME FROM SndBatch B " & _
                "LEFT JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID LEFT JOIN SndAccounts A ON A.ACC_ID = B.MFG_NAME " & _
                "LEFT JOIN SndHoReason R ON R.REASON_ID = B.MFG_TYPE " & _
                "WHERE B.LOC_ID LIKE ? AND B.PROD_ID = ? AND (? = '' OR B.BATCH_ID = ?) AND B.COM_ID = ? AND B.LOB_ID LIKE ? ORDER BY B.BATCH_ID", _
                strLocId, strProdId, strBatchId, strBatchId, strCompId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The rates of a product's batches at a location by state (STATE_ID, STATE_NAME; 'ALL' for a
    ''' rate that holds in every state). strStateId narrows to a state when given; blnOnlyLatest is
    ''' accepted as the callers pass it.
    ''' </summary>
    Public Function OpenBatchRate(ByVal strStateId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strLocId As String, ByVal blnOnlyLatest As Boolean) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("SndBatchRate", "SELECT R.*, CASE WHEN R.STATE_ID = 'ALL' THEN '(ALL)' ELSE S.STATE_NAME END AS STATE_NAME FROM SndBatchRate R " & _
                "LEFT JOIN SndHoState S ON S.STATE_ID = R.STATE_ID " & _
                "WHERE (? = '' OR R.STATE_ID = ?) AND R.PROD_ID = ? AND (? = '' OR R.BATCH_ID = ?) AND R.LOC_ID LIKE ? ORDER BY R.BATCH_ID, STATE_NAME", _
                strStateId, strStateId, strProdId, strBatchId, strBatchId, strLocId)
            ' CHK: the state is ticked for the price screens' grids.
            ds.Tables(0).Columns.Add("CHK", GetType(Boolean)).DefaultValue = True
            For Each dr As DataRow In ds.Tables(0).Rows
                dr("CHK") = True
            Next
            ds.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds the batch (table Batch, one row) at every location of dsLoc and its rates for every
    ''' state of dsState (or for ALL states when ISUCP is N). Returns "... Sucessfully ..." or the
    ''' reason it saved nothing.
    ''' </summary>
    Public Function InsertData(ByVal strCompId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strYear As String, ByVal dtmLoginDate As Date, ByVal dsData As DataSet, ByVal dsLoc As DataSet, ByVal dsState As DataSet, ByVal strLocId As String, ByVal strIPAddress As String) As String
        Try
            If dsData Is Nothing OrElse dsData.Tables.Count = 0 OrElse dsData.Tables(0).Rows.Count = 0 Then Return "No batch details to save."
            If dsLoc Is Nothing OrElse dsLoc.Tables.Count = 0 OrElse dsLoc.Tables(0).Rows.Count = 0 Then Return "Select atleast one Plant."
            Dim drBatch As DataRow = dsData.Tables(0).Rows(0)
            Dim strProdId As String = CStr(drBatch("PROD_ID"))
            Dim strBatchId As String = Trim(CStr(drBatch("BATCH_ID")))
            Dim lstStates As New List(Of String)
            If CStr(drBatch("ISUCP") & "") = "Y" Then
                For Each drState As DataRow In dsState.Tables(0).Rows
                    lstStates.Add(CStr(drState("STATE_ID")))
                Next
                If lstStates.Count = 0 Then Return "Select atleast one State."
            Else
                lstStates.Add("ALL")
            End If
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each drLoc As DataRow In dsLoc.Tables(0).Rows
                        Dim strLoc As String = CStr(drLoc("LOC_ID"))
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLoc, strProdId, strBatchId)) > 0 Then
                            Return "Batch " & strBatchId & " already exists for location " & CStr(drLoc("LOC_NAME") & "") & "."
                        End If
                        Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, BATCH_HOLD, TAX_PAID, MFG_DATE, EXP_DATE, MFG_NAME, MFG_TYPE, ISUCP, REF_NO, REF_DATE, QTY, HOLD_QTY, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0, 0, ?, ?, ?)", _
                            strCompId, strLobId, strLoc, strProdId, strBatchId, Nz(drBatch("BATCH_HOLD"), "N"), Nz(drBatch("TAX_PAID"), "N"), _
                            ToDate(drBatch("MFG_DATE")), ToDate(drBatch("EXP_DATE")), Nz(drBatch("MFG_NAME"), ""), Nz(drBatch("MFG_TYPE"), ""), _
                            Nz(drBatch("ISUCP"), "N"), Nz(drBatch("REF_NO"), ""), ToDate(drBatch("REF_DATE")), strUserId, Now, strIPAddress)
                        For Each strState As String In lstStates
                            SaveRate(cn, strCompId, strLobId, strLoc, strProdId, strBatchId, strState, drBatch, strUserId, strIPAddress)
                        Next
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Batch " & strBatchId & " Saved Sucessfully." & vbCrLf
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A new batch priced from another (FrmBatchPrice): table Batch holds one row a ticked state
    ''' with the batch's location, dates, manufacturer and rates. Adds the batch at each location
    ''' named and the rates for each state; "... Sucessfully" or the reason nothing was saved.
    ''' </summary>
    Public Function InsertBatchPrice(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal strYear As String, ByVal dtmLoginDate As Date, ByVal dsChild As DataSet, ByVal strIPAddress As String) As String
        Try
            If dsChild Is Nothing OrElse dsChild.Tables.Count = 0 OrElse dsChild.Tables(0).Rows.Count = 0 Then Return "Please Select atleast One State"
            Dim strBatchId As String = ""
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsChild.Tables(0).Rows
                        strBatchId = Trim(CStr(dr("BATCH_ID")))
                        Dim strLoc As String = CStr(dr("LOC_ID"))
                        Dim strProdId As String = CStr(dr("PROD_ID"))
                        Dim intCount As Integer = CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLoc, strProdId, strBatchId))
                        If intCount > 0 AndAlso CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND STATE_ID = ?", strLoc, strProdId, strBatchId, CStr(dr("STATE_ID")))) > 0 Then
                            Return "Batch " & strBatchId & " already exists for " & CStr(dr("STATE_NAME") & "") & "."
                        End If
                        If intCount = 0 Then
                            Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, BATCH_HOLD, TAX_PAID, MFG_DATE, EXP_DATE, MFG_NAME, MFG_TYPE, ISUCP, QTY, HOLD_QTY, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0, 0, ?, ?, ?)", _
                                strCompId, strLobId, strLoc, strProdId, strBatchId, Nz(dr("BATCH_HOLD"), "N"), Nz(dr("TAX_PAID"), "N"), ToDate(dr("MFG_DATE")), ToDate(dr("EXP_DATE")), _
                                Nz(dr("MFG_NAME"), ""), Nz(dr("MFG_TYPE"), ""), Nz(dr("ISUCP"), "N"), strUserId, Now, strIPAddress)
                        End If
                        SaveRate(cn, strCompId, strLobId, strLoc, strProdId, strBatchId, CStr(dr("STATE_ID")), dr, strUserId, strIPAddress)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Batch " & strBatchId & " Saved Sucessfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Edits the ticked batches (table Batch) at every location of dsLoc that holds them: dates,
    ''' manufacturer, type and tax-paid flag, and the rates for each state of dsState (or its one rate
    ''' row, ALL or the state a GRN gave it, when the batch is priced alike everywhere). Returns what was done.
    ''' </summary>
    Public Function UpdateData(ByVal strCompId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strYear As String, ByVal dtmLoginDate As Date, ByVal dsData As DataSet, ByVal dsLoc As DataSet, ByVal dsState As DataSet, ByVal strLocId As String, ByVal strIPAddress As String) As String
        Try
            Dim intUpdated As Integer = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each drBatch As DataRow In dsData.Tables(0).Rows
                        Dim strProdId As String = CStr(drBatch("PROD_ID"))
                        Dim strBatchId As String = Trim(CStr(drBatch("BATCH_ID")))
                        For Each drLoc As DataRow In dsLoc.Tables(0).Rows
                            Dim strLoc As String = CStr(drLoc("LOC_ID"))
                            Dim objUcp As Object = Db.Scalar(cn, "SELECT ISUCP FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLoc, strProdId, strBatchId)
                            If objUcp Is Nothing OrElse IsDBNull(objUcp) Then Continue For
                            Db.Execute(cn, "UPDATE SndBatch SET TAX_PAID = ?, MFG_DATE = IFNULL(?, MFG_DATE), EXP_DATE = IFNULL(?, EXP_DATE), MFG_NAME = ?, MFG_TYPE = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                                Nz(drBatch("TAX_PAID"), "N"), ToDate(drBatch("MFG_DATE")), ToDate(drBatch("EXP_DATE")), Nz(drBatch("MFG_NAME"), ""), Nz(drBatch("MFG_TYPE"), ""), strUserId, Now, strIPAddress, strLoc, strProdId, strBatchId)
                            If CStr(objUcp) = "Y" Then
                                For Each drState As DataRow In dsState.Tables(0).Rows
                                    SaveRate(cn, strCompId, strLobId, strLoc, strProdId, strBatchId, CStr(drState("STATE_ID")), drBatch, strUserId, strIPAddress)
                                Next
                            Else
                                ' Priced alike everywhere: its one rate row is rewritten (ALL, or the state a GRN gave it).
                                SaveRate(cn, strCompId, strLobId, strLoc, strProdId, strBatchId, CStr(Nz(Db.Scalar(cn, "SELECT STATE_ID FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? ORDER BY STATE_ID = 'ALL' DESC LIMIT 1", strLoc, strProdId, strBatchId), "ALL")), drBatch, strUserId, strIPAddress)
                            End If
                            intUpdated += 1
                        Next
                    Next
                    tx.Commit()
                End Using
            End Using
            If intUpdated = 0 Then Return "No batch of the selected locations was updated."
            Return intUpdated & " Batch(es) Updated Sucessfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Writes (adds or replaces) the rate row of a batch for a state from a row holding MRP … RATE9.</summary>
    Friend Shared Sub SaveRate(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal strStateId As String, ByVal drRate As DataRow, ByVal strUserId As String, ByVal strIPAddress As String)
        Dim objValues As New List(Of Object) From {strCompId, strLobId, strLocId, strProdId, strBatchId, strStateId}
        For Each strCol As String In CONST_RATE_COLS.Split(","c)
            strCol = strCol.Trim()
            If drRate.Table.Columns.Contains(strCol) AndAlso Not IsDBNull(drRate(strCol)) AndAlso Trim(CStr(drRate(strCol))) <> "" Then
                objValues.Add(CDbl(drRate(strCol)))
            Else
                objValues.Add(0.0)
            End If
        Next
        objValues.Add(strUserId)
        objValues.Add(Now)
        objValues.Add(strIPAddress)
        Db.Execute(cn, "INSERT OR REPLACE INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, " & CONST_RATE_COLS & ", USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", objValues.ToArray())
    End Sub

    Friend Shared Function Nz(ByVal objValue As Object, ByVal objDefault As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return objDefault
        Return objValue
    End Function

    ''' <summary>A Date, or a dd/MM/yyyy (or yyyy-MM-dd) text, as a Date; blank gives DBNull.</summary>
    Friend Shared Function ToDate(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
        If TypeOf objValue Is Date Then Return objValue
        Dim strValue As String = Trim(CStr(objValue))
        If strValue = "" Then Return DBNull.Value
        Dim dtm As Date
        If Date.TryParseExact(strValue, New String() {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "MM/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, dtm) Then Return dtm
        Return Date.Parse(strValue, New CultureInfo("en-GB"))
    End Function

End Class
