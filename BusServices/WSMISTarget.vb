' Reads and saves per-product MIS sales targets for one company, team, year, sale type and
' territory, alongside lookups of territories and years (taken from WsTarget) and of sale types.
' GetSalesTarget returns every active product of the team, with zeros where no SndMISTarget row
' exists yet. InsertTarget deletes the rows of the same five keys and inserts one row per product
' inside a single transaction. Every method turns a failure into an ApplicationException that
' carries only the original message.
Namespace WSMISTarget

    ''' <summary>
    ''' MIS sales targets (FrmMISTarget): like the sales targets, by sale type (primary or
    ''' secondary) and with a rate per product (SndMISTarget).
    ''' </summary>
    Partial Public Class WSMISTarget

        Public Timeout As Integer = 100000

        ''' <summary>
        ''' Delegates to a new WsTarget instance, so this screen lists the same territories as the
        ''' sales-target screen.
        ''' </summary>
        Public Function GetTerritory(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Return New WsTarget.WsTarget().GetTerritory(strCompId, strLobId)
        End Function

        Public Function GetYear(ByVal strCompId As String) As DataSet
            Return New WsTarget.WsTarget().GetYear(strCompId)
        End Function

        ''' <summary>Table SType: the sale types (SaleType, TYPE_ID).</summary>
        Public Function GetSalesType() As DataSet
            Try
                Return Db.GetDataSet("SType", "SELECT SALE_TYPE AS SaleType, TYPE_ID FROM SndHoSaleType ORDER BY SALE_TYPE")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table TARGET: every active product of the team with its rate and the targets (APR … MAR).</summary>
        Public Function GetSalesTarget(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strTypeId As String, ByVal strTerritoryId As String) As DataSet
            Try
                Dim strSql As String = "SELECT p.PROD_ID, p.PROD_NAME, p.PROD_CODE, IFNULL(t.RATE, 0.0) AS RATE"
                For intMonth As Integer = 1 To 12
                    ' Adds M1 to M12 as columns named by WsTarget.MonthNames: M1 takes
                    ' MonthNames(0) and M12 takes MonthNames(11). A month with no target reads
                    ' 0.0.
                    strSql &= ", IFNULL(t.M" & intMonth & ", 0.0) AS " & WsTarget.WsTarget.MonthNames(intMonth - 1)
                Next
                ' The target filters sit in the ON clause, not in WHERE, so products without a
                ' target row for these keys still come back with rate and months 0.
                strSql &= " FROM SndHoProduct p LEFT JOIN SndMISTarget t ON t.PROD_ID = p.PROD_ID AND t.COM_ID = ? AND t.LOB_ID = ? AND t.YEAR_ID = ? AND t.TYPE_ID = ? AND t.TERRITORY_ID = ?" &
                    " WHERE p.LOB_ID = ? AND IFNULL(p.ISACTIVE, 'Y') = 'Y' ORDER BY p.PROD_NAME"
                ' Arguments follow the placeholders: five for the join, then the team again for
                ' the product filter.
                Return Db.GetDataSet("TARGET", strSql, strCompId, strLobId, strYearId, strTypeId, strTerritoryId, strLobId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Replaces the territory's targets of the year and sale type with the product rows of table 0.</summary>
        Public Function InsertTarget(ByVal dsTarget As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strTypeName As String, ByVal strTerritoryId As String, ByVal strTypeId As String) As String
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' All rows of the five keys are cleared first, so products dropped from
                        ' the grid, or skipped below, end with no target.
                        Db.Execute(cn, "DELETE FROM SndMISTarget WHERE COM_ID = ? AND LOB_ID = ? AND YEAR_ID = ? AND TYPE_ID = ? AND TERRITORY_ID = ?", strCompId, strLobId, strYearId, strTypeId, strTerritoryId)
                        For Each dtrTarget As DataRow In dsTarget.Tables(0).Rows
                            ' Rows without a product id are skipped; a DBNull id also gives ""
                            ' here.
                            If dtrTarget("PROD_ID").ToString = "" Then Continue For
                            ' The INSERT names no columns, so the nineteen values must follow the
                            ' table's column order: keys, product, rate, then M1 to M12. Val turns
                            ' blank or non-numeric cells into 0. The input table must hold columns
                            ' M1 to M12, not the month names GetSalesTarget returns.
                            Dim objValues As New List(Of Object) From {strCompId, strLobId, strYearId, strTypeId, strTerritoryId, dtrTarget("PROD_ID").ToString, Val(dtrTarget("RATE").ToString)}
                            For intMonth As Integer = 1 To 12
                                objValues.Add(Val(dtrTarget("M" & intMonth).ToString))
                            Next
                            Db.Execute(cn, "INSERT INTO SndMISTarget VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", objValues.ToArray)
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' strTypeName only shapes this message; the rows are keyed by strTypeId.
                Return strTypeName & " Target Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
