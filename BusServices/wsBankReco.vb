Namespace wsBankReco

    ''' <summary>
    ''' Bank reconciliation (frmBankReco): the receipts and payments of a bank book whose cheque has
    ''' no clearing date yet (SndPayInSlipData.CLEARING_DATE), and the clearing dates the user gives.
    ''' </summary>
    Partial Public Class wsBankReco

        ''' <summary>The web service's time-out (ms); kept for the callers, the work runs in process.</summary>
        Public Property Timeout As Integer = 100000

        ''' <summary>
        ''' Location (Loc_Name, Loc_ID: the login location, every location at head office) and
        ''' Account (Acc_Name, Acc_ID: the bank books of those locations).
        ''' </summary>
        Public Function Fillcombo(ByVal strLocId As String) As DataSet
            Try
                Dim strLike As String = IIf(strLocId = "HDOF", "%", strLocId)
                Dim ds As DataSet = Db.GetDataSet("Location", "SELECT LOC_NAME AS Loc_Name, LOC_ID AS Loc_ID FROM SndHoLocation WHERE LOC_ID LIKE ? ORDER BY LOC_NAME", strLike)
                Return Db.Fill(ds, "Account", "SELECT MIN(BANKNAME) AS Acc_Name, ACC_ID AS Acc_ID FROM SndCashBank WHERE LOC_ID LIKE ? AND IFNULL(CASHBANK, 'B') <> 'C' AND ACC_ID IS NOT NULL " & _
                    "GROUP BY ACC_ID ORDER BY Acc_Name", strLike)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Table fillView: Doc_ID, Doc_No (BR/BP and number), Doc_Date, Chq_No, Chq_Dt, Favouring,
        ''' Doc_Amt, Status (N) of the location's receipts and payments on the bank book not yet cleared.
        ''' </summary>
        Public Function FillView(ByVal strLocId As String, ByVal strAccId As String) As DataSet
            Try
                Return Db.GetDataSet("fillView", "SELECT d.DOC_ID AS Doc_ID, d.DOC_TYPE || ' ' || IFNULL(d.USER_DOC_NO, d.DOC_NO) AS Doc_No, strftime('%d/%m/%Y', d.DOC_DATE) AS Doc_Date, " & _
                    "IFNULL(p.CHQ_NO, '') AS Chq_No, IFNULL(strftime('%d/%m/%Y', p.CHQ_DT), '') AS Chq_Dt, IFNULL(a.ACC_NAME, IFNULL(d.RECEIVED_FROM, '')) AS Favouring, " & _
                    "printf('%.2f', IFNULL(d.DOC_AMT, 0)) AS Doc_Amt, 'N' AS Status FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = d.ACC_ID " & _
                    "WHERE d.LOC_ID = ? AND d.BANK_ID = ? AND d.DOC_TYPE IN ('BR', 'BP') AND IFNULL(d.STATUS, 'N') <> 'C' AND p.CLEARING_DATE IS NULL ORDER BY d.DOC_DATE, d.DOC_TYPE, d.DOC_NO", strLocId, strAccId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Gives the rows marked Y of table sndpayinslipdata (LocID, DocID, ClearingDate, Status)
        ''' their clearing date; nothing is saved when a marked row has no date or one before its
        ''' document date. The message to show.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsSave As DataSet) As String
            Try
                Dim lstRows As New List(Of DataRow)
                For Each dr As DataRow In dsSave.Tables(0).Rows
                    If Trim(dr("Status") & "") = "Y" Then lstRows.Add(dr)
                Next
                If lstRows.Count = 0 Then Return "We need atleast one entry to save"
                For Each dr As DataRow In lstRows
                    Dim objDocDate As Object = Db.Scalar("SELECT DOC_DATE FROM SndDocument WHERE DOC_ID = ?", dr("DocID") & "")
                    Dim strNo As String = CStr(Db.Scalar("SELECT DOC_TYPE || ' ' || USER_DOC_NO FROM SndDocument WHERE DOC_ID = ?", dr("DocID") & "") & "")
                    If IsDBNull(dr("ClearingDate")) Then Return "Clearing Date is missing for " & strNo & "."
                    If objDocDate IsNot Nothing AndAlso Not IsDBNull(objDocDate) AndAlso CDate(dr("ClearingDate")).Date < CDate(objDocDate).Date Then
                        Return "Clearing Date of " & strNo & " should not be before its document date."
                    End If
                Next
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In lstRows
                            Db.Execute(cn, "UPDATE SndPayInSlipData SET CLEARING_DATE = ?, MODIFIED_DATE = ? WHERE DOC_ID = ? AND LOC_ID = ?", CDate(dr("ClearingDate")).Date, Now, dr("DocID") & "", dr("LocID") & "")
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return lstRows.Count & " entries reconciled sucessfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
