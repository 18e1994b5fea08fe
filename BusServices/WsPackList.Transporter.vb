' Finds the transporter on the customer's newest pack list at a location and company, and hands
' the id and name back through two ByRef strings.
Namespace WsPackList

    Partial Public Class WsPackList

        ''' <summary>The transporter of the customer's last invoiced pack list (name and id; both "" when none).</summary>
        Public Sub GetTransporter(ByVal strAccId As String, ByRef strTransName As String, ByRef strTransCode As String, ByVal strLocId As String, ByVal strCompId As String)
            Try
                ' ORDER BY PKL_NO DESC LIMIT 1 keeps only the highest pack-list number. The inner
                ' JOIN leaves out lists whose transporter id has no SndTransporter row.
                Dim ds As DataSet = Db.GetDataSet("Transporter", "SELECT t.TRANSPORTER_ID, t.TRANSPORTER_NAME FROM SndPackList p JOIN SndTransporter t ON t.TRANSPORTER_ID = p.TRANSPORTER_ID " & _
                    "WHERE p.ACC_ID = ? AND p.LOC_ID = ? AND p.COM_ID = ? ORDER BY p.PKL_NO DESC LIMIT 1", strAccId, strLocId, strCompId)
                ' The outputs are cleared only after the query succeeds, so if it throws, the
                ' caller's strings keep their earlier values.
                strTransName = "" : strTransCode = ""
                If ds.Tables(0).Rows.Count > 0 Then
                    strTransCode = ds.Tables(0).Rows(0)("TRANSPORTER_ID").ToString
                    strTransName = ds.Tables(0).Rows(0)("TRANSPORTER_NAME").ToString
                End If
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Sub

    End Class

End Namespace
