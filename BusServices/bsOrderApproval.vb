' Reads pending requests and applies the head office's decisions to them. The two SELECT constants
' give both sources the same column names, so one grid and one DataSet layout serve every document
' type; FillCustNOrd splits that result into a customer list and a document list. Each write
' method opens one connection and transaction, walks table Order of the DataSet it is given, turns
' the grid cells into parameters through Cell and CellDate, and calls one Friend Shared helper per
' row. Nothing is committed until every row has been handled. The helpers change only rows that
' are still pending, so a second decision on the same request changes nothing.
Imports Mono.Data.Sqlite

''' <summary>
''' Approval of what the branches send to the head office (FrmOrderApproval): stop-supply requests
''' of sales orders (SOIN, view SndOrderApproval over SndStopSupplyApproval), RGA requests (RGAN,
''' SndRGA DOC_SUB_TYPE 'OA') and credit / debit note requests (CNDN, view SndCNDNApprovalData over
''' the SndDocument requests). The last step of FrmApproval's levels uses the same approve / reject
''' helpers (Friend Shared below).
''' </summary>
Partial Public Class bsOrderApproval

    ''' <summary>
    ''' Ends with a space so that a WHERE clause can be appended directly. The column list is the
    ''' layout that the approval grids and the Order table rely on.
    ''' </summary>
    Private Const CONST_ORDER_SQL As String = "SELECT SndOrderApproval.SND_DOC_ID, SndOrderApproval.COMP_DOC_ID, SndOrderApproval.ACC_ID, " & _
        "SndAccounts.ACC_NAME, SndAccounts.ACC_CODE, SndOrderApproval.SND_ORDER_NO, SndOrderApproval.STOPSUPPLY_REASON, " & _
        "SndOrderApproval.STOPSUPPLY_REASON_DESC, SndOrderApproval.OUTSTANDING_AMOUNT, SndOrderApproval.ORDER_AMOUNT, " & _
        "SndOrderApproval.ACTUAL_CREDIT_LIMIT, SndOrderApproval.DETAILS, SndOrderApproval.REMARKS, SndOrderApproval.SENT_DATE, SndOrderApproval.LOC_ID " & _
        "FROM SndOrderApproval JOIN SndAccounts ON SndAccounts.ACC_ID = SndOrderApproval.ACC_ID "

    ''' <summary>
    ''' Fills the stop-supply-only columns with blanks or zeros and uses DOC_ID as both SND_DOC_ID
    ''' and COMP_DOC_ID. The CNDN helpers therefore receive the request's own DOC_ID.
    ''' </summary>
    Private Const CONST_CNDN_SQL As String = "SELECT SndCNDNApprovalData.DOC_ID AS SND_DOC_ID, SndCNDNApprovalData.DOC_ID AS COMP_DOC_ID, " & _
        "SndCNDNApprovalData.ACC_ID, SndAccounts.ACC_NAME, SndAccounts.ACC_CODE, SndDocument.USER_DOC_NO AS SND_ORDER_NO, " & _
        "'' AS STOPSUPPLY_REASON, '' AS STOPSUPPLY_REASON_DESC, 0 AS OUTSTANDING_AMOUNT, IFNULL(SndDocument.DOC_AMT, 0) AS ORDER_AMOUNT, " & _
        "0 AS ACTUAL_CREDIT_LIMIT, SndDocument.REMARKS AS DETAILS, SndCNDNApprovalData.REMARKS, SndDocument.DOC_DATE AS SENT_DATE, SndCNDNApprovalData.LOC_ID " & _
        "FROM SndCNDNApprovalData JOIN SndDocument ON SndDocument.DOC_ID = SndCNDNApprovalData.DOC_ID " & _
        "JOIN SndAccounts ON SndAccounts.ACC_ID = SndCNDNApprovalData.ACC_ID "

    ''' <summary>Locations (table Location: LOC_NAME, LOC_ID) of the company and the RGA reasons (table Reason: REASON_NAME, REASON_ID, SOURCE_ID).</summary>
    Public Function FillLocations(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strDocType As String) As DataSet
        Try
            ' LOC_ID is matched with LIKE, so a pattern can select several locations. The division
            ' and document type do not change what is read.
            Dim ds As DataSet = Db.GetDataSet("Location", "SELECT LOC_NAME, LOC_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID LIKE ? ORDER BY LOC_NAME", strCompId, strLocId)
            ' The reason list, always SOURCE_ID 'R', is added to the same DataSet as a second
            ' table.
            Return Db.Fill(ds, "Reason", "SELECT REASON_NAME, REASON_ID, SOURCE_ID FROM SndHoReason WHERE SOURCE_ID = 'R' ORDER BY REASON_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The customers (table Customer: ACC_NAME, ACC_ID, ACC_CODE) with documents of the type pending
    ''' at the location, and those documents (table Order: SND_ORDER_NO, SND_DOC_ID, STOPSUPPLY_REASON,
    ''' COMP_DOC_ID, ACC_ID).
    ''' </summary>
    Public Function FillCustNOrd(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strDocType As String) As DataSet
        Try
            Dim strSql As String
            ' Credit / debit note requests are pending while APPROVAL_STATUS is 'N'. Other
            ' documents must be pending 'Y', not yet processed, and of the requested type.
            If strDocType = "CNDN" Then
                strSql = CONST_CNDN_SQL & "WHERE SndCNDNApprovalData.APPROVAL_STATUS = 'N' AND SndCNDNApprovalData.COM_ID = ? AND SndCNDNApprovalData.LOC_ID = ? AND SndCNDNApprovalData.LOB_ID = ?"
            Else
                strSql = CONST_ORDER_SQL & "WHERE SndOrderApproval.PENDING_STATUS = 'Y' AND SndOrderApproval.PROCESS_STATUS = 'N' AND SndOrderApproval.COM_ID = ? " & _
                    "AND SndOrderApproval.LOC_ID = ? AND SndOrderApproval.LOB_ID = ? AND " & DocTypeClause(strDocType)
            End If
            ' Both SQL forms bind company, location and division in that order. ORDER BY
            ' SND_ORDER_NO works for both because each gives that alias.
            Dim dsDocs As DataSet = Db.GetDataSet("Order", strSql & " ORDER BY SND_ORDER_NO", strCompId, strLocId, strLobId)
            Dim ds As New DataSet
            ' With distinct set to True, a customer who has several documents yields a single row.
            ds.Tables.Add(dsDocs.Tables("Order").DefaultView.ToTable("Customer", True, "ACC_NAME", "ACC_ID", "ACC_CODE"))
            ds.Tables("Customer").DefaultView.Sort = "ACC_NAME"
            ' Sorting the view does not reorder the rows, so the view is copied again to store
            ' them sorted by name.
            Dim dtCustomer As DataTable = ds.Tables("Customer").DefaultView.ToTable("Customer")
            ' The unsorted table is dropped because a DataSet cannot hold two tables named
            ' Customer.
            ds.Tables.Clear()
            ds.Tables.Add(dtCustomer)
            ' This keeps one row per document, in the order-number order of the query.
            ds.Tables.Add(dsDocs.Tables("Order").DefaultView.ToTable("Order", False, "SND_ORDER_NO", "SND_DOC_ID", "STOPSUPPLY_REASON", "COMP_DOC_ID", "ACC_ID"))
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Shared Function DocTypeClause(ByVal strDocType As String) As String
        ' SQLite substr is 1-based: characters 13 to 16 of the id hold its type. SOIN also takes
        ' in SOCM documents.
        If strDocType = "SOIN" Then Return "(substr(SndOrderApproval.SND_DOC_ID, 13, 4) = 'SOIN' OR substr(SndOrderApproval.SND_DOC_ID, 13, 4) = 'SOCM')"
        ' The type is placed inside a quoted SQL literal, so any quote in it is doubled.
        Return "substr(SndOrderApproval.SND_DOC_ID, 13, 4) = '" & Replace(strDocType, "'", "''") & "'"
    End Function

    ''' <summary>
    ''' The documents pending approval that the form's filter (strWhere, naming SndOrderApproval or
    ''' SndCNDNApprovalData, SndDocument and SndAccounts) selects; table OrderApproval.
    ''' </summary>
    Public Function OpenOrderApproval(ByVal strWhere As String, ByVal blnRgaApproval As Boolean, ByVal strDocType As String, ByVal strApprovalForAllRGA As String, _
                                      ByVal strApprovalForSaleableRGA As String, ByVal strApprovalForNonSaleableRGA As String) As DataSet
        Try
            ' The filter is inserted as given, so it must be valid SQL over the tables of the
            ' constant chosen here. The oldest sent documents come first.
            Dim strSql As String = If(strDocType = "CNDN", CONST_CNDN_SQL, CONST_ORDER_SQL) & "WHERE " & strWhere & " ORDER BY SENT_DATE, SND_ORDER_NO"
            Return Db.GetDataSet("OrderApproval", strSql)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The lines of an RGA request (its SND_DOC_ID as the approval grid holds it, or its own DOC_ID).</summary>
    Public Function GetOpenRGADetails(ByVal strRGAId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String) As DataSet
        Try
            ' The LEFT JOINs keep lines whose product or reason is missing. Such a line shows its
            ' PROD_ID as the code and blank names, and lines come in SEQ_ID order.
            Return Db.GetDataSet("RGADetails", "SELECT R.PROD_ID AS Prod_id, IFNULL(P.PROD_CODE, R.PROD_ID) AS Prod_Code, IFNULL(P.PROD_NAME, '') AS Prod_name, " & _
                "R.BATCH_ID AS Batch_Id, IFNULL(R.OLD_INV_NO, '') AS old_inv_no, R.INV_QTY AS inv_qty, R.INV_FQTY AS inv_fqty, R.QTY AS Qty, R.FQTY AS FQty, " & _
                "R.PRICE AS Price, R.MRP AS MRP, R.STAX_RATE AS STAX_RATE, R.PROD_VALUE AS PROD_VALUE, IFNULL(N.REASON_NAME, '') AS Reason_name " & _
                "FROM SndRGADetail R LEFT JOIN SndHoProduct P ON P.PROD_ID = R.PROD_ID LEFT JOIN SndHoReason N ON N.REASON_ID = R.REASON_ID " & _
                "WHERE R.DOC_ID = ? ORDER BY R.SEQ_ID", RealDocId(strRGAId))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The document behind an approval grid id: an RGA request's id follows its 12-character head and RGAN.</summary>
    Friend Shared Function RealDocId(ByVal strId As String) As String
        ' A Nothing id is treated as "".
        strId = If(strId, "")
        ' Mid is 1-based. Example: "ABCDEFGHIJKLRGAN123" gives "123"; an id of 16 characters or
        ' fewer comes back as it is.
        If strId.Length > 16 AndAlso Mid(strId, 13, 4) = "RGAN" Then Return Mid(strId, 17)
        Return strId
    End Function

    ''' <summary>
    ''' Returns "" for a missing column, for DBNull and for the literal text "Null"; any other value
    ''' is returned trimmed.
    ''' </summary>
    Private Shared Function Cell(ByVal dr As DataRow, ByVal strCol As String) As String
        If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return ""
        Dim strValue As String = CStr(dr(strCol)).Trim
        Return If(strValue = "Null", "", strValue)
    End Function

    ''' <summary>
    ''' When ToDate returns Nothing this gives DBNull, so the date is written as NULL.
    ''' </summary>
    Private Shared Function CellDate(ByVal dr As DataRow, ByVal strCol As String) As Object
        Dim obj As Object = ChequeRegister.ToDate(Cell(dr, strCol))
        Return If(obj Is Nothing, DBNull.Value, obj)
    End Function

    ''' <summary>
    ''' Approves the rows of table Order (SND_DOC_ID, Reason = the stop-supply type, Approval_No,
    ''' Approval_Date, Approval_By, Remarks, CreditLimitInc): RGA requests for RGAN, the order's pending
    ''' stop-supply requests otherwise. Returns the message to show.
    ''' </summary>
    Public Function UpdateData(ByVal dsUpdate As DataSet, ByVal strLobId As String, ByVal strDocType As String, ByVal strUserId As String, ByVal strSystemIp As String, _
                               ByVal strSystemName As String, ByVal strLobYear As String, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            Dim intCount As Integer = 0
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        ' For RGA, SND_DOC_ID holds the grid id, which RealDocId turns into the
                        ' RGA document's id. For all other types it is the order's id that
                        ' stop-supply requests use as COMP_DOC_ID.
                        If strDocType = "RGAN" Then
                            intCount += ApproveRGA(cn, RealDocId(Cell(dr, "SND_DOC_ID")), "Y", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), Cell(dr, "Approval_By"), Cell(dr, "Remarks"), strUserId)
                        Else
                            ' A blank CreditLimitInc becomes 0 through Val. The count adds up the
                            ' requests actually changed.
                            intCount += ApproveStopSupply(cn, Cell(dr, "SND_DOC_ID"), Cell(dr, "Reason"), "A", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), _
                                Cell(dr, "Approval_By"), Cell(dr, "Remarks"), Val(Cell(dr, "CreditLimitInc")), strUserId)
                        End If
                    Next
                    tx.Commit()
                End Using
            End Using
            ' A count of zero means no selected request was still pending.
            If intCount = 0 Then Return "Nothing was approved: the document(s) are no longer pending."
            Return If(strDocType = "RGAN", "RGA(s) Approved Successfully.", "Order(s) Approved Successfully.")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Keeps the approval details and remarks of every row (stop-supply requests) without approving them.</summary>
    Public Function UpdateRemarks(ByVal dsUpdate As DataSet, ByVal strLobId As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        Dim strType As String = Cell(dr, "Reason")
                        ' Uses the same match as ApproveStopSupply but leaves STATUS at 'P', so
                        ' the requests stay pending. A blank Reason matches every approval type.
                        Db.Execute(cn, "UPDATE SndStopSupplyApproval SET APPROVAL_NO = ?, APPROVAL_DATE = ?, APPROVED_BY = ?, REMARKS = ?, CREDIT_LIMIT_INC = ? " & _
                            "WHERE COMP_DOC_ID = ? AND STATUS = 'P' AND (APPROVAL_TYPE = ? OR ? = '')", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), _
                            Cell(dr, "Approval_By"), Cell(dr, "Remarks"), Val(Cell(dr, "CreditLimitInc")), Cell(dr, "SND_DOC_ID"), strType, strType)
                    Next
                    tx.Commit()
                End Using
            End Using
            ' The same message is returned even when no row matched.
            Return "Details Saved Successfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rejects each row's pending stop-supply requests with status R and a credit increase of 0.
    ''' The number changed is not checked, so the message does not depend on it.
    ''' </summary>
    Public Function RejectOrder(ByVal dsUpdate As DataSet, ByVal strReason As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, _
                                ByVal strSystemIp As String, ByVal strSystemName As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        ApproveStopSupply(cn, Cell(dr, "SND_DOC_ID"), Cell(dr, "Reason"), "R", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), _
                            Cell(dr, "Approval_By"), Cell(dr, "Remarks"), 0, strUserId)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Order(s) Rejected Successfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rejects each row's RGA request with status R, using the id given by RealDocId. Only requests
    ''' still at 'N' change.
    ''' </summary>
    Public Function RejectRGA(ByVal dsUpdate As DataSet, ByVal strReason As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, _
                              ByVal strSystemIp As String, ByVal strSystemName As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        ApproveRGA(cn, RealDocId(Cell(dr, "SND_DOC_ID")), "R", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), Cell(dr, "Approval_By"), Cell(dr, "Remarks"), strUserId)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "RGA(s) Rejected Successfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Approves the credit / debit note requests of table Order: each posts its note (CRNT or DBNT). Returns the notes' numbers.</summary>
    Public Function ApproveCNDN(ByVal dsUpdate As DataSet, ByVal strCompId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strLobYear As String, _
                                ByVal strLoginDate As String, ByVal strRemarks As String, ByVal strUserId As String, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            Dim lstNotes As New List(Of String)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        ' Every row gets the same note date, taken from the login date.
                        Dim strNote As String = ApproveDocRequest(cn, Cell(dr, "SND_DOC_ID"), "Y", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), Cell(dr, "Approval_By"), _
                            Cell(dr, "Remarks"), strUserId, bsBilling.LoginDate(strLoginDate))
                        ' An empty result means the request was no longer pending, so it adds no
                        ' number to the message.
                        If strNote <> "" Then lstNotes.Add(strNote)
                    Next
                    tx.Commit()
                End Using
            End Using
            If lstNotes.Count = 0 Then Return "Nothing was approved: the request(s) are no longer pending."
            Return "Credit/Debit Note(s) Approved Successfully. Note No(s) : " & String.Join(", ", lstNotes.ToArray)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rejects each request through ApproveDocRequest with status R. On rejection no note is
    ''' posted, so the date Today has no effect.
    ''' </summary>
    Public Function RejectCNDN(ByVal dsUpdate As DataSet, ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, _
                               ByVal strSystemIp As String, ByVal strSystemName As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    For Each dr As DataRow In dsUpdate.Tables("Order").Rows
                        ApproveDocRequest(cn, Cell(dr, "SND_DOC_ID"), "R", Cell(dr, "Approval_No"), CellDate(dr, "Approval_Date"), Cell(dr, "Approval_By"), Cell(dr, "Remarks"), strUserId, Today)
                    Next
                    tx.Commit()
                End Using
            End Using
            Return "Credit/Debit Note(s) Rejected Successfully."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

#Region " Final approval of a document (FrmOrderApproval, last level of FrmApproval) "

    ''' <summary>Sets the pending stop-supply request(s) of the order (of the type, or all when none is given) to A / R; the number changed.</summary>
    Friend Shared Function ApproveStopSupply(ByVal cn As SqliteConnection, ByVal strCompDocId As String, ByVal strType As String, ByVal strStatus As String, ByVal strNo As String, _
                                             ByVal objDate As Object, ByVal strBy As String, ByVal strRemarks As String, ByVal dblInc As Double, ByVal strUserId As String) As Integer
        ' With a blank type, "? = ''" holds and every pending approval type of the order changes.
        ' Only STATUS 'P' rows are touched.
        Return Db.Execute(cn, "UPDATE SndStopSupplyApproval SET STATUS = ?, APPROVAL_NO = ?, APPROVAL_DATE = ?, APPROVED_BY = ?, REMARKS = ?, CREDIT_LIMIT_INC = ?, " & _
            "MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE COMP_DOC_ID = ? AND STATUS = 'P' AND (APPROVAL_TYPE = ? OR ? = '')", strStatus, strNo, objDate, strBy, strRemarks, dblInc, _
            strUserId, Now, strCompDocId, strType, strType)
    End Function

    ''' <summary>Sets a pending RGA request to Y (approved) or R (rejected); the number changed.</summary>
    Friend Shared Function ApproveRGA(ByVal cn As SqliteConnection, ByVal strDocId As String, ByVal strStatus As String, ByVal strNo As String, ByVal objDate As Object, _
                                      ByVal strBy As String, ByVal strRemarks As String, ByVal strUserId As String) As Integer
        ' Only requests still at APPROVAL_STATUS 'N' change, so a second decision on the same
        ' request returns 0.
        Return Db.Execute(cn, "UPDATE SndRGA SET APPROVAL_STATUS = ?, APPROVAL_NO = ?, APPROVAL_DATE = ?, APPROVED_BY = ?, APPROVAL_REMARKS = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? " & _
            "WHERE DOC_ID = ? AND APPROVAL_STATUS = 'N'", strStatus, strNo, objDate, strBy, strRemarks, strUserId, Now, strDocId)
    End Function

    ''' <summary>
    ''' Approves (Y) or rejects (R) a pending request kept in SndDocument. An approved credit / debit
    ''' note request posts its note (CRNT for CNRQ, DBNT otherwise; JI for a job work request) with
    ''' the request's lines; returns the note's number ("" when nothing was pending or on rejection).
    ''' </summary>
    Friend Shared Function ApproveDocRequest(ByVal cn As SqliteConnection, ByVal strDocId As String, ByVal strStatus As String, ByVal strNo As String, ByVal objDate As Object, _
                                             ByVal strBy As String, ByVal strRemarks As String, ByVal strUserId As String, ByVal dtNote As Date) As String
        ' A note request keeps its customer in SndCNDN (its SndDocument row has none).
        Dim dtReq As DataTable = Query(cn, "SELECT D.*, IFNULL(D.ACC_ID, C.ACC_ID) AS REQ_ACC_ID FROM SndDocument D LEFT JOIN SndDocRequestApproval A ON A.DOC_ID = D.DOC_ID " & _
            "LEFT JOIN SndCNDN C ON C.DOC_ID = D.DOC_ID WHERE D.DOC_ID = ? AND IFNULL(A.APPROVAL_STATUS, 'N') = 'N'", strDocId)
        ' No row means the document is missing or already has a decided approval record. A
        ' document with no approval record counts as pending through IFNULL.
        If dtReq.Rows.Count = 0 Then Return ""
        Dim dr As DataRow = dtReq.Rows(0)
        Dim strNoteId As String = "", strNoteNo As String = ""
        ' CStr needs a DOC_TYPE; a blank sub-type becomes "".
        Dim strType As String = CStr(dr("DOC_TYPE")), strSub As String = If(IsDBNull(dr("DOC_SUB_TYPE")), "", CStr(dr("DOC_SUB_TYPE")))
        ' A request with sub-type PQ is only marked as approved; no note is posted for it.
        If strStatus = "Y" AndAlso strSub <> "PQ" Then
            ' Any type other than CNRQ posts a debit note.
            Dim strNoteType As String = If(strType = "CNRQ", "CRNT", "DBNT")
            ' Example: a DBNT request with sub-type DA posts its note with sub-type JI.
            If strType = "DBNT" AndAlso strSub = "DA" Then strSub = "JI"
            ' The customer comes from the request row or, failing that, from SndCNDN, and a NULL
            ' amount becomes 0. The request id links the new note back to it.
            strNoteId = bsBilling.NewDocument(cn, CStr(dr("COM_ID")), CStr(dr("LOC_ID")), CStr(dr("LOB_ID")), strNoteType, strSub, dtNote, CStr(dr("REQ_ACC_ID")), _
                If(IsDBNull(dr("DOC_AMT")), 0, CDbl(dr("DOC_AMT"))), strDocId, If(IsDBNull(dr("REMARKS")), "", CStr(dr("REMARKS"))), strUserId, strNoteNo)
            ' The request's lines are copied to the new note with their LINE_NO kept.
            Db.Execute(cn, "INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, TAX_AMT, AMOUNT) " & _
                "SELECT ?, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, TAX_AMT, AMOUNT FROM SndDocDetail WHERE DOC_ID = ?", strNoteId, strDocId)
            bsCDMiscelleanous.PostApprovedRequest(cn, strDocId, strNoteId, strUserId, dtNote)
        End If
        ' Runs for both approval and rejection; a document with no SndCNDN row is left as it is.
        Db.Execute(cn, "UPDATE SndCNDN SET APPROVAL_STATUS = ?, APPROVED_BY = ?, APPROVED_DATE = ? WHERE DOC_ID = ?", strStatus, strUserId, Now, strDocId)
        ' Deleting before inserting keeps a single approval record per document. That record makes
        ' the request non-pending for the query above.
        Db.Execute(cn, "DELETE FROM SndDocRequestApproval WHERE DOC_ID = ?", strDocId)
        ' NOTE_DOC_ID stays "" when no note was posted.
        Db.Execute(cn, "INSERT INTO SndDocRequestApproval (DOC_ID, APPROVAL_STATUS, APPROVAL_NO, APPROVAL_DATE, APPROVED_BY, REMARKS, NOTE_DOC_ID, USER_ID, LOG_DATE) " & _
            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", strDocId, strStatus, strNo, objDate, strBy, strRemarks, strNoteId, strUserId, Now)
        ' An approval that yields no note number returns the request's id, so ApproveCNDN still
        ' counts it as approved. A rejection returns "".
        If strStatus = "Y" AndAlso strNoteNo = "" Then Return strDocId
        Return strNoteNo
    End Function

    ''' <summary>Rows read on the connection of an open transaction (so they include its own changes).</summary>
    Friend Shared Function Query(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal ParamArray objParams() As Object) As DataTable
        ' Run on the caller's connection, so the query sees the changes made in its open
        ' transaction.
        Using cmd As New SqliteCommand(strSql, cn)
            For Each objValue As Object In objParams
                ' Dates are sent as text in the "yyyy-MM-dd HH:mm:ss" form, the same form Close
                ' uses.
                If TypeOf objValue Is Date Then objValue = CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss")
                ' The "?" placeholders are bound in order, and a Nothing value is written as NULL.
                cmd.Parameters.Add(New SqliteParameter(DbType.Object) With {.Value = If(objValue, DBNull.Value)})
            Next
            Dim dt As New DataTable("Query")
            Using da As New SqliteDataAdapter(cmd)
                da.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

#End Region

End Class
