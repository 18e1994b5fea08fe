' Serves the commission link screens. Lookups fill the agent, commission type, location and
' division lists. GetOrderList shows an agent's open order BDSS lines beside the product lines of
' the chosen invoices, and cmdOk_Click saves the link rows in one transaction. OpenLinkDetails
' reloads an existing link for the same invoices. Invoice lists arrive as text like ('A','B'); Ids
' splits them and Marks builds a matching number of ? placeholders, so the ids are passed as
' parameters.
Namespace WsCommissionLink

    ''' <summary>
    ''' Links invoices to an agent's order BDSS lines (SndCommissionLink, SndCommissionLinkDtls), and the
    ''' lists the commission screens share (agents, commission types, locations, divisions).
    ''' </summary>
    Partial Public Class WsCommissionLink

        ''' <summary>Agent (ACC_ID, ACC_NAME), CommissionType (CommissionType_ID, CommissionType_Name, and the same as
        ''' CommissionType / Description), Location (LOC_ID, Loc_name) and Division (LOB_ID, LOB_NAME).</summary>
        Public Function FrmCommissionLink_Load() As DataSet
            Try
                ' Agents are accounts of type 'D'; a null ACTIVE counts as active.
                Dim ds As DataSet = Db.GetDataSet("Agent", "SELECT ACC_ID, ACC_NAME FROM SndAccounts WHERE ACC_TYPE = 'D' AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME")
                ' Commission types come back under two pairs of column names, so controls bound to
                ' either naming find them.
                Db.Fill(ds, "CommissionType", "SELECT CommissionType_ID, CommissionType_Name, CommissionType_ID AS CommissionType, CommissionType_Name AS Description FROM SndCommissionType ORDER BY CommissionType_ID")
                Db.Fill(ds, "Location", "SELECT LOC_ID, LOC_NAME AS Loc_name FROM SndHoLocation ORDER BY LOC_NAME")
                Db.Fill(ds, "Division", "SELECT LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agents with commission terms on the date, and the commission types.</summary>
        Public Function FillAgentCmbo(ByVal dtmDate As Date) As DataSet
            Try
                ' date() compares days only, so terms that start or end on the date still count.
                ' DISTINCT lists an agent with several term rows only once.
                Dim ds As DataSet = Db.GetDataSet("Agent", "SELECT DISTINCT a.ACC_ID, a.ACC_NAME FROM SndAccounts a JOIN SndCommission h ON h.ACC_ID = a.ACC_ID " & _
                    "WHERE date(h.FROM_DATE) <= date(?) AND date(h.TO_DATE) >= date(?) ORDER BY a.ACC_NAME", dtmDate.Date, dtmDate.Date)
                Db.Fill(ds, "CommissionType", "SELECT CommissionType_ID, CommissionType_Name FROM SndCommissionType ORDER BY CommissionType_ID")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The ids of a list written as ('A','B').</summary>
        Private Shared Function Ids(ByVal strList As String) As List(Of String)
            Dim lst As New List(Of String)
            ' Example: "('INV1', 'INV2')" loses its outer parentheses and spaces, splits on
            ' commas, and each part is trimmed of spaces and quotes, giving INV1 and INV2. Nothing
            ' or "()" gives an empty list.
            For Each strPart As String In If(strList, "").Trim("(", ")", " ").Split(","c)
                Dim strId As String = strPart.Trim().Trim("'"c)
                If strId <> "" Then lst.Add(strId)
            Next
            Return lst
        End Function

        Private Shared Function Marks(ByVal intCount As Integer) As String
            ' Produces one ? per id and always at least one: 3 gives "(?, ?, ?)" and 0 gives
            ' "(?)", so the IN clause stays valid. Callers must pass a matching number of values.
            Return "(?" & String.Concat(System.Linq.Enumerable.Repeat(", ?", Math.Max(intCount, 1) - 1)) & ")"
        End Function

        ''' <summary>Order: the agent's order BDSS lines not yet fully linked (CHK false); Invoice: the product
        ''' lines of the listed invoices.</summary>
        Public Function GetOrderList(ByVal strAccId As Object, ByVal strDocIds As String) As DataSet
            Try
                Dim lst As List(Of String) = Ids(strDocIds)
                Dim ds As New DataSet
                ' CHK is created as a Boolean column before the fill. The query itself returns no
                ' CHK column, so the loop below sets every row to False.
                Dim dt As DataTable = ds.Tables.Add("Order")
                dt.Columns.Add("CHK", GetType(Boolean))
                ' QTY is the open quantity. An order line of 100 with links of 30 and 20 shows 50.
                ' Fully linked lines are excluded by the WHERE clause. Both allocate columns start
                ' at 0 for the user to fill in, and a Nothing agent becomes "".
                Db.Fill(ds, "Order", "SELECT '' AS DOC_ID, d.ORDERBDS_ID, d.ORDERBDSDETAILS_ID, d.ORDER_NO, d.ORDER_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME, " & _
                    "d.QTY - IFNULL((SELECT SUM(l.ALLOCATED_QTY) FROM SndCommissionLinkDtls l WHERE l.ORDERBDSDETAILS_ID = d.ORDERBDSDETAILS_ID), 0) AS QTY, " & _
                    "0.0 AS ALLOCATE_QTY, 0.0 AS Allocated_Qty, d.COMMISSIONTYPE AS CommissionType " & _
                    "FROM SndOrderBDSDetails d JOIN SndOrderBDS h ON h.ORDERBDS_ID = d.ORDERBDS_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                    "WHERE h.ACC_ID = ? AND d.QTY > IFNULL((SELECT SUM(l.ALLOCATED_QTY) FROM SndCommissionLinkDtls l WHERE l.ORDERBDSDETAILS_ID = d.ORDERBDSDETAILS_ID), 0) " & _
                    "ORDER BY d.ORDER_DATE, d.ORDER_NO", If(strAccId, "").ToString)
                For Each dr As DataRow In dt.Rows
                    dr("CHK") = False
                Next
                Dim objParams As New List(Of Object)(lst)
                ' Quantities are summed per invoice and product. With no ids, one value is still
                ' passed to match the single placeholder that Marks returns.
                Db.Fill(ds, "Invoice", "SELECT d.DOC_ID, m.USER_DOC_NO AS User_Doc_no, m.DOC_DATE AS Doc_Date, d.PROD_ID AS Prod_id, p.PROD_CODE AS Prod_Code, p.PROD_NAME AS Prod_name, SUM(d.QTY) AS QTY " & _
                    "FROM SndDocDetail d JOIN SndDocument m ON m.DOC_ID = d.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                    "WHERE d.DOC_ID IN " & Marks(lst.Count) & " GROUP BY d.DOC_ID, m.USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME ORDER BY d.DOC_ID", _
                    If(lst.Count = 0, New Object() {""}, objParams.ToArray()))
                ' Marks every row unchanged, so the CHK values set above do not appear as pending
                ' edits.
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Links the ticked order lines (first table, their Allocated_Qty) to the invoices' lines (second table): one link an
        ''' invoice, each order line's quantity shared out over the invoice lines of its product in turn. Returns the message shown.</summary>
        Public Function cmdOk_Click(ByVal dsLink As DataSet, ByVal strAccId As String, ByVal dtmLinkDate As Date, ByVal strInvNo As String, ByVal strUserInvNo As String, ByVal dtmInvDate As Object) As String
            Try
                Dim dtOrder As DataTable = dsLink.Tables(0)
                If dtOrder.Rows.Count = 0 Then Return "Select the order lines to link."
                ' dblLeft holds what each order line still has to allocate. Allocated_Qty is read
                ' first; ALLOCATE_QTY is used when that gives 0 or the column is missing.
                Dim dblLeft(dtOrder.Rows.Count - 1) As Double
                For i As Integer = 0 To dtOrder.Rows.Count - 1
                    If dtOrder.Columns.Contains("Allocated_Qty") Then dblLeft(i) = Val(dtOrder.Rows(i)("Allocated_Qty").ToString)
                    If dblLeft(i) = 0 AndAlso dtOrder.Columns.Contains("ALLOCATE_QTY") Then dblLeft(i) = Val(dtOrder.Rows(i)("ALLOCATE_QTY").ToString)
                Next
                Dim dicLink As New Dictionary(Of String, Long)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each drInv As DataRow In dsLink.Tables(1).Rows
                            Dim strDoc As String = drInv("DOC_ID").ToString
                            Dim dblInv As Double = Val(drInv("QTY").ToString)
                            For i As Integer = 0 To dtOrder.Rows.Count - 1
                                Dim dr As DataRow = dtOrder.Rows(i)
                                Dim dblQty As Double = Math.Min(dblLeft(i), dblInv)
                                ' Order lines that are used up, or whose product differs, are
                                ' skipped; the minimum is taken first, so an exhausted invoice
                                ' line also skips.
                                If dblQty <= 0 OrElse dr("PROD_ID").ToString <> drInv("PROD_ID").ToString Then Continue For
                                ' One SndCommissionLink header is written per invoice DOC_ID, only
                                ' when that invoice receives its first detail. An invoice that
                                ' gets nothing gets no header.
                                If Not dicLink.ContainsKey(strDoc) Then
                                    Db.Execute(cn, "INSERT INTO SndCommissionLink (ACC_ID, LINK_DATE, DOC_ID, USER_DOC_NO, DOC_DATE) VALUES (?, ?, ?, ?, ?)", _
                                        strAccId, dtmLinkDate.Date, strDoc, drInv("User_Doc_no"), drInv("Doc_Date"))
                                    ' last_insert_rowid() is SQLite's rowid of the last insert on
                                    ' this connection: the new header's id, which the details
                                    ' reference.
                                    dicLink(strDoc) = CLng(Db.Scalar(cn, "SELECT last_insert_rowid()"))
                                End If
                                Db.Execute(cn, "INSERT INTO SndCommissionLinkDtls (COMMISSIONLINK_ID, DOC_ID, ORDERBDS_ID, ORDERBDSDETAILS_ID, PROD_ID, ALLOCATED_QTY) VALUES (?, ?, ?, ?, ?, ?)", _
                                    dicLink(strDoc), strDoc, dr("ORDERBDS_ID"), dr("ORDERBDSDETAILS_ID"), dr("PROD_ID"), dblQty)
                                dblLeft(i) -= dblQty
                                dblInv -= dblQty
                            Next
                        Next
                        tx.Commit()
                    End Using
                End Using
                ' This message is returned even when nothing matched and no row was written.
                Return "Commission Link Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The link of the listed invoices: Header (Acc_Name, Link_Date), Order (its linked lines) and
        ''' Invoice (the invoices' lines); Nothing when they are not linked.</summary>
        Public Function OpenLinkDetails(ByVal strDocIds As String) As DataSet
            Try
                Dim lst As List(Of String) = Ids(strDocIds)
                ' Without ids the method returns Nothing without querying; it does the same when
                ' no header matches.
                If lst.Count = 0 Then Return Nothing
                ' When several links match, the newest comes first.
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT l.COMMISSIONLINK_ID, l.ACC_ID, a.ACC_NAME AS Acc_Name, l.LINK_DATE AS Link_Date FROM SndCommissionLink l " & _
                    "LEFT JOIN SndAccounts a ON a.ACC_ID = l.ACC_ID WHERE l.DOC_ID IN " & Marks(lst.Count) & " ORDER BY l.COMMISSIONLINK_ID DESC", lst.ToArray())
                If ds.Tables("Header").Rows.Count = 0 Then Return Nothing
                Dim dt As DataTable = ds.Tables.Add("Order")
                dt.Columns.Add("CHK", GetType(Boolean))
                ' The order lines are the stored link details, shown ticked. QTY here is the order
                ' line's full quantity, not the open one. LEFT JOIN keeps a detail whose order
                ' line no longer exists.
                Db.Fill(ds, "Order", "SELECT l.DOC_ID, l.ORDERBDS_ID, l.ORDERBDSDETAILS_ID, d.ORDER_NO, d.ORDER_DATE, l.PROD_ID, p.PROD_CODE, p.PROD_NAME, d.QTY, " & _
                    "l.ALLOCATED_QTY AS ALLOCATE_QTY, l.ALLOCATED_QTY AS Allocated_Qty, d.COMMISSIONTYPE AS CommissionType FROM SndCommissionLinkDtls l " & _
                    "LEFT JOIN SndOrderBDSDetails d ON d.ORDERBDSDETAILS_ID = l.ORDERBDSDETAILS_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID WHERE l.DOC_ID IN " & Marks(lst.Count), lst.ToArray())
                For Each dr As DataRow In dt.Rows
                    dr("CHK") = True
                Next
                Db.Fill(ds, "Invoice", "SELECT d.DOC_ID, m.USER_DOC_NO AS User_Doc_no, m.DOC_DATE AS Doc_Date, d.PROD_ID AS Prod_id, p.PROD_CODE AS Prod_Code, p.PROD_NAME AS Prod_name, SUM(d.QTY) AS QTY " & _
                    "FROM SndDocDetail d JOIN SndDocument m ON m.DOC_ID = d.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = d.PROD_ID " & _
                    "WHERE d.DOC_ID IN " & Marks(lst.Count) & " GROUP BY d.DOC_ID, m.USER_DOC_NO, m.DOC_DATE, d.PROD_ID, p.PROD_CODE, p.PROD_NAME ORDER BY d.DOC_ID", lst.ToArray())
                ' Marks every row unchanged, so the CHK values set above do not appear as pending
                ' edits.
                ds.AcceptChanges()
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
