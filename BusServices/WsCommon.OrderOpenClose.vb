Namespace WsCommon

    ''' <summary>Order open/close: the last date for order entry of each location (parameter gstrLastDayOfMonth).</summary>
    Partial Public Class WsCommon

        ''' <summary>The company's teams as table tblTeam (LOB_ID, LOB_NAME).</summary>
        Public Function getLobData(ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("tblTeam", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? ORDER BY LOB_NAME", strCompId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Every location of the company with its last date for order entry in the team, as table
        ''' tblLastLog (LOC_ID, LOC_NAME, Last Date for Order Entry: empty when not set).
        ''' </summary>
        Public Function getLastLogDateLoc(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("tblLastLog", "SELECT L.LOC_ID, L.LOC_NAME, (SELECT MAX(P.PARAM_VALUE) FROM SndIbisParameter P WHERE P.COM_ID = L.COM_ID " & _
                    "AND P.LOB_ID = ? AND P.LOC_ID = L.LOC_ID AND P.PARAM_ID = 'gstrLastDayOfMonth') AS LAST_DATE FROM SndHoLocation L WHERE L.COM_ID = ? ORDER BY L.LOC_NAME", strLobId, strCompId)
                Dim dt As DataTable = ds.Tables("tblLastLog")
                dt.Columns.Add("Last Date for Order Entry", GetType(Date))
                For Each dr As DataRow In dt.Rows
                    If Not IsDBNull(dr("LAST_DATE")) AndAlso IsDate(dr("LAST_DATE")) Then dr("Last Date for Order Entry") = CDate(dr("LAST_DATE"))
                Next
                dt.Columns.Remove("LAST_DATE")
                dt.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Sets the last date for order entry (gstrLastDayOfMonth, kept as yyyy-MM-dd) of each location
        ''' in table OrdData (LOC_ID, PARAM_VALUE) for the team, in one transaction.
        ''' </summary>
        Public Function UpdateOrderMnthDT(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal dsData As DataSet) As String
            Try
                If dsData Is Nothing OrElse dsData.Tables("OrdData").Rows.Count = 0 Then Return "No Location Selected"
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsData.Tables("OrdData").Rows
                            Dim strDate As String = CDate(dr("PARAM_VALUE")).ToString("yyyy-MM-dd")
                            If Db.Execute(cn, "UPDATE SndIbisParameter SET PARAM_VALUE = ? WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ? AND PARAM_ID = 'gstrLastDayOfMonth'", _
                                    strDate, strCompId, strLobId, dr("LOC_ID")) = 0 Then
                                Db.Execute(cn, "INSERT INTO SndIbisParameter (COM_ID, LOB_ID, LOC_ID, PARAM_ID, PARAM_VALUE) VALUES (?, ?, ?, 'gstrLastDayOfMonth', ?)", strCompId, strLobId, dr("LOC_ID"), strDate)
                            End If
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Details Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
