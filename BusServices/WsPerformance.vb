' Serves the monthly performance screen with three lookups and a save: the months of a year, the
' root zones of the sales hierarchy, the HQ territories below a zone, and the employees of one HQ
' with their achievement and target. The screen takes a month from GetMonth and passes its
' FROM_DATE to GetSales. GetSales derives two things from that date: the SndPerformance PERIOD_ID
' and the month column of the MIS target. InsertData writes the grid back under a PERIOD_ID, one
' row per employee. Each method wraps a failure in an ApplicationException that carries only the
' message.
Namespace WsPerformance

    ''' <summary>
    ''' Performance (FrmPerformance): the months of a year, the zones and their head quarters, and
    ''' each employee of an HQ with the value achieved against target in a month (SndPerformance).
    ''' </summary>
    Partial Public Class WsPerformance

        ''' <summary>The twelve months of the accounting year (PERIOD_ID yyyyMM, PERIOD_NAME, FROM_DATE, UPTO_DATE).</summary>
        Public Function GetMonth(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strYearId As String) As DataSet
            Try
                Dim dsMonth As New DataSet
                Dim dtMonth As DataTable = dsMonth.Tables.Add("Month")
                dtMonth.Columns.Add("PERIOD_ID", GetType(String))
                dtMonth.Columns.Add("PERIOD_NAME", GetType(String))
                dtMonth.Columns.Add("FROM_DATE", GetType(Date))
                dtMonth.Columns.Add("UPTO_DATE", GetType(Date))
                ' The year starts at the earliest FROM_DATE of its periods for the company.
                ' Appending an empty string passes empty text rather than Nothing when strYearId
                ' is Nothing. A year with no periods returns the empty Month table instead of
                ' failing.
                Dim objFrom As Object = Db.Scalar("SELECT MIN(FROM_DATE) FROM SndHoAccPeriod WHERE COM_ID = ? AND YEAR_ID = ?", strCompId, strYearId & "")
                If objFrom Is Nothing OrElse IsDBNull(objFrom) Then Return dsMonth
                Dim dtFrom As Date
                ' The provider may hand back a Date or a text. For a text, only the first ten
                ' characters are read, as yyyy-MM-dd, so a time part after them is ignored.
                If TypeOf objFrom Is Date Then
                    dtFrom = CDate(objFrom).Date
                Else
                    dtFrom = Date.ParseExact(Left(objFrom.ToString, 10), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                End If
                ' Twelve periods are laid out from the start date itself, not from the 1st. A year
                ' starting on the 15th gives months running from the 15th to the 14th of the next
                ' month, because each UPTO_DATE is the next start less one day.
                For intMonth As Integer = 0 To 11
                    Dim dtStart As Date = dtFrom.AddMonths(intMonth)
                    dtMonth.Rows.Add(dtStart.ToString("yyyyMM"), dtStart.ToString("MMM-yyyy", Globalization.CultureInfo.InvariantCulture).ToUpper, dtStart, dtStart.AddMonths(1).AddDays(-1))
                Next
                Return dsMonth
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The zones: the entries of the root level of the sales (D) hierarchy.</summary>
        Public Function GetZone(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                ' A zone is any analysis entry whose attribute is of type D and has no parent
                ' attribute, ordered by code.
                Return Db.GetDataSet("Zone", "SELECT a.MKTH_ANAL_ID, a.MKTH_ANAL_CODE, a.MKTH_ANAL_NAME FROM SndHoMkthAnalysis a JOIN SndHoMkthAttribute t ON t.MKTH_ATTB_ID = a.MKTH_ATTB_ID " &
                    "WHERE a.LOB_ID = ? AND t.ATTRIBUTE_ID = 'D' AND IFNULL(t.MKTH_ATTB_PARENT, '') = '' ORDER BY a.MKTH_ANAL_CODE", strLobId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The head quarters of a zone: the territories under it at any depth.</summary>
        Public Function GetHQ(ByVal strCompId As String, ByVal strLobId As String, ByVal strZoneId As String) As DataSet
            Try
                ' The recursive CTE starts from the zone id and keeps adding entries whose parent
                ' is already in the tree; UNION drops repeats, so the walk ends even if parent
                ' links loop. Only entries of the attribute LastRegionAttribute gives are kept, so
                ' the zone itself appears only if it carries that attribute. Parameters follow the
                ' order of the placeholders in the text.
                Return Db.GetDataSet("HQ", "WITH RECURSIVE Tree(ID) AS (SELECT ? UNION SELECT a.MKTH_ANAL_ID FROM SndHoMkthAnalysis a JOIN Tree ON a.MKTH_ANAL_PARENT = Tree.ID) " &
                    "SELECT a.MKTH_ANAL_ID, a.MKTH_ANAL_CODE, a.MKTH_ANAL_NAME FROM SndHoMkthAnalysis a JOIN Tree ON Tree.ID = a.MKTH_ANAL_ID " &
                    "WHERE a.LOB_ID = ? AND a.MKTH_ATTB_ID = ? ORDER BY a.MKTH_ANAL_CODE", strZoneId, strLobId, WsTarget.WsTarget.LastRegionAttribute(strCompId, strLobId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The active employees of the team whose HQ has the code, with the month's achievement
        ''' (NET_VALUE), target and ACH % as saved, else 0 and the MIS target value of the HQ.
        ''' </summary>
        Public Function GetSales(ByVal strCompId As String, ByVal strLobId As String, ByVal strHQCode As String, ByVal strYearId As String, ByVal dtFrom As Date, ByVal dtTo As Date) As DataSet
            Try
                Dim strPeriodId As String = dtFrom.ToString("yyyyMM")
                ' Maps the calendar month onto target columns M1 to M12 of a year starting in
                ' April: April gives ((4 + 8) Mod 12) + 1 = 1, March gives 12 and January gives
                ' 10.
                Dim intMonth As Integer = ((dtFrom.Month + 8) Mod 12) + 1
                ' The zone is the HQ's grandparent, or its parent when that parent has none. Saved
                ' values win; with no SndPerformance row for the employee and month, achievement
                ' and ACH are 0 and the target is the sum of RATE times the month column over the
                ' HQ's SndMISTarget rows. The year id comes first among the parameters because its
                ' placeholder sits in the select list.
                Return Db.GetDataSet("Performance", "SELECT e.COM_ID, e.LOB_ID, l.LOB_NAME, e.EMP_ID AS EMPLOYEE_ID, e.EMP_CODE AS EMPLOYEE_CODE, e.EMP_NAME AS EMPLOYEE_NAME, " &
                    "z.MKTH_ANAL_ID AS ZONE_ID, z.MKTH_ANAL_NAME AS ZONE_NAME, h.MKTH_ANAL_ID AS HQ_ID, h.MKTH_ANAL_CODE AS HQ_CODE, h.MKTH_ANAL_NAME AS HQ_NAME, " &
                    "IFNULL(p.NET_VALUE, 0.0) AS NET_VALUE, " &
                    "IFNULL(p.TARGET_VALUE, (SELECT IFNULL(SUM(t.RATE * t.M" & intMonth & "), 0.0) FROM SndMISTarget t WHERE t.COM_ID = e.COM_ID AND t.LOB_ID = e.LOB_ID AND t.YEAR_ID = ? AND t.TERRITORY_ID = h.MKTH_ANAL_ID)) AS TARGET_VALUE, " &
                    "IFNULL(p.ACH, 0.0) AS ACH " &
                    "FROM SndHoEmployee e JOIN SndHoMkthAnalysis h ON h.MKTH_ANAL_ID = e.HQ_ID LEFT JOIN SndHoLob l ON l.LOB_ID = e.LOB_ID " &
                    "LEFT JOIN SndHoMkthAnalysis d ON d.MKTH_ANAL_ID = h.MKTH_ANAL_PARENT LEFT JOIN SndHoMkthAnalysis z ON z.MKTH_ANAL_ID = IFNULL(d.MKTH_ANAL_PARENT, d.MKTH_ANAL_ID) " &
                    "LEFT JOIN SndPerformance p ON p.COM_ID = e.COM_ID AND p.LOB_ID = e.LOB_ID AND p.PERIOD_ID = ? AND p.EMPLOYEE_ID = e.EMP_ID " &
                    "WHERE e.COM_ID = ? AND e.LOB_ID = ? AND h.MKTH_ANAL_CODE = ? AND IFNULL(e.IS_ACTIVE, 'Y') = 'Y' ORDER BY e.EMP_NAME",
                    strYearId, strPeriodId, strCompId, strLobId, strHQCode)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the month's achievement, target and ACH % of each employee of table 0.</summary>
        Public Function InsertData(ByVal dsPerformance As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strPeriodId As String, ByVal strHQCode As String, ByVal dtFrom As Date, ByVal dtTo As Date) As String
            Try
                ' All rows of one save go through one connection, and Commit runs only after the
                ' last employee, so an exception part-way never reaches Commit.
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dtrEmp As DataRow In dsPerformance.Tables(0).Rows
                            ' Deleting the employee's row for the period before inserting keeps
                            ' one row per company, team, period and employee, so saving a month
                            ' twice replaces it rather than duplicating it.
                            Db.Execute(cn, "DELETE FROM SndPerformance WHERE COM_ID = ? AND LOB_ID = ? AND PERIOD_ID = ? AND EMPLOYEE_ID = ?", strCompId, strLobId, strPeriodId, dtrEmp("EMPLOYEE_ID").ToString)
                            ' The insert is positional, so the values must follow the table's
                            ' column order. Val reads the leading number of each cell's text, and
                            ' an empty or non-numeric cell becomes 0.
                            Db.Execute(cn, "INSERT INTO SndPerformance VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strLobId, strYearId, strPeriodId, strHQCode, dtrEmp("EMPLOYEE_ID").ToString,
                                dtFrom, dtTo, Val(dtrEmp("NET_VALUE").ToString), Val(dtrEmp("TARGET_VALUE").ToString), Val(dtrEmp("ACH").ToString))
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Performance Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
