Namespace WsTarget

    ''' <summary>
    ''' Sales targets (FrmTarget): the monthly quantity of each product of the team that a
    ''' territory is to sell in a year (SndSalesTarget, M1 = April … M12 = March). Also the
    ''' territory and year lists that the MIS forms share.
    ''' </summary>
    Partial Public Class WsTarget

        Friend Shared ReadOnly MonthNames() As String = {"APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC", "JAN", "FEB", "MAR"}

        ''' <summary>Left over from the web-service proxy; the work runs in process.</summary>
        Public Timeout As Integer = 100000

        ''' <summary>The territories (entries of the last region level) of the team.</summary>
        Public Function GetTerritory(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                Return Db.GetDataSet("Territory", "SELECT MKTH_ANAL_ID, MKTH_ANAL_CODE, MKTH_ANAL_NAME FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_CODE", strLobId, LastRegionAttribute(strCompId, strLobId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table Year: the accounting years of the company (YEAR_ID, YEAR_NAME), the latest first.</summary>
        Public Function GetYear(ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("Year", "SELECT YEAR_ID, MAX(PERIOD_NAME) AS YEAR_NAME FROM SndHoAccPeriod WHERE COM_ID = ? GROUP BY YEAR_ID ORDER BY YEAR_ID DESC", strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table TARGET: every active product of the team with the territory's targets of the year (APR … MAR).</summary>
        Public Function GetSalesTarget(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strType As String, ByVal strTerritoryId As String) As DataSet
            Try
                Dim strSql As String = "SELECT p.PROD_ID, p.PROD_NAME, p.PROD_CODE"
                For intMonth As Integer = 1 To 12
                    strSql &= ", IFNULL(t.M" & intMonth & ", 0.0) AS " & MonthNames(intMonth - 1)
                Next
                strSql &= " FROM SndHoProduct p LEFT JOIN SndSalesTarget t ON t.PROD_ID = p.PROD_ID AND t.COM_ID = ? AND t.LOB_ID = ? AND t.YEAR_ID = ? AND t.TERRITORY_ID = ?" &
                    " WHERE p.LOB_ID = ? AND IFNULL(p.ISACTIVE, 'Y') = 'Y' ORDER BY p.PROD_NAME"
                Return Db.GetDataSet("TARGET", strSql, strCompId, strLobId, strYearId, strTerritoryId, strLobId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Replaces the territory's targets of the year with the product rows of table 0 (the row
        ''' without a product only carries the month letters and is skipped).
        ''' </summary>
        Public Function InsertTarget(ByVal dsTarget As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strType As String, ByVal strTerritoryId As String) As String
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Db.Execute(cn, "DELETE FROM SndSalesTarget WHERE COM_ID = ? AND LOB_ID = ? AND YEAR_ID = ? AND TERRITORY_ID = ?", strCompId, strLobId, strYearId, strTerritoryId)
                        For Each dtrTarget As DataRow In dsTarget.Tables(0).Rows
                            If dtrTarget("PROD_ID").ToString = "" Then Continue For
                            Dim objValues As New List(Of Object) From {strCompId, strLobId, strYearId, strTerritoryId, dtrTarget("PROD_ID").ToString}
                            For intMonth As Integer = 1 To 12
                                objValues.Add(Val(dtrTarget("M" & intMonth).ToString))
                            Next
                            Db.Execute(cn, "INSERT INTO SndSalesTarget VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", objValues.ToArray)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Target Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The last region level (the territory level) named by gstrLastRegionAttribute.</summary>
        Friend Shared Function LastRegionAttribute(ByVal strCompId As String, ByVal strLobId As String) As String
            Return Convert.ToString(Db.Scalar("SELECT PARAM_VALUE FROM SndIbisParameter WHERE COM_ID = ? AND LOB_ID = ? AND PARAM_ID = 'gstrLastRegionAttribute' LIMIT 1", strCompId, strLobId))
        End Function

    End Class

End Namespace
