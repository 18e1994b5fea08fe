Namespace WsBatchMaster

    ''' <summary>Batch master services of the mfg/expiry date update screen.</summary>
    Partial Public Class WsBatchMaster

        ''' <summary>
        ''' Sets the manufacturing and expiry dates (MFG_DATE, EXP_DATE as MM/dd/yyyy) of each batch
        ''' of the table (COM_ID, LOC_ID, PROD_ID, BATCH_ID). Returns the message the screen shows.
        ''' </summary>
        Public Function UpdateMfgExpDateOfBatch(ByVal dsBatch As DataSet, ByVal strUserId As String, ByVal strCompId As String, ByVal strLocId As String) As String
            Try
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsBatch.Tables(0).Rows
                            Dim dtmMfg As Date = Date.ParseExact(CStr(dr("MFG_DATE")), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                            Dim dtmExp As Date = Date.ParseExact(CStr(dr("EXP_DATE")), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                            If dtmExp < dtmMfg Then Return "Manufacturing Date can't be more than Expiry Date For Batch " & CStr(dr("BATCH_ID"))
                            intCount += Db.Execute(cn, "UPDATE SndBatch SET MFG_DATE = ?, EXP_DATE = ?, USER_ID = ?, LOG_DATE = ? WHERE COM_ID = ? AND LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                                dtmMfg, dtmExp, strUserId, Now, CStr(dr("COM_ID")), CStr(dr("LOC_ID")), CStr(dr("PROD_ID")), CStr(dr("BATCH_ID")))
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return intCount & " Batch(es) Updated Sucessfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
