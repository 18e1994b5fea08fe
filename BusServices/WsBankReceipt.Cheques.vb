Namespace WsBankReceipt

    ''' <summary>The bank receipt members that the cheque number update (FrmChqNoUpdate) calls.</summary>
    Partial Public Class WsBankReceipt

        ''' <summary>
        ''' The customer's bank receipt cheques at the location; strWhere is the form's " AND
        ''' SndDocument.… / SndPayInSlipData.…" conditions (their 'MM/dd/yyyy' dates read as the stored dates). Columns Checked, DOC_ID, BC_PD_DD,
        ''' OLD_CHQ_NO, Chq No., Chq Date, Chq Amt, Pay In Slip No, Pay In Slip Date, Rec. No., Rec. Date.
        ''' </summary>
        Public Function GetChequeDetails(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal strWhere As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("ChequeDetails", "SELECT SndDocument.DOC_ID, SndPayInSlipData.BC_PD_DD, SndPayInSlipData.CHQ_NO AS OLD_CHQ_NO, SndPayInSlipData.CHQ_NO AS [Chq No.], " & _
                    "SndPayInSlipData.CHQ_DT AS [Chq Date], SndPayInSlipData.CHQ_AMT AS [Chq Amt], SndPayInSlipData.PAY_IN_SLIP_NO AS [Pay In Slip No], " & _
                    "SndPayInSlipData.PAY_IN_SLIP_DATE AS [Pay In Slip Date], SndDocument.USER_DOC_NO AS [Rec. No.], SndDocument.DOC_DATE AS [Rec. Date] " & _
                    "FROM SndDocument JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = SndDocument.DOC_ID " & _
                    "WHERE SndDocument.LOC_ID = ? AND SndDocument.COM_ID = ? AND SndDocument.ACC_ID = ? AND SndDocument.DOC_TYPE = 'BR'" & bsJournalEntry.SqlDates(strWhere), strLocId, strCompId, strAccId)
                Dim dc As DataColumn = ds.Tables(0).Columns.Add("Checked", GetType(Boolean))
                dc.SetOrdinal(0)
                For Each dr As DataRow In ds.Tables(0).Rows
                    dr("Checked") = False
                Next
                ds.Tables(0).AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table 0: DOC_ID, CHQ_NO (new), OLD_CHQ_NO, COM_ID, LOC_ID. A post-dated cheque's register row takes the new number too.</summary>
        Public Function UpdateChqNo(ByVal dsCheques As DataSet, ByVal strLocId As String, ByVal strCompId As String) As String
            Try
                Dim intCount As Integer = 0
                For Each dr As DataRow In dsCheques.Tables(0).Rows
                    If Trim(dr("CHQ_NO") & "") = "" Then Return "Cheque No cannot be blank (Old Cheque No " & dr("OLD_CHQ_NO") & ")"
                Next
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsCheques.Tables(0).Rows
                            Dim strPdc As String = CStr(Db.Scalar(cn, "SELECT PDC_DOC_ID FROM SndPayInSlipData WHERE DOC_ID = ? AND CHQ_NO = ?", dr("DOC_ID"), dr("OLD_CHQ_NO")) & "")
                            intCount += Db.Execute(cn, "UPDATE SndPayInSlipData SET CHQ_NO = ? WHERE DOC_ID = ? AND CHQ_NO = ? AND LOC_ID = ? AND COM_ID = ?", _
                                Trim(dr("CHQ_NO") & ""), dr("DOC_ID"), dr("OLD_CHQ_NO"), strLocId, strCompId)
                            If strPdc <> "" Then
                                Db.Execute(cn, "UPDATE SndBlankcheque SET CHQ_NO = ? WHERE DOC_ID = ?", Trim(dr("CHQ_NO") & ""), strPdc)
                                ChequeRegister.SyncPDC(cn, strPdc)
                            End If
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return intCount & " Cheque No(s) Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
