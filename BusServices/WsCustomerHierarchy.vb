' Shows and saves the territory assigned to each customer for a month of a team. cmdView_Click
' lists the active customers joined to the latest saved month not after the one asked for.
' cmdTerritory supplies the territories to choose from, and CmdSave rewrites the chosen month in
' one transaction.
Namespace WsCustomerHierarchy

    ''' <summary>
    ''' MIS customer hierarchy (FrmMISCustomerHierarchy): the territory of each customer in a month
    ''' (SndMISCustHierarchy); a month not saved yet shows the latest earlier month's territories.
    ''' </summary>
    Partial Public Class WsCustomerHierarchy

        ''' <summary>Table Customer: every active customer with its territory of the month (ISEDIT 0).</summary>
        Public Function cmdView_Click(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strPeriodId As String, ByVal strFlag As String) As DataSet
            Try
                ' Picks the month to show: the largest saved PERIOD_ID not after strPeriodId. For
                ' example, if months 3 and 5 are saved and month 6 is asked for, month 5's
                ' territories appear.
                Dim strPeriod As String = Convert.ToString(Db.Scalar("SELECT MAX(PERIOD_ID) FROM SndMISCustHierarchy WHERE COM_ID = ? AND LOB_ID = ? AND PERIOD_ID <= ?", strCompId, strLobId & "", strPeriodId & ""))
                ' The join conditions on h keep customers without a territory that month, with
                ' MKTH_ANAL_ID NULL. A NULL ACC_TYPE counts as 'D' and a NULL ACTIVE counts as
                ' 'Y'. ISEDIT starts at 0 on every row.
                Return Db.GetDataSet("Customer", "SELECT c.LOC_ID, l.LOC_NAME, c.ACC_CODE, c.ACC_NAME, h.MKTH_ANAL_ID, t.MKTH_ANAL_NAME, 0 AS ISEDIT " &
                    "FROM SndAccounts c LEFT JOIN SndHoLocation l ON l.LOC_ID = c.LOC_ID " &
                    "LEFT JOIN SndMISCustHierarchy h ON h.ACC_CODE = c.ACC_CODE AND h.LOC_ID = c.LOC_ID AND h.COM_ID = ? AND h.LOB_ID = ? AND h.PERIOD_ID = ? " &
                    "LEFT JOIN SndHoMkthAnalysis t ON t.MKTH_ANAL_ID = h.MKTH_ANAL_ID " &
                    "WHERE c.COM_ID = ? AND IFNULL(c.ACC_TYPE, 'D') = 'D' AND IFNULL(c.ACTIVE, 'Y') = 'Y' ORDER BY c.LOC_ID, c.ACC_NAME",
                    strCompId, strLobId & "", strPeriod, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table Territory: the territories of the team.</summary>
        Public Function cmdTerritory(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                ' Lists only the territories of the attribute that WsTarget.LastRegionAttribute
                ' returns for the company and team.
                Return Db.GetDataSet("Territory", "SELECT MKTH_ANAL_ID, MKTH_ANAL_NAME, MKTH_ANAL_CODE FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId & "", WsTarget.WsTarget.LastRegionAttribute(strCompId, strLobId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Replaces the month's customer territories with the rows of table 0 (LOC_ID, ACC_CODE, MKTH_ANAL_ID).</summary>
        Public Function CmdSave(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strPeriodId As String, ByVal dsHierarchy As DataSet) As String
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' Deleting the whole month first makes a save a full replacement; the
                        ' delete and the inserts commit together.
                        Db.Execute(cn, "DELETE FROM SndMISCustHierarchy WHERE COM_ID = ? AND LOB_ID = ? AND PERIOD_ID = ?", strCompId, strLobId & "", strPeriodId & "")
                        For Each dtrCust As DataRow In dsHierarchy.Tables(0).Rows
                            ' A row with a blank territory is skipped, so clearing a customer's
                            ' territory removes it from the month rather than storing an empty
                            ' value.
                            If dtrCust("MKTH_ANAL_ID").ToString = "" Then Continue For
                            ' The INSERT has no column list, so the seven values must follow the
                            ' table's column order: company, team, year, period, location,
                            ' customer code, territory.
                            Db.Execute(cn, "INSERT INTO SndMISCustHierarchy VALUES (?, ?, ?, ?, ?, ?, ?)", strCompId, strLobId & "", strYearId & "", strPeriodId & "",
                                dtrCust("LOC_ID").ToString, dtrCust("ACC_CODE").ToString, dtrCust("MKTH_ANAL_ID").ToString)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Customer Hierarchy Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
