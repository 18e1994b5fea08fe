''' <summary>
''' The attach dialog of order processing (FrmAttach): the customer's open ledger entries
''' (bsARAP's ledger, SndArapLedger) and the receipts, cheques/DDs or notes attached to an invoice,
''' recorded as matchings (SndArap) made by the invoice (TRANSACT_ID = the invoice).
''' </summary>
Partial Public Class bsAttach

    ''' <summary>Company, location, team and account of a document; Nothing when there is none.</summary>
    Private Shared Function DocRow(ByVal strDocId As String) As DataRow
        Dim ds As DataSet = Db.GetDataSet("DOC", "SELECT DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_AMT FROM SndDocument WHERE DOC_ID = ?", strDocId)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>The account's open entries of the team ("%" or a non-team id for all), as bsARAP lists them.</summary>
    Public Function GetArapDocuments(ByVal strLobId As String, ByVal strAccId As String, ByVal strCallArap As String, ByVal strCompId As String, _
                                     ByVal objParam As WsAttach.WsParam, ByVal strLocId As String, ByVal strLoginDate As String) As DataSet
        Try
            Dim objDate As Object = bsOrderProcess.ToDate(strLoginDate)
            Return New bsARAP().GetArapDocuments(bsOrderProcess.LobPattern(strLobId), strAccId, "", strCallArap, strCompId, strLocId, If(objDate Is Nothing, Today, CDate(objDate)))
        Catch ex As Exception
            objParam.ErrorMessage = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The entries a saved matching document set against each other (bsARAP.ViewArapDocuments).</summary>
    Public Function ViewArapDocuments(ByVal strAccId As String, ByVal strTransactId As String, ByVal strSeqId As String, ByVal strCallArap As String, _
                                      ByVal objParam As WsAttach.WsParam) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("ARAP", "SELECT COM_ID, LOC_ID FROM SndArap WHERE ACC_ID = ? LIMIT 1", strAccId)
            Dim strCompId As String = "", strLocId As String = ""
            If ds.Tables(0).Rows.Count > 0 Then strCompId = ds.Tables(0).Rows(0)("COM_ID") & "" : strLocId = ds.Tables(0).Rows(0)("LOC_ID") & ""
            Return New bsARAP().ViewArapDocuments(strAccId, strTransactId, strSeqId, strCallArap, strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when a pending post-dated cheque is attached to the invoice.</summary>
    Public Function InvoiceAttached(ByVal strInvId As String, ByVal objParam As WsAttach.WsParam) As Boolean
        Try
            Dim dr As DataRow = DocRow(strInvId)
            If dr Is Nothing Then Return False
            Return New bsARAP().InvoiceAttached(strInvId, dr("COM_ID") & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The amount of the pending cheques/DDs attached to the invoice.</summary>
    Public Function GetDDValue(ByVal strInvId As String, ByVal objParam As WsAttach.WsParam) As Double
        Try
            Dim dr As DataRow = DocRow(strInvId)
            If dr Is Nothing Then Return 0
            Return New bsARAP().GetDDValue(strInvId, dr("COM_ID") & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The amount attached to the invoice (pending cheques/DDs), into dblAmount.</summary>
    Public Sub AttachedDDAmt(ByVal strInvId As String, ByRef dblAmount As Double, ByVal objParam As WsAttach.WsParam)
        Try
            Call New bsARAP().AttachedDDAmt(strInvId, dblAmount)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>True when an invoice of the account in the team has a pending post-dated cheque attached.</summary>
    Public Function IsMandtoryCD(ByVal strAccId As String, ByVal strLobId As String, ByVal objParam As WsAttach.WsParam) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndPDCInvoice i JOIN SndBlankcheque c ON c.DOC_ID = i.DOC_ID JOIN SndDocument d ON d.DOC_ID = i.INV_ID " & _
                "WHERE d.ACC_ID = ? AND IFNULL(d.LOB_ID, '') LIKE ? AND c.STATUS = 'N' AND IFNULL(c.ACTIVE, 'Y') = 'Y'", strAccId, bsOrderProcess.LobPattern(strLobId))) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sets the invoice (for dblAmount, or its open amount when 0) against the entries ticked in
    ''' the details (AdjustCreditAmount / AdjustDebitAmount), one SndArap row a pair.
    ''' </summary>
    Private Shared Sub MatchInvoice(ByVal strInvId As String, ByVal dblAmount As Double, ByVal dsDetails As DataSet, ByVal dtDate As Date, ByVal objParam As WsAttach.WsParam)
        objParam.ErrorMessage = ""
        Dim dr As DataRow = DocRow(strInvId)
        If dr Is Nothing Then objParam.ErrorMessage = "Invoice " & strInvId & " not found." : Exit Sub
        If dblAmount <= 0 Then
            dblAmount = Val(dr("DOC_AMT") & "") - Val(Db.Scalar("SELECT IFNULL(SUM(AMOUNT), 0) FROM SndArap WHERE IFNULL(REVERSED, 'N') = 'N' AND DR_ID = ?", strInvId) & "")
        End If
        Dim lstEntries As New List(Of bsARAP.ArapEntry)
        lstEntries.Add(New bsARAP.ArapEntry(strInvId, 1, True, dblAmount))
        If dsDetails IsNot Nothing AndAlso dsDetails.Tables.Count > 0 Then bsARAP.AddDetails(lstEntries, dsDetails.Tables(0), "DocID")
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                bsARAP.Match(cn, strInvId, dr("ACC_ID") & "", dr("LOB_ID") & "", lstEntries, dr("COM_ID") & "", dr("LOC_ID") & "", dtDate, "")
                tx.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>Sets the invoice against the ticked entries for dblAmount (0: its open amount).</summary>
    Public Sub AdjustInvoice(ByVal strInvId As String, ByVal dblAmount As Double, ByVal dsDetails As DataSet, ByVal objParam As WsAttach.WsParam)
        Try
            MatchInvoice(strInvId, dblAmount, dsDetails, Today, objParam)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Records the ticked entries set against the invoice for dblAmount.</summary>
    Public Sub InsertUnadjustedMatch(ByVal strLobId As String, ByVal strAccId As String, ByVal strAmtOrDeduc As String, ByVal strCallArap As String, ByVal strInvId As String, _
                                     ByVal dtDocDate As Date, ByVal dblAmount As Double, ByVal dsDetails As DataSet, ByVal strLoginDate As String, ByVal objParam As WsAttach.WsParam)
        Try
            Dim objDate As Object = bsOrderProcess.ToDate(strLoginDate)
            MatchInvoice(strInvId, dblAmount, dsDetails, If(objDate Is Nothing, Today, CDate(objDate)), objParam)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Frees the cheques/DDs attached to a fully settled invoice (their SndPDCInvoice rows).</summary>
    Public Sub ReleaseCheque(ByVal strInvId As String, ByVal strAccId As String, ByVal strBCDD As String, ByVal strLocId As String, ByVal objParam As WsAttach.WsParam)
        Try
            Db.Execute("DELETE FROM SndPDCInvoice WHERE INV_ID = ? AND DOC_ID IN (SELECT DOC_ID FROM SndBlankcheque WHERE ACC_ID = ?)", strInvId, strAccId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>Attaches the ticked receipts/cheques/notes (AT, or DB for debit notes) to the invoice.</summary>
    Public Sub Insert(ByVal strLobId As String, ByVal strAccId As String, ByVal strAmtOrDeduc As String, ByVal strCallArap As String, ByVal strInvId As String, _
                      ByVal dtDocDate As Date, ByVal strRemarks As String, ByVal dsDetails As DataSet, ByVal objParam As WsAttach.WsParam)
        Try
            MatchInvoice(strInvId, 0, dsDetails, Today, objParam)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    ''' <summary>The bank the invoice's documents go through (order processing's bank details), ending with a separator; "" when none.</summary>
    Public Function GetBankDetails(ByVal strInvId As String, ByVal objParam As WsAttach.WsParam) As String
        Try
            Dim ds As DataSet = Db.GetDataSet("BANK", "SELECT IFNULL(BANK_NAME, '') AS BANK_NAME, IFNULL(BANK_BRANCH, '') AS BANK_BRANCH, IFNULL(BANK_AC, '') AS BANK_AC FROM SndDocDispatch WHERE DOC_ID = ?", strInvId)
            If ds.Tables(0).Rows.Count = 0 OrElse Trim(ds.Tables(0).Rows(0)("BANK_NAME") & "") = "" Then Return ""
            With ds.Tables(0).Rows(0)
                Return "Documents through bank: " & .Item("BANK_NAME") & ", " & .Item("BANK_BRANCH") & " A/c " & .Item("BANK_AC") & ";"
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
