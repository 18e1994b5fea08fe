Namespace wsStkOpBalNew

    ''' <summary>
    ''' Stock opening balances (rows of SndStockLedger with DOC_TYPE OPBAL, one document a location:
    ''' DOC_ID OPBAL/&lt;location&gt;) and the due dates of invoices (SndDocument).
    ''' </summary>
    Partial Public Class wsStkOpBalNew

        ''' <summary>
        ''' Table Location (Loc_Name, Loc_ID, Loc_Acc_Id, Loc_State): every location for the head
        ''' office (HDOF), else the location itself; table Product (PROD_ID, PROD_CODE, PROD_NAME):
        ''' the active batch products of the team.
        ''' </summary>
        Public Function FillCombo(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("Location", "SELECT LOC_NAME AS Loc_Name, LOC_ID AS Loc_ID, LOC_STATE AS Loc_Acc_Id, LOC_STATE AS Loc_State FROM SndHoLocation " & _
                    "WHERE COM_ID LIKE ? AND (? = 'HDOF' OR LOC_ID = ?) ORDER BY CASE WHEN LOC_ID = ? THEN 0 ELSE 1 END, LOC_NAME", If(strCompId, "%"), strLocId, strLocId, strLocId)
                Return Db.Fill(ds, "Product", "SELECT PROD_ID, PROD_CODE, PROD_NAME FROM SndHoProduct WHERE IFNULL(ISACTIVE, 'Y') <> 'N' AND IFNULL(BATCH_ITEM, 'Y') = 'Y' " & _
                    "AND (LOB_ID IS NULL OR LOB_ID LIKE ?) ORDER BY PROD_NAME", If(strLobId, "%"))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The product's UCP flag (table UCP: UCP, N when the product has none).</summary>
        Public Function GetUCP(ByVal strProdId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("UCP", "SELECT IFNULL(UCP, 'N') AS UCP FROM SndHoProduct WHERE PROD_ID = ?", strProdId)
                If ds.Tables("UCP").Rows.Count = 0 Then ds.Tables("UCP").Rows.Add("N")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The opening balances of a location (table OpBal: Prod_Code, Prod_Name, Batch_Id,
        ''' Mfg_Date, Exp_Date, Op_Bal, Prod_Id, DOC_ID, Avl_Qty and the batch's rates for the
        ''' location's state: State_id, MRP, UED, NRP, TRF, Rate1..rate9, UCP).
        ''' </summary>
        Public Function GetOpBal(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                Return Db.GetDataSet("OpBal", "SELECT P.PROD_CODE AS Prod_Code, P.PROD_NAME AS Prod_Name, O.BATCH_ID AS Batch_Id, B.MFG_DATE AS Mfg_Date, B.EXP_DATE AS Exp_Date, " & _
                    "O.OP_BAL AS Op_Bal, O.PROD_ID AS Prod_Id, O.DOC_ID, " & _
                    "IFNULL((SELECT SUM(L.QTY) FROM SndStockLedger L WHERE L.LOC_ID = O.LOC_ID AND L.PROD_ID = O.PROD_ID AND L.BATCH_ID = O.BATCH_ID), 0) - IFNULL(B.HOLD_QTY, 0) AS Avl_Qty, " & _
                    "R.MRP, R.UED, R.STATE_ID AS State_id, R.NRP, R.TRF, R.RATE1 AS Rate1, R.RATE2 AS rate2, R.RATE3 AS rate3, R.RATE4 AS rate4, R.RATE5 AS rate5, " & _
                    "R.RATE6 AS rate6, R.RATE7 AS rate7, R.RATE8 AS rate8, R.RATE9 AS rate9, IFNULL(B.ISUCP, 'N') AS UCP " & _
                    "FROM (SELECT LOC_ID, PROD_ID, BATCH_ID, MIN(DOC_ID) AS DOC_ID, SUM(QTY) AS OP_BAL FROM SndStockLedger WHERE DOC_TYPE = 'OPBAL' AND LOC_ID = ? AND COM_ID LIKE ? AND LOB_ID LIKE ? " & _
                    "GROUP BY LOC_ID, PROD_ID, BATCH_ID) O JOIN SndHoProduct P ON P.PROD_ID = O.PROD_ID " & _
                    "LEFT JOIN SndBatch B ON B.LOC_ID = O.LOC_ID AND B.PROD_ID = O.PROD_ID AND B.BATCH_ID = O.BATCH_ID " & _
                    "LEFT JOIN SndBatchRate R ON R.LOC_ID = O.LOC_ID AND R.PROD_ID = O.PROD_ID AND R.BATCH_ID = O.BATCH_ID AND R.STATE_ID = " & _
                    "(SELECT R2.STATE_ID FROM SndBatchRate R2 JOIN SndHoLocation LC ON LC.LOC_ID = O.LOC_ID WHERE R2.LOC_ID = O.LOC_ID AND R2.PROD_ID = O.PROD_ID AND R2.BATCH_ID = O.BATCH_ID " & _
                    "AND R2.STATE_ID IN (LC.LOC_STATE, 'ALL') ORDER BY R2.STATE_ID = 'ALL' LIMIT 1) " & _
                    "ORDER BY P.PROD_NAME, O.BATCH_ID", strLocId, If(strCompId, "%"), If(strLobId, "%"))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' True when the batch may not take an opening balance: on adding, when the batch has any
        ''' stock entry at the location yet; on editing, when other documents than the opening
        ''' balance have moved it.
        ''' </summary>
        Public Function CheckBatchInstockLedger(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String, ByVal blnIsEdit As Boolean) As Boolean
            Try
                Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND (? = 0 OR IFNULL(DOC_TYPE, '') <> 'OPBAL')", _
                    If(strLocId, ""), If(strProdId, ""), If(strBatchId, ""), If(blnIsEdit, 1, 0))) > 0
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the opening balances of the grid (first table: Prod_Name holding the product's id
        ''' when adding, its name when editing; Batch_Id, Op_Bal) at the location; editing replaces
        ''' the quantity. Returns "... Sucessfully ..." or the reason nothing was saved.
        ''' </summary>
        Public Function InsertData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strLocState As String, ByVal strYear As String, ByVal dtmLoginDate As Date, ByVal strUserId As String, ByVal strState As String, ByVal dsData As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal blnIsEdit As Boolean) As String
            Try
                If String.IsNullOrEmpty(strLocId) Then Return "Select Location."
                If dsData Is Nothing OrElse dsData.Tables.Count = 0 OrElse dsData.Tables(0).Rows.Count = 0 Then Return "No opening balance to save."
                Dim strDocId As String = "OPBAL/" & strLocId
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsData.Tables(0).Rows
                            Dim strProd As String = CStr(dr("Prod_Name") & "")
                            Dim strBatch As String = Trim(CStr(dr("Batch_Id") & ""))
                            If strProd = "" Then Continue For
                            Dim objProd As Object = Db.Scalar(cn, "SELECT PROD_ID FROM SndHoProduct WHERE PROD_ID = ? OR PROD_NAME = ? ORDER BY PROD_ID = ? DESC LIMIT 1", strProd, strProd, strProd)
                            If objProd Is Nothing Then Return "Product " & strProd & " not found."
                            strProd = CStr(objProd)
                            If strBatch = "" Then Return "Please Enter Batch"
                            If Val(dr("Op_Bal") & "") <= 0 AndAlso Not blnIsEdit Then Return "Please Enter Quantity"
                            If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)) = 0 Then
                                Return "Batch " & strBatch & " is not in the batch master of the location."
                            End If
                            If blnIsEdit Then
                                If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND IFNULL(DOC_TYPE, '') <> 'OPBAL'", strLocId, strProd, strBatch)) > 0 Then
                                    Return "Already Transaction done on Batch " & strBatch
                                End If
                                Db.Execute(cn, "DELETE FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND DOC_TYPE = 'OPBAL'", strLocId, strProd, strBatch)
                            ElseIf CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)) > 0 Then
                                Return "Entered Product Already Exists in stockledger (batch " & strBatch & ")"
                            End If
                            Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY, DOC_TYPE, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 'OPBAL', ?, ?)", _
                                strCompId, strLobId, strLocId, strDocId, dtmLoginDate, strProd, strBatch, Val(dr("Op_Bal") & ""), strUserId, Now)
                            intCount += 1
                        Next
                        If intCount = 0 Then Return "No opening balance to save."
                        tx.Commit()
                    End Using
                End Using
                Return intCount & " Opening Balance(s) Saved Sucessfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Removes the opening balance of a batch at the location; the message, or "" when there was none.</summary>
        Public Function deleteData(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strProdId As String, ByVal strBatchId As String) As String
            Try
                If CInt(Db.Scalar("SELECT COUNT(*) FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND IFNULL(DOC_TYPE, '') <> 'OPBAL'", strLocId, strProdId, strBatchId)) > 0 Then
                    Throw New ApplicationException("Already Transaction done on this Batch")
                End If
                Dim intRows As Integer = Db.Execute("DELETE FROM SndStockLedger WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ? AND DOC_TYPE = 'OPBAL'", strLocId, strProdId, strBatchId)
                Return If(intRows > 0, "Deleted", "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The invoices of a location and team dated between the two dates (MM/dd/yyyy), with their
        ''' LR date (the invoice date: SndDocument holds no LR date yet), credit days (due date less
        ''' invoice date) and due date (Status N, Details "...").
        ''' </summary>
        Public Function GetInvoices(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strFromDate As String, ByVal strToDate As String) As DataSet
            Try
                Dim dtmFrom As Date = Date.ParseExact(strFromDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                Dim dtmTo As Date = Date.ParseExact(strToDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture).AddDays(1).AddSeconds(-1)
                Return Db.GetDataSet("Invoice", "SELECT D.DOC_ID, STRFTIME('%Y', D.DOC_DATE) AS YEAR_ID, D.ACC_ID, D.DOC_NO, D.DUE_DATE AS OLD_DUE_DATE, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS [Invoice No], " & _
                    "D.DOC_DATE AS [Invoice Date], IFNULL(CAST(JULIANDAY(D.DUE_DATE) - JULIANDAY(D.DOC_DATE) AS INTEGER), 0) AS [Credit Days], A.ACC_CODE AS [Customer Code], A.ACC_NAME AS [Customer Name], " & _
                    "D.DOC_DATE AS [LR Date], D.DUE_DATE AS [Due Date], 'N' AS Status, '...' AS Details " & _
                    "FROM SndDocument D LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID " & _
                    "WHERE D.DOC_TYPE LIKE 'IN%' AND D.LOC_ID = ? AND D.COM_ID = ? AND D.LOB_ID LIKE ? AND D.DOC_DATE BETWEEN ? AND ? ORDER BY D.DOC_DATE, D.DOC_NO", _
                    strLocId, strCompId, If(strLobId, "%"), dtmFrom, dtmTo)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The products of an invoice: its stock entries (PROD_ID, PROD_CODE, PROD_NAME, BATCH_ID, QTY).</summary>
        Public Function GetInvoiceDeails(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("InvoiceDetails", "SELECT L.PROD_ID, P.PROD_CODE, P.PROD_NAME, L.BATCH_ID, -L.QTY AS QTY FROM SndStockLedger L " & _
                    "LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID WHERE L.DOC_ID = ? AND L.LOC_ID = ? ORDER BY P.PROD_NAME", strDocId, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Sets the due date (DUE_DATE, MM/dd/yyyy) of each invoice (DOC_ID) of the table; the message the screen shows.</summary>
        Public Function UpdateDueDate(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal dsDueDate As DataSet) As String
            Try
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsDueDate.Tables(0).Rows
                            Dim dtmDue As Date = Date.ParseExact(CStr(dr("DUE_DATE")), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                            intCount += Db.Execute(cn, "UPDATE SndDocument SET DUE_DATE = ? WHERE DOC_ID = ? AND COM_ID = ?", dtmDue, CStr(dr("DOC_ID")), strCompId)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return intCount & " Invoice(s) Due Date Updated Sucessfully."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
