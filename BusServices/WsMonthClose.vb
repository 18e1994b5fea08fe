' Keeps one current month per location in SndHoMonthClose and moves it forward or back. The load
' seeds a first month for every location that has none, then lists each location's current month
' with an unticked CHK column. Each of the four actions passes that table to ForChosen, which runs
' one lambda per ticked location on a single shared connection and transaction and builds the
' message. Every action finds the current month through CurrentMonth, the earliest row with status
' O or B. CloseMonth and OpenMonth move the current month forward; the reopen lambda moves it
' back. OpenMonth creates or reopens a month only inside an open SndHoAccPeriod, so closing the
' last month those periods cover leaves the location with no current month.
Imports System.Globalization

Namespace WsMonthClose

    ''' <summary>
    ''' The month close controller of head office: the open month of every location
    ''' (SndHoMonthClose, one row a month and location; STATUS O open, B blocked, C closed, N opened
    ''' again later), closing it and opening the next, opening the previous month again, and
    ''' blocking or opening the transactions of the current month.
    ''' </summary>
    Partial Public Class WsMonthClose

        ''' <summary>
        ''' Table CurrentMonth: the open month of each location of the company (LOC_NAME, LOC_ID,
        ''' PERIOD_ID, CURRENT_MONTH, END_DATE, CHK, YEAR_ID, FROM_DATE and UPTO_DATE of the
        ''' accounting year, STATUS). A location without months starts at the first month of its
        ''' earliest open accounting period.
        ''' </summary>
        Public Function MonthCloseController_Load(ByVal strLocCode As String, ByVal strUserId As String) As DataSet
            Try
                ' IFNULL(MAX(...)) returns "" and not NULL for an unknown location code, so the
                ' queries below simply match nothing.
                Dim strCompId As String = CStr(Db.Scalar("SELECT IFNULL(MAX(COM_ID), '') FROM SndHoLocation WHERE LOC_ID = ?", strLocCode))
                ' Selects the company's locations that have no month rows yet, each with the start
                ' date of its earliest open accounting period; only these locations are seeded.
                Dim dsLoc As DataSet = Db.GetDataSet("LOC", "SELECT L.LOC_ID, MIN(P.FROM_DATE) AS FROM_DATE FROM SndHoLocation L JOIN SndHoAccPeriod P ON P.LOC_ID = L.LOC_ID AND P.COM_ID = L.COM_ID AND UPPER(P.PARAM_VALUE) = 'OPEN' WHERE L.COM_ID = ? AND NOT EXISTS (SELECT 1 FROM SndHoMonthClose M WHERE M.COM_ID = L.COM_ID AND M.LOC_ID = L.LOC_ID) GROUP BY L.LOC_ID", strCompId)
                If dsLoc.Tables(0).Rows.Count > 0 Then
                    Using cn = Db.Open()
                        Using tx = cn.BeginTransaction()
                            For Each dtrLoc As DataRow In dsLoc.Tables(0).Rows
                                ' OpenMonth moves the date back to the first of its month, so a
                                ' period that starts mid-month seeds that whole month.
                                OpenMonth(cn, strCompId, dtrLoc("LOC_ID").ToString, CDate(dtrLoc("FROM_DATE")), strUserId, Now)
                            Next
                            tx.Commit()
                        End Using
                    End Using
                End If
                ' For each location this picks the earliest O or B row, the same rule CurrentMonth
                ' uses, so the grid shows the month the actions will change. FROM_DATE and
                ' UPTO_DATE cover all period rows of that YEAR_ID, and any status other than B is
                ' shown as OPEN. A location with no open month does not appear.
                Dim dsMonth As DataSet = Db.GetDataSet("CurrentMonth", "SELECT L.LOC_NAME, M.LOC_ID, M.PERIOD_ID, M.CURRENT_MONTH, M.END_DATE, M.YEAR_ID, " &
                    "(SELECT MIN(P.FROM_DATE) FROM SndHoAccPeriod P WHERE P.COM_ID = M.COM_ID AND P.LOC_ID = M.LOC_ID AND P.YEAR_ID = M.YEAR_ID) AS FROM_DATE, " &
                    "(SELECT MAX(P.UPTO_DATE) FROM SndHoAccPeriod P WHERE P.COM_ID = M.COM_ID AND P.LOC_ID = M.LOC_ID AND P.YEAR_ID = M.YEAR_ID) AS UPTO_DATE, " &
                    "CASE M.STATUS WHEN 'B' THEN 'BLOCKED' ELSE 'OPEN' END AS STATUS " &
                    "FROM SndHoMonthClose M JOIN SndHoLocation L ON L.LOC_ID = M.LOC_ID " &
                    "WHERE M.COM_ID = ? AND M.STATUS IN ('O', 'B') AND M.MONTH_FROM = (SELECT MIN(X.MONTH_FROM) FROM SndHoMonthClose X WHERE X.COM_ID = M.COM_ID AND X.LOC_ID = M.LOC_ID AND X.STATUS IN ('O', 'B')) " &
                    "ORDER BY L.LOC_NAME", strCompId)
                Dim dtbMonth As DataTable = dsMonth.Tables("CurrentMonth")
                ' DefaultValue applies only to rows added later, so the loop below sets CHK on the
                ' rows already loaded.
                dtbMonth.Columns.Add("CHK", GetType(Boolean)).DefaultValue = False
                For Each dtrMonth As DataRow In dtbMonth.Rows
                    dtrMonth("CHK") = False
                Next
                ' Ordinal 5 places CHK after END_DATE and before YEAR_ID.
                dtbMonth.Columns("CHK").SetOrdinal(5)
                ' AcceptChanges leaves every row Unchanged, so the only changes in the returned
                ' table are the user's ticks.
                dtbMonth.AcceptChanges()
                Return dsMonth
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Closes the open month of each chosen location and opens the next.</summary>
        Public Function updateMonthCloseController(ByVal dsInput As DataSet, ByVal dtNow As Date, ByVal strCompId As String) As String
            ' CloseMonth receives an empty user, so MODIFIED_BY is saved blank for closes made
            ' from here.
            Return ForChosen(dsInput, strCompId, "closed", Function(cn, strLoc) CloseMonth(cn, strCompId, strLoc, "", dtNow))
        End Function

        ''' <summary>Opens the month before the open month of each chosen location again.</summary>
        Public Function OpenPreviuosMonth(ByVal dsInput As DataSet, ByVal dtNow As Date, ByVal strCompId As String) As String
            Return ForChosen(dsInput, strCompId, "opened again",
                Function(cn, strLoc)
                    ' The lambda does nothing unless the location has a current month and an
                    ' earlier month with status C.
                    Dim dtrCurrent As DataRow = CurrentMonth(cn, strCompId, strLoc)
                    If dtrCurrent Is Nothing Then Return ""
                    Dim objPrev As Object = Db.Scalar(cn, "SELECT MAX(MONTH_FROM) FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND STATUS = 'C' AND MONTH_FROM < ?", strCompId, strLoc, CDate(dtrCurrent("MONTH_FROM")))
                    If objPrev Is Nothing OrElse IsDBNull(objPrev) Then Return ""
                    ' The current month is set to N and not back to O. When the reopened month is
                    ' closed again, OpenMonth finds this N row and sets it back to O, and no
                    ' duplicate row is created.
                    Db.Execute(cn, "UPDATE SndHoMonthClose SET STATUS = 'N', MODIFIED_ON = ? WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", dtNow, strCompId, strLoc, CDate(dtrCurrent("MONTH_FROM")))
                    Db.Execute(cn, "UPDATE SndHoMonthClose SET STATUS = 'O', MODIFIED_ON = ? WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", dtNow, strCompId, strLoc, objPrev)
                    ' Returns the name of the reopened month; ForChosen shows this name in place
                    ' of the month the grid showed.
                    Return CStr(Db.Scalar(cn, "SELECT CURRENT_MONTH FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", strCompId, strLoc, objPrev))
                End Function)
        End Function

        ''' <summary>Blocks every transaction in the open month of each chosen location.</summary>
        Public Function BlockAllTrans(ByVal dsInput As DataSet, ByVal dtNow As Date, ByVal strCompId As String) As String
            ' CurrentMonth also matches B rows, so blocking a month that is already blocked still
            ' reports it as blocked.
            Return ForChosen(dsInput, strCompId, "blocked", Function(cn, strLoc) SetStatus(cn, strCompId, strLoc, "B", dtNow))
        End Function

        ''' <summary>Opens the transactions of the open month of each chosen location again.</summary>
        Public Function OpenTransofCurrentMonth(ByVal dsInput As DataSet, ByVal dtNow As Date, ByVal strCompId As String) As String
            ' Sets the current month, blocked or not, back to O.
            Return ForChosen(dsInput, strCompId, "opened for transactions", Function(cn, strLoc) SetStatus(cn, strCompId, strLoc, "O", dtNow))
        End Function

        ''' <summary>
        ''' strDone is both the message text and the switch that picks which month name the message
        ''' shows.
        ''' </summary>
        Private Function ForChosen(ByVal dsInput As DataSet, ByVal strCompId As String, ByVal strDone As String, ByVal fnAction As Func(Of Mono.Data.Sqlite.SqliteConnection, String, String)) As String
            Try
                Dim strMsg As String = ""
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' All ticked locations share one transaction, so an exception for any of
                        ' them rolls back every location and is rethrown carrying only its
                        ' message.
                        For Each dtrLoc As DataRow In dsInput.Tables(0).Rows
                            If Not IsDBNull(dtrLoc("CHK")) AndAlso CBool(dtrLoc("CHK")) Then
                                ' The month name is read from the input row before the action
                                ' runs, so the message names the month the grid showed.
                                Dim strMonth As String = dtrLoc("CURRENT_MONTH").ToString
                                Dim strResult As String = fnAction(cn, dtrLoc("LOC_ID").ToString)
                                If strResult = "" Then
                                    strMsg &= dtrLoc("LOC_NAME").ToString & ": nothing to do" & vbCrLf
                                ElseIf strDone = "opened again" Then
                                    strMsg &= dtrLoc("LOC_NAME").ToString & ": " & strResult & " " & strDone & vbCrLf
                                Else
                                    strMsg &= dtrLoc("LOC_NAME").ToString & ": " & strMonth & " " & strDone & vbCrLf
                                End If
                            End If
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' TrimEnd removes the last line break; if no row is ticked the result is "".
                Return strMsg.TrimEnd()
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the name of the month it changed, or "" when the location has no current month.
        ''' </summary>
        Private Function SetStatus(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLoc As String, ByVal strStatus As String, ByVal dtNow As Date) As String
            Dim dtrCurrent As DataRow = CurrentMonth(cn, strCompId, strLoc)
            If dtrCurrent Is Nothing Then Return ""
            Db.Execute(cn, "UPDATE SndHoMonthClose SET STATUS = ?, MODIFIED_ON = ? WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", strStatus, dtNow, strCompId, strLoc, CDate(dtrCurrent("MONTH_FROM")))
            Return dtrCurrent("CURRENT_MONTH").ToString
        End Function

        ''' <summary>The location's open (or blocked) month, the earliest one; Nothing when none is open.</summary>
        Friend Shared Function CurrentMonth(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLoc As String) As DataRow
            Dim dtbMonth As New DataTable
            ' Runs on the caller's connection, so it sees rows written earlier in the same
            ' transaction. ORDER BY MONTH_FROM LIMIT 1 picks the earliest month when both an O row
            ' and a B row exist.
            Using da As New Mono.Data.Sqlite.SqliteDataAdapter(New Mono.Data.Sqlite.SqliteCommand("SELECT * FROM SndHoMonthClose WHERE COM_ID = @c AND LOC_ID = @l AND STATUS IN ('O', 'B') ORDER BY MONTH_FROM LIMIT 1", cn))
                da.SelectCommand.Parameters.AddWithValue("@c", strCompId)
                da.SelectCommand.Parameters.AddWithValue("@l", strLoc)
                da.Fill(dtbMonth)
            End Using
            If dtbMonth.Rows.Count = 0 Then Return Nothing
            Return dtbMonth.Rows(0)
        End Function

        ''' <summary>
        ''' Closes the location's open month and opens the next one when an open accounting period
        ''' holds it; returns the closed month's name ("" when no month was open).
        ''' </summary>
        Friend Shared Function CloseMonth(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLoc As String, ByVal strUser As String, ByVal dtNow As Date) As String
            Dim dtrCurrent As DataRow = CurrentMonth(cn, strCompId, strLoc)
            If dtrCurrent Is Nothing Then Return ""
            Dim dtFrom As Date = CDate(dtrCurrent("MONTH_FROM"))
            ' The current month is marked closed before the next one is opened, so CurrentMonth
            ' cannot return it again.
            Db.Execute(cn, "UPDATE SndHoMonthClose SET STATUS = 'C', MODIFIED_BY = ?, MODIFIED_ON = ? WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", strUser, dtNow, strCompId, strLoc, dtFrom)
            ' AddMonths(1) on the first of a month gives the first of the next month. If no open
            ' period covers that month, the location is left with no current month and later
            ' actions report nothing to do.
            OpenMonth(cn, strCompId, strLoc, dtFrom.AddMonths(1), strUser, dtNow)
            Return dtrCurrent("CURRENT_MONTH").ToString
        End Function

        ''' <summary>
        ''' Opens the month that starts on dtFrom at the location, if an open accounting period of
        ''' the location holds it (a month opened before is opened again).
        ''' </summary>
        Friend Shared Sub OpenMonth(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strLoc As String, ByVal dtFrom As Date, ByVal strUser As String, ByVal dtNow As Date)
            ' Moving the date to the first of its month makes every MONTH_FROM this code creates
            ' the first day of a month, which is the key the updates below match on.
            dtFrom = New Date(dtFrom.Year, dtFrom.Month, 1)
            Dim dtbPeriod As New DataTable
            ' The open period must cover the month's first day. date() compares calendar days
            ' only, and if several open periods overlap, the one that starts earliest is used.
            Using da As New Mono.Data.Sqlite.SqliteDataAdapter(New Mono.Data.Sqlite.SqliteCommand("SELECT YEAR_ID, PERIOD_ID FROM SndHoAccPeriod WHERE COM_ID = @c AND LOC_ID = @l AND UPPER(PARAM_VALUE) = 'OPEN' AND date(FROM_DATE) <= date(@d) AND date(UPTO_DATE) >= date(@d) ORDER BY FROM_DATE LIMIT 1", cn))
                da.SelectCommand.Parameters.AddWithValue("@c", strCompId)
                da.SelectCommand.Parameters.AddWithValue("@l", strLoc)
                da.SelectCommand.Parameters.AddWithValue("@d", dtFrom.ToString("yyyy-MM-dd HH:mm:ss"))
                da.Fill(dtbPeriod)
            End Using
            ' With no covering open period the method returns without writing anything and without
            ' telling the caller.
            If dtbPeriod.Rows.Count = 0 Then Exit Sub
            ' A row that already exists for this month, whether closed or marked N, is reopened in
            ' place and keeps its YEAR_ID and PERIOD_ID; otherwise a new row is inserted.
            If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", strCompId, strLoc, dtFrom)) > 0 Then
                Db.Execute(cn, "UPDATE SndHoMonthClose SET STATUS = 'O', MODIFIED_BY = ?, MODIFIED_ON = ? WHERE COM_ID = ? AND LOC_ID = ? AND MONTH_FROM = ?", strUser, dtNow, strCompId, strLoc, dtFrom)
            Else
                ' END_DATE is the day before the first of the next month, so a February row ends
                ' on the 28th or the 29th.
                Db.Execute(cn, "INSERT INTO SndHoMonthClose (COM_ID, LOC_ID, YEAR_ID, PERIOD_ID, CURRENT_MONTH, MONTH_FROM, END_DATE, STATUS, MODIFIED_BY, MODIFIED_ON) VALUES (?, ?, ?, ?, ?, ?, ?, 'O', ?, ?)",
                           strCompId, strLoc, dtbPeriod.Rows(0)("YEAR_ID").ToString, dtbPeriod.Rows(0)("PERIOD_ID").ToString, MonthName(dtFrom), dtFrom, dtFrom.AddMonths(1).AddDays(-1), strUser, dtNow)
            End If
        End Sub

        Friend Shared Function MonthName(ByVal dtMonth As Date) As String
            ' The invariant culture keeps English abbreviations on any machine; a March date gives
            ' MAR- followed by the four-digit year. This text is stored as CURRENT_MONTH and
            ' appears in the messages.
            Return dtMonth.ToString("MMM-yyyy", CultureInfo.InvariantCulture).ToUpper()
        End Function

    End Class

End Namespace
