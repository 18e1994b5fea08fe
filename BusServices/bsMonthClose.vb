''' <summary>
''' Month and year close from the Process menu: closes the location's open month (see
''' WsMonthClose) and, at the end of the accounting year, closes the year of the division (or of
''' every division) and opens the next year with its first month. Every close is logged in
''' SndMonthCloseLog.
''' </summary>
Partial Public Class bsMonthClose

    ''' <summary>
    ''' "MONTH" when the location has an open month that does not end its division's accounting
    ''' year, "YEAR" when it does (or when that last month was closed already and the year is still
    ''' open), "" when there is nothing to close. strMnthLastName is the month's name.
    ''' </summary>
    Public Function CheckForMonthYearClose(ByVal strLocCode As String, ByVal strCompId As String, ByVal dtLoginDate As Date, ByVal strLobId As String, ByRef strMnthLastName As String) As String
        ' Any failure reaches the caller as an ApplicationException that carries only the original
        ' message.
        Try
            ' Cleared first, so the earliest "" return leaves the name empty; the later "" returns
            ' may still carry a month name.
            strMnthLastName = ""
            Using cn = Db.Open()
                ' A Nothing row is read as "no open month". The latest closed month then takes its
                ' place, which is how "YEAR" can be returned after the year's last month is
                ' already closed.
                Dim dtrMonth As DataRow = WsMonthClose.WsMonthClose.CurrentMonth(cn, strCompId, strLocCode)
                Dim dtEnd As Date
                If dtrMonth Is Nothing Then
                    ' Only months with STATUS 'C' count, and MAX picks the most recent of them.
                    Dim objLast As Object = Db.Scalar(cn, "SELECT MAX(END_DATE) FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND STATUS = 'C'", strCompId, strLocCode)
                    If objLast Is Nothing OrElse IsDBNull(objLast) Then Return ""
                    dtEnd = CDate(objLast)
                    strMnthLastName = WsMonthClose.WsMonthClose.MonthName(dtEnd)
                Else
                    dtEnd = CDate(dtrMonth("END_DATE"))
                    strMnthLastName = dtrMonth("CURRENT_MONTH").ToString
                End If
                ' Looks for an OPEN accounting year of this division whose range holds the month's
                ' end date. SQLite date() drops the time part, and MAX picks the latest UPTO_DATE
                ' if several open rows overlap.
                Dim objUpto As Object = Db.Scalar(cn, "SELECT MAX(UPTO_DATE) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND UPPER(PARAM_VALUE) = 'OPEN' AND date(FROM_DATE) <= date(?) AND date(UPTO_DATE) >= date(?)", strCompId, strLobId, strLocCode, dtEnd, dtEnd)
                ' With no open year around the month there is nothing to close, even when a month
                ' is still open.
                If objUpto Is Nothing OrElse IsDBNull(objUpto) Then Return ""
                ' Example: for a year running 2023-04-01 to 2024-03-31, a month ending 2024-03-31
                ' gives "YEAR", while one ending 2024-02-29 goes on to the month check.
                If dtEnd.Date >= CDate(objUpto).Date Then Return "YEAR"
                ' A closed month that falls inside the year gives "", because that month is
                ' already done.
                If dtrMonth Is Nothing Then Return ""
                Return "MONTH"
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Closes the month and, at the year's end, the year of this division.</summary>
    Public Function NextMonthClose(ByVal strLocCode As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strUserId As String, ByVal dtLoginDate As Date, ByVal dtFromDate As Date, ByVal dtUptoDate As Date, ByVal strTags As String, ByVal strIsLRReqd As String, ByVal strOrderCancellation As String, ByVal strCloseMonth As String) As String
        ' Passes a one-element division array, so only this division's month is logged and only
        ' its year is closed. The user id is recorded in the logs.
        Return Close(strLocCode, strCompId, New String() {strLobId}, strUserId, strTags)
    End Function

    ''' <summary>Closes the month and, at the year's end, the year of every division of the location.</summary>
    Public Function UpdatedMonthClose(ByVal strLocCode As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal dtLoginDate As Date, ByVal dtFromDate As Date, ByVal dtUptoDate As Date, ByVal strTags As String, ByVal strCloseMonth As String) As String
        Try
            Dim lstLob As New List(Of String)
            ' The divisions are every distinct LOB_ID that has accounting periods for this company
            ' and location.
            For Each dtrLob As DataRow In Db.GetDataSet("LOB", "SELECT DISTINCT LOB_ID FROM SndHoAccPeriod WHERE COM_ID = ? AND LOC_ID = ?", strCompId, strLocCode).Tables(0).Rows
                lstLob.Add(dtrLob("LOB_ID").ToString)
            Next
            ' The user id is passed as "", so the log rows and any year or month opened here carry
            ' a blank user.
            Return Close(strLocCode, strCompId, lstLob.ToArray(), "", strTags)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Records the customers' month close of the division for the month closed last.</summary>
    Public Function UpdatedCustomerMonthClose(ByVal strLocCode As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal dtLoginDate As Date, ByVal dtFromDate As Date, ByVal dtUptoDate As Date, ByVal strTags As String, ByVal strCloseMonth As String) As String
        Try
            ' This read uses no explicit connection, and it takes the most recent closed month of
            ' the location.
            Dim objLast As Object = Db.Scalar("SELECT MAX(END_DATE) FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND STATUS = 'C'", strCompId, strLocCode)
            If objLast Is Nothing OrElse IsDBNull(objLast) Then Return ""
            Dim strMonth As String = WsMonthClose.WsMonthClose.MonthName(CDate(objLast))
            ' The VALUES list is positional, so it depends on SndMonthCloseLog's column order. The
            ' user column is written as ''.
            Db.Execute("INSERT INTO SndMonthCloseLog VALUES (?, ?, ?, 'CUSTOMER', ?, ?, '', ?)", strCompId, strLocCode, strLobId, strMonth, strTags, Now)
            Return strMonth
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole close in one transaction. It closes the open month, logs it for each
    ''' division, and then, for each division whose open year ends on the last closed month's end
    ''' date, closes that year, adds the next year if it is missing and opens its first month. It
    ''' returns the month's name.
    ''' </summary>
    Private Function Close(ByVal strLocCode As String, ByVal strCompId As String, ByVal strLobs() As String, ByVal strUserId As String, ByVal strTags As String) As String
        Try
            ' One timestamp is shared by the month close, the month opened and every log row, so
            ' all of them match.
            Dim dtNow As Date = Now
            Using cn = Db.Open()
                ' Leaving this Using without Commit, whether through an exception or the "" return
                ' below, rolls back everything done on the connection.
                Using tx = cn.BeginTransaction()
                    ' An empty result is read as "no month closed now". The year-end check still
                    ' runs, this time against the last closed month.
                    Dim strMonth As String = WsMonthClose.WsMonthClose.CloseMonth(cn, strCompId, strLocCode, strUserId, dtNow)
                    ' This is read on the same connection, so it sees the month that was just
                    ' closed.
                    Dim objLast As Object = Db.Scalar(cn, "SELECT MAX(END_DATE) FROM SndHoMonthClose WHERE COM_ID = ? AND LOC_ID = ? AND STATUS = 'C'", strCompId, strLocCode)
                    If objLast Is Nothing OrElse IsDBNull(objLast) Then Return ""
                    Dim dtEnd As Date = CDate(objLast)
                    Dim blnClosed As Boolean = strMonth <> ""
                    If strMonth = "" Then strMonth = WsMonthClose.WsMonthClose.MonthName(dtEnd)
                    For Each strLob As String In strLobs
                        ' MONTH is logged only when a month was actually closed in this call.
                        If blnClosed Then Db.Execute(cn, "INSERT INTO SndMonthCloseLog VALUES (?, ?, ?, 'MONTH', ?, ?, ?, ?)", strCompId, strLocCode, strLob, strMonth, strTags, strUserId, dtNow)
                        Dim dtYear As New DataTable
                        ' Selects the division's open year whose UPTO_DATE falls on the same day
                        ' as the closed month's end.
                        Using da As New Mono.Data.Sqlite.SqliteDataAdapter(New Mono.Data.Sqlite.SqliteCommand("SELECT * FROM SndHoAccPeriod WHERE COM_ID = @c AND LOB_ID = @b AND LOC_ID = @l AND UPPER(PARAM_VALUE) = 'OPEN' AND date(UPTO_DATE) = date(@d)", cn))
                            da.SelectCommand.Parameters.AddWithValue("@c", strCompId)
                            da.SelectCommand.Parameters.AddWithValue("@b", strLob)
                            da.SelectCommand.Parameters.AddWithValue("@l", strLocCode)
                            ' The date is sent as text in the "yyyy-MM-dd HH:mm:ss" form, which
                            ' SQLite date() can parse.
                            da.SelectCommand.Parameters.AddWithValue("@d", dtEnd.ToString("yyyy-MM-dd HH:mm:ss"))
                            da.Fill(dtYear)
                        End Using
                        For Each dtrYear As DataRow In dtYear.Rows
                            ' The year ends with this month: close it, open the next year and its first month.
                            Dim dtFrom As Date = CDate(dtrYear("UPTO_DATE")).Date.AddDays(1)
                            ' Example: YEAR_ID "2023" gives "2024". Val reads only the leading
                            ' number.
                            Dim strNextYear As String = CStr(Val(dtrYear("YEAR_ID").ToString) + 1)
                            ' Closes every row of that year for the division, not only the matched
                            ' row.
                            Db.Execute(cn, "UPDATE SndHoAccPeriod SET PARAM_VALUE = 'CLOSE' WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND YEAR_ID = ?", strCompId, strLob, strLocCode, dtrYear("YEAR_ID").ToString)
                            ' The next year is inserted only when none exists, so it is never
                            ' added twice.
                            If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoAccPeriod WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND YEAR_ID = ?", strCompId, strLob, strLocCode, strNextYear)) = 0 Then
                                ' Example: the next year "2024" becomes PERIOD_ID "P2024" with
                                ' PERIOD_NAME "2024-2025", running 2024-04-01 to 2025-03-31.
                                Db.Execute(cn, "INSERT INTO SndHoAccPeriod (COM_ID, LOB_ID, LOC_ID, YEAR_ID, PERIOD_ID, PERIOD_NAME, FROM_DATE, UPTO_DATE, PARAM_VALUE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 'OPEN')",
                                           strCompId, strLob, strLocCode, strNextYear, "P" & strNextYear, dtFrom.Year & "-" & dtFrom.AddYears(1).Year, dtFrom, dtFrom.AddYears(1).AddDays(-1))
                            End If
                            ' Called once for each division whose year closed, each time with the
                            ' same location and start date.
                            WsMonthClose.WsMonthClose.OpenMonth(cn, strCompId, strLocCode, dtFrom, strUserId, dtNow)
                            ' The YEAR log row names the closed year by its PERIOD_NAME.
                            Db.Execute(cn, "INSERT INTO SndMonthCloseLog VALUES (?, ?, ?, 'YEAR', ?, ?, ?, ?)", strCompId, strLocCode, strLob, dtrYear("PERIOD_NAME").ToString, strTags, strUserId, dtNow)
                        Next
                    Next
                    ' Nothing is kept until this single commit, which covers every division.
                    tx.Commit()
                    Return strMonth
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
