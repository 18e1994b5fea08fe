' Saves the clearing dates entered on the cheque clearance screen. It runs one UPDATE of
' SndPayInSlipData for each row of the first table, all in one transaction, and reports how many
' rows changed.
Namespace WsChqClearance

    ''' <summary>Saves the clearing dates of cheque clearance.</summary>
    Partial Public Class WsChqClearance

        ''' <summary>Table 0 of dsCheques: DOC_ID (the bank receipt), CLEARING_DATE.</summary>
        Public Function UpdateChqDetails(ByVal strCompId As String, ByVal dsCheques As DataSet, ByVal strUserId As String) As String
            Try
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsCheques.Tables(0).Rows
                            ' CDate(...).Date drops any time of day. The count added here is the
                            ' number of rows matched by DOC_ID and company, so a DOC_ID that
                            ' matches nothing adds 0.
                            intCount += Db.Execute(cn, "UPDATE SndPayInSlipData SET CLEARING_DATE = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE DOC_ID = ? AND COM_ID = ?", _
                                CDate(dr("CLEARING_DATE")).Date, strUserId, Now, dr("DOC_ID"), strCompId)
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' An empty table, or rows that matched nothing, leave the count at 0 and return
                ' this message.
                If intCount = 0 Then Return "No Cheques to Update"
                Return intCount & " Cheque(s) Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
