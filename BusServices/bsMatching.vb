''' <summary>Accounts that credit/debit notes and matching pick.</summary>
Partial Public Class bsMatching

    ''' <summary>
    ''' The accounts of a location (table Customer: ACC_NAME, ACC_NAME_CITY, ACC_CODE, acc_id,
    ''' TAX_BASE): strAccId an account or "%", strAccType the account type, strCustType a customer
    ''' type or "%"; active accounts only.
    ''' </summary>
    Public Function GetCustomer(ByVal strLocId As String, ByVal strLobId As String, ByVal strComId As String, ByVal strAccId As String, ByVal strAccType As String, ByVal strCustType As String) As DataSet
        Try
            Return Db.GetDataSet("Customer", "SELECT ACC_NAME, ACC_NAME || CASE WHEN IFNULL(CITY, '') = '' THEN '' ELSE ', ' || CITY END AS ACC_NAME_CITY, " & _
                "ACC_CODE, ACC_ID AS acc_id, IFNULL(TAX_BASE, 'L') AS TAX_BASE FROM SndAccounts " & _
                "WHERE IFNULL(COM_ID, ?) = ? AND IFNULL(LOC_ID, ?) = ? AND ACC_ID LIKE ? AND IFNULL(ACC_TYPE, 'D') LIKE ? " & _
                "AND IFNULL(CAST(CUST_TYPE_ID AS TEXT), '') LIKE ? AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME", _
                strComId, strComId, strLocId, strLocId, IIf(Trim(strAccId & "") = "", "%", strAccId), IIf(Trim(strAccType & "") = "", "%", strAccType), IIf(Trim(strCustType & "") = "", "%", strCustType))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function


    ''' <summary>The customers the matching screen lists (as GetCustomer).</summary>
    Public Function GetCustomer_Matching(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strAccId As String, ByVal strAccType As String, ByVal strCity As String) As DataSet
        Return GetCustomer(strLocId, strLobId, strCompId, strAccId, strAccType, strCity)
    End Function

    ''' <summary>
    ''' The account's open entries of the team: table 0 as FrmArap lists them (TransactID, SeqId,
    ''' Doc_ID, Acc_ID, Lob_Id, Doc_Type, Doc_Date, Due_Date, user_Doc_No, doc_sub_type, DAmount,
    ''' CAmount, ArapCreditAmt, ArapDebitAmt …) with DOC_AMT, and InvInPDC.
    ''' </summary>
    Public Function FillDataGrid(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strAccId As String, ByVal dtLoginDate As Date) As DataSet
        Try
            Dim ds As DataSet = New bsARAP().GetArapDocuments(strLobId, strAccId, "", "MT", strCompId, strLocId, dtLoginDate)
            Dim dt As DataTable = ds.Tables(0)
            dt.Columns.Add("DOC_AMT", GetType(String))
            For Each dr As DataRow In dt.Rows
                dr("DOC_AMT") = Format(IIf(Val(dr("DAmount") & "") <> 0, Val(dr("DAmount") & ""), Val(dr("CAmount") & "")), "0.00")
            Next
            dt.AcceptChanges()
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when a pending post-dated cheque is attached to the invoice.</summary>
    Public Function InvoiceAttached(ByVal strInvId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID WHERE i.INV_ID = ? AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y'", Trim(strInvId & ""))) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sets the adjusted debit entries of the grid table (DocID, SeqID, TranAccountID, Lob,
    ''' AdjustDebitAmount) against its adjusted credit entries (AdjustCreditAmount); "Records Saved",
    ''' or the reason nothing was saved.
    ''' </summary>
    Public Function InsertMatching(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtLoginDate As Date, _
                                   ByVal dtDocDate As Date, ByVal strYear As String, ByVal dsMatching As DataSet) As String
        Try
            If dsMatching Is Nothing OrElse dsMatching.Tables.Count = 0 Then Return "No Adjustments has been done."
            Dim dt As DataTable = dsMatching.Tables(0)
            Dim lstEntries As New List(Of bsARAP.ArapEntry)
            bsARAP.AddDetails(lstEntries, dt, "DocID")
            Dim dblDr As Double = 0, dblCr As Double = 0
            For Each objEntry As bsARAP.ArapEntry In lstEntries
                If objEntry.IsDebit Then dblDr += objEntry.Amount Else dblCr += objEntry.Amount
            Next
            If dblDr = 0 And dblCr = 0 Then Return "No Adjustments has been done."
            If Math.Round(dblDr, 2) <> Math.Round(dblCr, 2) Then Return "Total adjustable debits & credits should match."
            Dim strAcc As String = "", strLob As String = ""
            For Each dr As DataRow In dt.Rows
                If Val(dr("AdjustDebitAmount") & "") <> 0 Or Val(dr("AdjustCreditAmount") & "") <> 0 Then
                    strAcc = Trim(dr("TranAccountID") & "") : strLob = Trim(dr("Lob") & "")
                    Exit For
                End If
            Next
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim strPrefix As String = strLocId & "/MT/"
                    Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(SUBSTR(TRANSACT_ID, ?) AS INTEGER)), 0) + 1 FROM SndArap WHERE TRANSACT_ID LIKE ?", strPrefix.Length + 1, strPrefix & "%"))
                    bsARAP.Match(cn, strPrefix & intNo.ToString("000000"), strAcc, IIf(strLob = "", strLobId, strLob), lstEntries, strCompId, strLocId, dtDocDate.Date, strUserId)
                    tx.Commit()
                End Using
            End Using
            Return "Records Saved"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
