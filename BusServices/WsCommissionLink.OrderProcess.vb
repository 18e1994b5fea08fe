Namespace WsCommissionLink

    ''' <summary>
    ''' Commission links made from order processing: the products of invoices credited to an agent
    ''' (SndCommissionLink, one row a document line linked). Agents are accounts of type A.
    ''' </summary>
    Partial Public Class WsCommissionLink

        ''' <summary>The document ids of a list as the form builds it: ('A1','B2').</summary>
        Private Shared Function DocIds(ByVal strList As String) As String()
            Dim lst As New List(Of String)
            For Each strId As String In (strList & "").Replace("(", "").Replace(")", "").Replace("'", "").Split(","c)
                If Trim(strId) <> "" Then lst.Add(Trim(strId))
            Next
            Return lst.ToArray()
        End Function

        Private Shared Function InList(ByVal intCount As Integer) As String
            Return "(" & String.Join(", ", Enumerable.Repeat("?", Math.Max(intCount, 1))) & ")"
        End Function

        ''' <summary>
        ''' The link already made for the documents: Header (Acc_Name, Link_Date), Order and Invoice
        ''' (the linked lines); Nothing when none of them is linked.
        ''' </summary>
        Public Function OpenLinkDetails(ByVal strDocList As String) As DataSet
            Try
                Dim strIds() As String = DocIds(strDocList)
                If strIds.Length = 0 Then Return Nothing
                Dim ds As DataSet = Db.GetDataSet("Header", "SELECT IFNULL(a.ACC_NAME, k.ACC_ID) AS Acc_Name, k.LINK_DATE AS Link_Date FROM SndCommissionLink k " & _
                    "LEFT JOIN SndAccounts a ON a.ACC_ID = k.ACC_ID WHERE k.DOC_ID IN " & InList(strIds.Length) & " LIMIT 1", strIds)
                If ds.Tables("Header").Rows.Count = 0 Then Return Nothing
                Db.Fill(ds, "Order", "SELECT k.DOC_ID AS ORDERBDS_ID, k.LINE_NO AS ORDERBDSDETAILS_ID, k.ORDER_NO, k.ORDER_DATE, k.PROD_ID, IFNULL(p.PROD_CODE, k.PROD_ID) AS PROD_CODE, " & _
                    "p.PROD_NAME, k.QTY, k.QTY AS Allocated_Qty, 1 AS CHK, k.COMMISSIONTYPE_ID AS CommissionType FROM SndCommissionLink k LEFT JOIN SndHoProduct p ON p.PROD_ID = k.PROD_ID " & _
                    "WHERE k.DOC_ID IN " & InList(strIds.Length), strIds)
                Db.Fill(ds, "Invoice", "SELECT k.DOC_ID, d.USER_DOC_NO AS User_Doc_no, d.DOC_DATE AS Doc_Date, k.PROD_ID AS Prod_id, IFNULL(p.PROD_CODE, k.PROD_ID) AS Prod_Code, " & _
                    "p.PROD_NAME AS Prod_name, k.QTY FROM SndCommissionLink k JOIN SndDocument d ON d.DOC_ID = k.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = k.PROD_ID " & _
                    "WHERE k.DOC_ID IN " & InList(strIds.Length), strIds)
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The agents (Agent: ACC_ID, ACC_NAME) and commission types (CommissionType: CommissionType_ID, CommissionType_Name).</summary>
        Public Function FillAgentCmbo(ByVal dtDate As Date) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Agent", "SELECT ACC_ID, ACC_NAME FROM SndAccounts WHERE ACC_TYPE = 'A' AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME")
                Return Db.Fill(ds, "CommissionType", "SELECT 'P' AS CommissionType_ID, 'Percentage' AS CommissionType_Name UNION ALL SELECT 'V', 'Value'")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The lines of the documents to link (Order: one row a line with CHK to tick; Invoice: the same lines as invoiced).</summary>
        Public Function GetOrderList(ByVal strAgentId As String, ByVal strDocList As String) As DataSet
            Try
                Dim strIds() As String = DocIds(strDocList)
                Dim ds As DataSet = Db.GetDataSet("Order", "SELECT l.DOC_ID AS ORDERBDS_ID, l.LINE_NO AS ORDERBDSDETAILS_ID, IFNULL(d.ORDER_NO, '') AS ORDER_NO, d.DOC_DATE AS ORDER_DATE, " & _
                    "l.PROD_ID, IFNULL(p.PROD_CODE, l.PROD_ID) AS PROD_CODE, p.PROD_NAME, l.QTY, l.QTY AS Allocated_Qty, 0 AS CHK, '' AS CommissionType " & _
                    "FROM SndDocDetail l JOIN SndDocument d ON d.DOC_ID = l.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID WHERE l.DOC_ID IN " & InList(strIds.Length) & " ORDER BY l.DOC_ID, l.LINE_NO", strIds)
                ds.Tables("Order").Columns("CHK").ReadOnly = False
                Return Db.Fill(ds, "Invoice", "SELECT l.DOC_ID, d.USER_DOC_NO AS User_Doc_no, d.DOC_DATE AS Doc_Date, l.PROD_ID AS Prod_id, IFNULL(p.PROD_CODE, l.PROD_ID) AS Prod_Code, " & _
                    "p.PROD_NAME AS Prod_name, l.QTY FROM SndDocDetail l JOIN SndDocument d ON d.DOC_ID = l.DOC_ID LEFT JOIN SndHoProduct p ON p.PROD_ID = l.PROD_ID " & _
                    "WHERE l.DOC_ID IN " & InList(strIds.Length), strIds)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Links the ticked lines (table 0: ORDERBDS_ID = document, ORDERBDSDETAILS_ID = line) to the agent; returns the message.</summary>
        Public Function cmdOk_Click(ByVal dsLink As DataSet, ByVal strAgentId As String, ByVal dtLinkDate As Date, ByVal strInvNo As String, ByVal strUserInvNo As String, ByVal dtInvDate As Date) As String
            Try
                If Trim(strAgentId & "") = "" Then Return "Select Party Name."
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsLink.Tables(0).Rows
                            Db.Execute(cn, "DELETE FROM SndCommissionLink WHERE DOC_ID = ? AND LINE_NO = ?", dr("ORDERBDS_ID") & "", Val(dr("ORDERBDSDETAILS_ID") & ""))
                            Db.Execute(cn, "INSERT INTO SndCommissionLink (DOC_ID, LINE_NO, ACC_ID, LINK_DATE, ORDER_NO, ORDER_DATE, PROD_ID, QTY, COMMISSIONTYPE_ID, CREATED_DATE) " & _
                                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", dr("ORDERBDS_ID") & "", Val(dr("ORDERBDSDETAILS_ID") & ""), strAgentId, dtLinkDate, dr("ORDER_NO") & "", _
                                dr("ORDER_DATE"), dr("PROD_ID") & "", Val(dr("Allocated_Qty") & ""), dr("CommissionType") & "", Now)
                            intCount += 1
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return intCount & " Product(s) Link Successfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
