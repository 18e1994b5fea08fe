''' <summary>
''' Pack lists (SndPackList, lines in SndPackListDetail) made from pending sales orders (SndOrder,
''' SndOrderDetail), and the invoice or stock transfer that a pack list becomes: a SndDocument row
''' (DOC_TYPE IN, or ST for a transfer), its lines (SndDocDetail), its billing elements
''' (SndDocElement, SndDocTax) and the stock it takes (SndStockLedger, SndBatch.QTY).
''' </summary>
Partial Public Class bsPackList

    ''' <summary>The layout of the lines PostDocument posts.</summary>
    Public Shared Function NewPostLines() As DataTable
        Dim dt As New DataTable("Lines")
        dt.Columns.Add("PROD_ID", GetType(String))
        dt.Columns.Add("BATCH_ID", GetType(String))
        dt.Columns.Add("QTY", GetType(Double))
        dt.Columns.Add("FREE_QTY", GetType(Double))
        dt.Columns.Add("RATE", GetType(Double))
        dt.Columns.Add("DISC_PER", GetType(Double))
        dt.Columns.Add("TAX_PER", GetType(Double))
        Return dt
    End Function

    ''' <summary>
    ''' Posts a document from its lines: SndDocument (amount = the elements' net value; when no
    ''' elements are given they are worked out from the lines), SndDocDetail, SndDocElement/SndDocTax,
    ''' and for every line a stock movement out (SndStockLedger) and the batch quantity reduced. When
    ''' strPklId is given the pack list is marked invoiced (STATUS I, INV_DOC_ID) in the same
    ''' transaction. Returns the message for the user.
    ''' </summary>
    Public Shared Function PostDocument(ByVal objInfo As WsPackList.fnaPackList, ByVal objLogin As WsPackList.fnaLoginData, ByVal strDocType As String, ByVal strSubType As String, _
                                        ByVal strAccId As String, ByVal strPklId As String, ByVal dtLines As DataTable, _
                                        ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsProductTax As DataSet) As String
        If dsElement Is Nothing OrElse dsElement.Tables.Count = 0 Then
            dsElement = New DataSet : dsTax = New DataSet : dsProductTax = New DataSet
            bsBilling.Calculate(dtLines, strPklId, objInfo.StrPklCustBillBase, dsElement, dsTax, dsProductTax)
        End If
        Dim dblNet As Double = bsBilling.NetValue(dsElement)
        Dim dtDate As Date = bsBilling.LoginDate(objLogin.LogDate)
        Dim strDocNo As String = ""
        Dim strSoId As String = ""
        Using cn = Db.Open()
            Using tx = cn.BeginTransaction()
                If strPklId <> "" Then
                    Dim objSo As Object = Db.Scalar(cn, "SELECT SO_ID FROM SndPackList WHERE PKL_ID = ?", strPklId)
                    If objSo IsNot Nothing AndAlso Not IsDBNull(objSo) Then strSoId = CStr(objSo)
                End If
                Dim strDocId As String = bsBilling.NewDocument(cn, objLogin.CompCode, objLogin.LocCode, objLogin.LOB, strDocType, strSubType, dtDate, strAccId, dblNet, strSoId, strPklId, objLogin.UserId, strDocNo)
                ' An invoice falls due the customer's credit days (its terms for the team) after its date.
                If strDocType = "IN" Then Db.Execute(cn, "UPDATE SndDocument SET DUE_DATE = ? WHERE DOC_ID = ?", dtDate.AddDays(Val(Db.Scalar(cn, "SELECT CUST_CREDIT_DAYS FROM SndCustLimit WHERE ACC_ID = ? AND LOB_ID = ?", strAccId, objLogin.LOB) & "")), strDocId)
                Dim intLine As Integer = 0
                For Each dr As DataRow In dtLines.Rows
                    intLine += 1
                    Dim dblQty As Double = Val(dr("QTY").ToString), dblFree As Double = Val(dr("FREE_QTY").ToString)
                    Dim dblRate As Double = Val(dr("RATE").ToString), dblDisc As Double = Val(dr("DISC_PER").ToString), dblTax As Double = Val(dr("TAX_PER").ToString)
                    Dim dblAmt As Double = Math.Round(dblQty * dblRate * (1 - dblDisc / 100), 2)
                    Db.Execute(cn, "INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, TAX_AMT, AMOUNT) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strDocId, intLine, dr("PROD_ID"), dr("BATCH_ID"), dblQty, dblFree, dblRate, dblDisc, dblTax, Math.Round(dblAmt * dblTax / 100, 2), dblAmt)
                    StockOut(cn, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strDocId, dtDate, CStr(dr("PROD_ID")), CStr(dr("BATCH_ID")), dblQty + dblFree)
                Next
                bsBilling.SaveElements(cn, strDocId, dsElement, dsTax, dsProductTax)
                If strPklId <> "" Then
                    Db.Execute(cn, "UPDATE SndPackList SET STATUS = 'I', INV_DOC_ID = ?, PKL_VALUE = ? WHERE PKL_ID = ?", strDocId, dblNet, strPklId)
                End If
                tx.Commit()
            End Using
        End Using
        objInfo.DocId = strDocNo
        If strDocType = "ST" Then Return "STN No. " & strDocNo & " Generated"
        Return "Invoice No. " & strDocNo & " Generated"
    End Function

    ''' <summary>
    ''' Turns a pack list (objInfo.StrPklID) into an invoice (DOC_TYPE IN, sub type SUBTRANSTYPE) with
    ''' the given elements, or, for a transfer (CONST_DOCTYPE_TRANSFERINVOICE INST), into a stock
    ''' transfer note (DOC_TYPE ST) whose elements are worked out here. A pack list that is not open
    ''' is refused. Returns the message to show; on failure "" with ErrorMessage set (invoice) or
    ''' a text starting with ERR (transfer).
    ''' </summary>
    Public Function InsertData(ByVal objInfo As WsPackList.fnaPackList, ByVal objLogin As WsPackList.fnaLoginData, ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsProductTax As DataSet, _
                               ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Dim blnTransfer As Boolean = (objInfo.CONST_DOCTYPE_TRANSFERINVOICE = "INST") OrElse (objInfo.TRANSTYPE = "STN")
        Try
            Dim objStatus As Object = Db.Scalar("SELECT STATUS FROM SndPackList WHERE PKL_ID = ?", objInfo.StrPklID)
            If objStatus Is Nothing OrElse IsDBNull(objStatus) Then Throw New ApplicationException("Packlist not found.")
            If CStr(objStatus) <> "P" Then Throw New ApplicationException("Packlist is already processed.")
            Dim dsLines As DataSet = Db.GetDataSet("Lines", "SELECT PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER FROM SndPackListDetail WHERE PKL_ID = ? ORDER BY LINE_NO", objInfo.StrPklID)
            Dim dtLines As DataTable = NewPostLines()
            For Each dr As DataRow In dsLines.Tables(0).Rows
                dtLines.ImportRow(dr)
            Next
            Dim strSubType As String = If(objInfo.SUBTRANSTYPE, "")
            ' A cash memo pack list (CM) makes an invoice-cash memo (IC), the kind its order process lists.
            If strSubType = "CM" Then strSubType = "IC"
            If blnTransfer Then
                If objInfo.CONST_SUBDOCTYPE_TRANSFERINVOICE <> "" Then strSubType = objInfo.CONST_SUBDOCTYPE_TRANSFERINVOICE
                Return PostDocument(objInfo, objLogin, "ST", strSubType, objInfo.StrPklCustID, objInfo.StrPklID, dtLines, Nothing, Nothing, Nothing)
            End If
            Return PostDocument(objInfo, objLogin, "IN", strSubType, objInfo.StrPklCustID, objInfo.StrPklID, dtLines, dsElement, dsTax, dsProductTax)
        Catch ex As Exception
            objInfo.ErrorMessage = ex.Message
            If blnTransfer Then Return "ERR: " & ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Takes a quantity of a batch out of stock: a movement in SndStockLedger (an opening movement of
    ''' the batch's quantity first, when the batch has none yet, so that the ledger's sum stays its
    ''' stock) and the batch's QTY reduced.
    ''' </summary>
    Public Shared Sub StockOut(ByVal cn As Object, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocId As String, ByVal dtDate As Date, ByVal strProdId As String, ByVal strBatchId As String, ByVal dblQty As Double)
        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProdId, strBatchId)) = 0 Then
            Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) SELECT ?, ?, LOC_ID, 'OPENING', ?, PROD_ID, BATCH_ID, IFNULL(QTY, 0) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", _
                strCompId, strLobId, dtDate, strLocId, strProdId, strBatchId)
        End If
        Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strLobId, strLocId, strDocId, dtDate, strProdId, strBatchId, -dblQty)
        Db.Execute(cn, "UPDATE SndBatch SET QTY = IFNULL(QTY, 0) - ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", dblQty, strLocId, strProdId, strBatchId)
    End Sub

End Class
