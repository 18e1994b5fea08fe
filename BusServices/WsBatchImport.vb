' Validation and import work as a pair. cmdValidate_Click turns the raw sheet into a typed table
' carrying master ids and a repeat count. CmdImport_Click needs the PROD_ID and STATE_ID columns
' that validation adds and skips rows where they stayed empty. DateOrNull writes an unreadable
' date as DBNull.
Namespace WsBatchImport

    ''' <summary>
    ''' Batch import: checks the rows of a Batch sheet (PROD_CODE, STATE, BATCH_NO, MRP, UED, NRP,
    ''' PTR, PTS, PTD, PIN, SUPP_CODE; MFG_DATE and EXP_DATE if given) against the masters, then
    ''' creates the batches (SndBatch) and their rates (SndBatchRate) at every location of the row's
    ''' state. Rates other than MRP, UED and NRP go to the RATEn column of the rate type
    ''' (SndHoRateType) of that name; a rate with no such rate type is not kept.
    ''' </summary>
    Partial Public Class WsBatchImport

        ''' <summary>
        ''' A sheet header matching one of these, ignoring case, becomes a Double column; the last
        ''' four are the rates the import maps to rate types.
        ''' </summary>
        Private Shared ReadOnly mstrRates() As String = {"MRP", "UED", "NRP", "PTR", "PTS", "PTD", "PIN"}

        ''' <summary>Kept for the callers that set it (-1: no limit); the work runs in process.</summary>
        Public Property Timeout As Integer = 100000

        ''' <summary>
        ''' Table Batch: the sheet's columns (rates as numbers, DBNull when not a number; UED 0 when
        ''' blank) with MSTR_PROD_CODE and PROD_ID of the product whose code the row gives,
        ''' MSTR_STATE and STATE_ID of its state (by name or id), and COUNT: how many rows of the
        ''' sheet carry the same product, batch and state, plus one when that batch rate exists.
        ''' </summary>
        Public Function cmdValidate_Click(ByVal dsInput As DataSet) As DataSet
            Try
                Dim dtIn As DataTable = dsInput.Tables("Batch")
                ' A sheet whose table is not named Batch is read from its first table instead.
                If dtIn Is Nothing Then dtIn = dsInput.Tables(0)
                Dim dtOut As New DataTable("Batch")
                For Each dc As DataColumn In dtIn.Columns
                    ' With rate columns typed as Double, text that does not parse is simply not
                    ' copied, and the cell stays DBNull.
                    dtOut.Columns.Add(dc.ColumnName, If(Array.IndexOf(mstrRates, UCase(dc.ColumnName)) >= 0, GetType(Double), GetType(String)))
                Next
                ' These columns are added when the sheet lacks them, so each later lookup by name
                ' finds an empty column rather than a missing one.
                For Each strName As String In New String() {"PROD_CODE", "STATE", "BATCH_NO", "SUPP_CODE"}
                    If Not dtOut.Columns.Contains(strName) Then dtOut.Columns.Add(strName, GetType(String))
                Next
                For Each strName As String In mstrRates
                    If Not dtOut.Columns.Contains(strName) Then dtOut.Columns.Add(strName, GetType(Double))
                Next
                For Each strName As String In New String() {"MSTR_PROD_CODE", "PROD_ID", "MSTR_STATE", "STATE_ID"}
                    dtOut.Columns.Add(strName, GetType(String))
                Next
                dtOut.Columns.Add("COUNT", GetType(Integer))

                ' The masters are read once for all rows. A product with a null ISACTIVE counts as
                ' active, and inactive products never match.
                Dim dtProducts As DataTable = Db.GetDataSet("P", "SELECT PROD_ID, PROD_CODE FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') = 'Y'").Tables(0)
                Dim dtStates As DataTable = Db.GetDataSet("S", "SELECT STATE_ID, STATE_NAME FROM SndHoState").Tables(0)
                For Each drIn As DataRow In dtIn.Rows
                    Dim drOut As DataRow = dtOut.NewRow()
                    For Each dc As DataColumn In dtIn.Columns
                        Dim objValue As Object = drIn(dc)
                        If dtOut.Columns(dc.ColumnName).DataType Is GetType(Double) Then
                            Dim dblValue As Double
                            ' Parsing uses the invariant culture with NumberStyles.Float, so
                            ' "12.50" gives 12.5, while "12,50" or "1,250" fails and leaves
                            ' DBNull.
                            If Not IsDBNull(objValue) AndAlso Double.TryParse(Trim(CStr(objValue)), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblValue) Then
                                drOut(dc.ColumnName) = dblValue
                            End If
                        ElseIf Not IsDBNull(objValue) Then
                            drOut(dc.ColumnName) = Trim(CStr(objValue))
                        End If
                    Next
                    ' Only UED defaults to 0; a blank MRP or NRP stays DBNull.
                    If IsDBNull(drOut("UED")) Then drOut("UED") = 0
                    ' The first case-insensitive code match wins. With no match PROD_ID stays
                    ' DBNull, which makes the import skip the row.
                    For Each drProd As DataRow In dtProducts.Rows
                        If String.Equals(CStr(drProd("PROD_CODE") & ""), CStr(drOut("PROD_CODE") & ""), StringComparison.OrdinalIgnoreCase) Then
                            drOut("MSTR_PROD_CODE") = drProd("PROD_CODE")
                            drOut("PROD_ID") = drProd("PROD_ID")
                            Exit For
                        End If
                    Next
                    For Each drState As DataRow In dtStates.Rows
                        Dim strState As String = CStr(drOut("STATE") & "")
                        ' The STATE cell may hold either the state's name or its id; both cases
                        ' store the master's name and id.
                        If String.Equals(CStr(drState("STATE_NAME") & ""), strState, StringComparison.OrdinalIgnoreCase) OrElse
                           String.Equals(CStr(drState("STATE_ID") & ""), strState, StringComparison.OrdinalIgnoreCase) Then
                            drOut("MSTR_STATE") = drState("STATE_NAME")
                            drOut("STATE_ID") = drState("STATE_ID")
                            Exit For
                        End If
                    Next
                    dtOut.Rows.Add(drOut)
                Next
                ' Each row counts itself, so a unique row gets 1 and two rows with the same
                ' product code, batch and state each get 2. The comparison uses the sheet text, so
                ' a state typed once by name and once by id is not a repeat.
                For Each drOut As DataRow In dtOut.Rows
                    Dim intCount As Integer = 0
                    For Each drOther As DataRow In dtOut.Rows
                        If UCase(drOther("PROD_CODE") & "") = UCase(drOut("PROD_CODE") & "") AndAlso UCase(drOther("BATCH_NO") & "") = UCase(drOut("BATCH_NO") & "") AndAlso
                           UCase(drOther("STATE") & "") = UCase(drOut("STATE") & "") Then intCount += 1
                    Next
                    ' This runs only when both ids resolved and looks across all locations; an
                    ' existing rate turns a repeated row's 2 into 3.
                    If Not IsDBNull(drOut("PROD_ID")) AndAlso Not IsDBNull(drOut("STATE_ID")) AndAlso
                       CLng(Db.Scalar("SELECT COUNT(*) FROM SndBatchRate WHERE PROD_ID = ? AND BATCH_ID = ? AND STATE_ID = ?", drOut("PROD_ID"), drOut("BATCH_NO") & "", drOut("STATE_ID"))) > 0 Then intCount += 1
                    drOut("COUNT") = intCount
                Next
                Dim dsOut As New DataSet
                dsOut.Tables.Add(dtOut)
                Return dsOut
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Creates the checked rows' batches and rates at the company's locations in each row's
        ''' state; returns the message the form shows.
        ''' </summary>
        Public Function CmdImport_Click(ByVal dsBatch As DataSet, ByVal strCompId As String, ByVal strUserId As String, ByVal objLoginDate As Object) As String
            Try
                Dim dtRows As DataTable = dsBatch.Tables(0)
                ' Rate types are read once per import and filtered in memory for every row and
                ' location.
                Dim dtRateTypes As DataTable = Db.GetDataSet("R", "SELECT LOB_ID, ATTB_ID, ATTB_NAME FROM SndHoRateType WHERE COM_ID = ?", strCompId).Tables(0)
                Dim intBatches As Integer, intRates As Integer
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dtRows.Rows
                            ' Rows that validation could not resolve, or that have a blank batch,
                            ' create nothing and are not reported.
                            If IsDBNull(dr("PROD_ID")) OrElse IsDBNull(dr("STATE_ID")) OrElse Trim(dr("BATCH_NO") & "") = "" Then Continue For
                            Dim strProdId As String = CStr(dr("PROD_ID")), strBatch As String = Trim(CStr(dr("BATCH_NO"))), strState As String = CStr(dr("STATE_ID"))
                            Dim strLob As String = CStr(Db.Scalar(cn, "SELECT IFNULL(LOB_ID, '') FROM SndHoProduct WHERE PROD_ID = ?", strProdId) & "")
                            Dim objMfg As Object = DateOrNull(dr, "MFG_DATE"), objExp As Object = DateOrNull(dr, "EXP_DATE")
                            ' A state with no location of the company returns no rows, so that
                            ' sheet row writes nothing.
                            Dim dtLocs As DataTable = Db.GetDataSet("L", "SELECT LOC_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_STATE = ?", strCompId, strState).Tables(0)
                            For Each drLoc As DataRow In dtLocs.Rows
                                Dim strLoc As String = CStr(drLoc("LOC_ID"))
                                ' An existing batch at a location is left as it is; only inserted
                                ' batches are counted.
                                If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLoc, strProdId, strBatch)) = 0 Then
                                    Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, SUPP_CODE, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                        strCompId, strLob, strLoc, strProdId, strBatch, objMfg, objExp, dr("SUPP_CODE"), strUserId, Now)
                                    intBatches += 1
                                End If
                                Dim lstCols As New List(Of String) From {"MRP", "UED", "NRP"}
                                Dim lstValues As New List(Of Object) From {dr("MRP"), dr("UED"), dr("NRP")}
                                For Each strRate As String In New String() {"PTR", "PTS", "PTD", "PIN"}
                                    If Not dtRows.Columns.Contains(strRate) Then Continue For
                                    ' A rate type of the product's LOB is preferred, with any
                                    ' LOB's as the fallback, and the first row found is taken.
                                    ' Quotes in the LOB are doubled for the filter expression.
                                    Dim drType() As DataRow = dtRateTypes.Select("ATTB_NAME = '" & strRate & "' AND LOB_ID = '" & strLob.Replace("'", "''") & "'")
                                    If drType.Length = 0 Then drType = dtRateTypes.Select("ATTB_NAME = '" & strRate & "'")
                                    ' Only ATTB_ID 1 to 9 maps to a column (ATTB_ID 3 gives
                                    ' RATE3); any other id drops that rate.
                                    If drType.Length = 0 OrElse CInt(drType(0)("ATTB_ID")) < 1 OrElse CInt(drType(0)("ATTB_ID")) > 9 Then Continue For
                                    Dim strCol As String = "RATE" & CInt(drType(0)("ATTB_ID"))
                                    ' When two rates map to the same column, the earlier one in
                                    ' PTR, PTS, PTD, PIN order keeps it.
                                    If lstCols.Contains(strCol) Then Continue For
                                    lstCols.Add(strCol)
                                    lstValues.Add(dr(strRate))
                                Next
                                ' Deleting first makes a re-import replace the rate for this
                                ' location, product, batch and state instead of adding another
                                ' row.
                                Db.Execute(cn, "DELETE FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND STATE_ID = ?", strLoc, strProdId, strBatch, strState)
                                ' The six key values go first and user and time last, so the
                                ' values line up with the column list. With PTR and PTS mapped,
                                ' that is 6 + 3 + 2 + 2 = 13 placeholders.
                                lstValues.InsertRange(0, New Object() {strCompId, strLob, strLoc, strProdId, strBatch, strState})
                                lstValues.AddRange(New Object() {strUserId, Now})
                                Db.Execute(cn, "INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, " & String.Join(", ", lstCols) & ", USER_ID, LOG_DATE) VALUES (" &
                                    String.Join(", ", Enumerable.Repeat("?", lstValues.Count)) & ")", lstValues.ToArray())
                                ' Rates are counted per location, so one sheet row in a state with
                                ' three locations adds 3.
                                intRates += 1
                            Next
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' The counts are SndBatch and SndBatchRate rows written, not sheet rows.
                Return "Batch Import Completed Successfully." & vbCrLf & intBatches & " batch(es) and " & intRates & " batch rate(s) created."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The row's date column as a Date, or DBNull when the sheet has none or it is not a date.</summary>
        Private Shared Function DateOrNull(ByVal dr As DataRow, ByVal strCol As String) As Object
            ' IsDate and CDate both read text by the current culture. A missing column, DBNull or
            ' unreadable text gives DBNull.
            If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) OrElse Not IsDate(dr(strCol)) Then Return DBNull.Value
            Return CDate(dr(strCol))
        End Function

    End Class

End Namespace
