''' <summary>
''' Reversal of an invoice or stock transfer that a pack list posted: the document is marked
''' reversed (STATUS C), its stock goes back (SndStockLedger, SndBatch.QTY), its adjustments are
''' undone and its pack list is marked reversed.
''' </summary>
Partial Public Class bsRevDC

    ''' <summary>True when the document date falls in the month of the login date.</summary>
    Public Function IsInvCurrentMonth(ByVal strLoginDate As String, ByVal dtInvDate As Date, ByVal strLobId As String, ByVal strLocId As String) As Boolean
        Try
            ' The login date arrives as text, and when bsOrderProcess.ToDate gives Nothing,
            ' today's date is used instead. Only year and month count: a login on 31/03 and a
            ' document of 01/03 of the same year give True.
            Dim objLogin As Object = bsOrderProcess.ToDate(strLoginDate)
            Dim dtLogin As Date = If(objLogin Is Nothing, Today, CDate(objLogin))
            Return dtLogin.Year = dtInvDate.Year AndAlso dtLogin.Month = dtInvDate.Month
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Reverses the document objRev names; returns the message ("... Reversed Sucessfully" or why not).</summary>
    Public Function ReverseDC(ByVal objRev As WsRevDC.RevDC) As String
        Try
            Dim strDocId As String = Trim(objRev.STNINV_DocId & "")
            Dim ds As DataSet = Db.GetDataSet("DOC", "SELECT DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, IFNULL(STATUS, 'A') AS STATUS FROM SndDocument WHERE DOC_ID = ?", strDocId)
            If ds.Tables(0).Rows.Count = 0 Then Return "Document " & objRev.STNINV_DocNo & " not found."
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' A document already at STATUS C is refused before any write, so its stock is not
            ' returned twice.
            If dr("STATUS") & "" = "C" Then Return "Document " & objRev.STNINV_DocNo & " is already reversed."
            Dim objLogin As Object = bsOrderProcess.ToDate(objRev.LoginDate)
            Dim dtDate As Date = If(objLogin Is Nothing, Today, CDate(objLogin))
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' All five writes share one transaction, so if any of them fails, none is
                    ' committed. When a reason code is given, it is added in brackets after
                    ' "Reversed".
                    Db.Execute(cn, "UPDATE SndDocument SET STATUS = 'C', REMARKS = TRIM(IFNULL(REMARKS, '') || ' Reversed' || CASE WHEN IFNULL(?, '') = '' THEN '' ELSE ' (' || ? || ')' END) WHERE DOC_ID = ?", _
                        objRev.Reason_ID, objRev.Reason_ID, strDocId)
                    ' One ledger row is written for each detail line, under the document id with
                    ' "/R" appended and dated on the login date. Each row carries quantity plus
                    ' free quantity as a positive amount.
                    Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) " & _
                        "SELECT ?, ?, ?, ?, ?, PROD_ID, BATCH_ID, IFNULL(QTY, 0) + IFNULL(FREE_QTY, 0) FROM SndDocDetail WHERE DOC_ID = ?", _
                        dr("COM_ID"), dr("LOB_ID"), dr("LOC_ID"), strDocId & "/R", dtDate, strDocId)
                    ' Each batch the document touches gains the sum of its lines at the document's
                    ' location. For example, two lines of batch B1 with 10+2 and 5+0 raise B1's
                    ' QTY by 17.
                    Db.Execute(cn, "UPDATE SndBatch SET QTY = IFNULL(QTY, 0) + IFNULL((SELECT SUM(IFNULL(l.QTY, 0) + IFNULL(l.FREE_QTY, 0)) FROM SndDocDetail l " & _
                        "WHERE l.DOC_ID = ? AND l.PROD_ID = SndBatch.PROD_ID AND l.BATCH_ID = SndBatch.BATCH_ID), 0) WHERE LOC_ID = ? AND EXISTS " & _
                        "(SELECT 1 FROM SndDocDetail l WHERE l.DOC_ID = ? AND l.PROD_ID = SndBatch.PROD_ID AND l.BATCH_ID = SndBatch.BATCH_ID)", strDocId, dr("LOC_ID"), strDocId)
                    Db.Execute(cn, "UPDATE SndArap SET REVERSED = 'Y' WHERE DR_ID = ? OR CR_ID = ?", strDocId, strDocId)
                    Db.Execute(cn, "UPDATE SndPackList SET STATUS = 'C' WHERE INV_DOC_ID = ?", strDocId)
                    tx.Commit()
                End Using
            End Using
            ' ST documents are reported as STN, and any other type as Invoice.
            Return IIf(dr("DOC_TYPE") & "" = "ST", "STN", "Invoice") & " No. " & objRev.STNINV_DocNo & " Reversed Sucessfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
