''' <summary>
''' Purchase returns: the form's part. A return (or a request for one) is an RGA document of type
''' RGAP (SndDocument + SndRGA header + SndRGADetail lines, as the form's find filter names them),
''' raised against the supplier's goods receipts (SndFGRN/SndFGRNDetail); the debit note that the
''' billing dialog posts for it is the return's CN_DOC_ID.
''' </summary>
Partial Public Class bsPurchaseReturn

    ''' <summary>The active accounts of a type (C: suppliers): SUPP_NAME, SUPP_CODE, SUPP_ID, STATE_ID.</summary>
    Public Function OpenSupplier(ByVal strLocId As String, ByVal strAccId As String, ByVal strAccType As String, ByVal strActive As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("Supplier", "SELECT ACC_NAME AS SUPP_NAME, IFNULL(ACC_CODE, '') AS SUPP_CODE, ACC_ID AS SUPP_ID, IFNULL(STATE_ID, '') AS STATE_ID " & _
                "FROM SndAccounts WHERE COM_ID = ? AND ACC_ID LIKE ? AND ACC_TYPE = ? AND IFNULL(ACTIVE, 'Y') = ? ORDER BY ACC_NAME", _
                strCompId, If(strAccId = "", "%", strAccId), strAccType, strActive)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The return reasons: REASON_NAME, REASON_ID, UPDATE_STOCK.</summary>
    Public Function OpenReasons() As DataSet
        Try
            Return Db.GetDataSet("Reason", "SELECT REASON_NAME, REASON_ID, IFNULL(UPDATE_STOCK, 'N') AS UPDATE_STOCK FROM SndHoReason WHERE SOURCE_ID = 'R' ORDER BY REASON_ID")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The supplier's goods receipts at the location holding the product's batch: USER_DOC_NO, DOC_ID, DOC_DATE.</summary>
    Public Function OpenGRNNos(ByVal strProdId As String, ByVal strBatchId As String, ByVal strAccId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("GRN", "SELECT DISTINCT D.USER_DOC_NO, D.DOC_ID, strftime('%d/%m/%Y', D.DOC_DATE) AS DOC_DATE FROM SndDocument D " & _
                "JOIN SndFGRN G ON G.DOC_ID = D.DOC_ID JOIN SndFGRNDetail L ON L.DOC_ID = D.DOC_ID " & _
                "WHERE D.COM_ID = ? AND D.LOC_ID = ? AND G.ACC_ID = ? AND L.PROD_ID = ? AND L.BATCH_ID = ? ORDER BY D.DOC_DATE, D.DOC_NO", _
                strCompId, strLocId, strAccId, strProdId, strBatchId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A receipt's line for the product batch (table GRNDetails: LOB_ID, REF_QTY, FREE_QTY, MRP, NRP,
    ''' UED, Rate, UCP, TAX_RATE) and what earlier returns took back of it (PurRetDetails: Qty, FQty).
    ''' </summary>
    Public Function OpenGRNData(ByVal strCompId As String, ByVal strLocId As String, ByVal strGrnId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("GRNDetails", "SELECT L.LOB_ID, SUM(L.REF_QTY) AS REF_QTY, SUM(L.FREE_QTY) AS FREE_QTY, MAX(IFNULL(L.MRP, 0)) AS MRP, " & _
                "MAX(IFNULL(L.NRP, 0)) AS NRP, MAX(IFNULL(L.UED, 0)) AS UED, MAX(IFNULL(L.RATE, 0)) AS Rate, MAX(IFNULL(L.UCP, '')) AS UCP, " & _
                "IFNULL((SELECT T.TAX_PER FROM SndHoProductTax T WHERE T.COM_ID = L.COM_ID AND T.LOC_ID = L.LOC_ID AND T.PROD_ID = L.PROD_ID), 0) AS TAX_RATE " & _
                "FROM SndFGRNDetail L WHERE L.COM_ID = ? AND L.LOC_ID = ? AND L.DOC_ID = ? AND L.PROD_ID = ? AND L.BATCH_ID = ? GROUP BY L.LOB_ID, L.COM_ID, L.LOC_ID, L.PROD_ID", _
                strCompId, strLocId, strGrnId, strProdId, strBatchId)
            Db.Fill(ds, "PurRetDetails", "SELECT R.QTY AS Qty, R.FQTY AS FQty FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID " & _
                "WHERE H.DOC_TYPE = 'RGAP' AND H.DOC_SUB_TYPE = 'PR' AND IFNULL(H.STATUS, 'Y') = 'Y' AND H.COM_ID = ? AND H.LOC_ID = ? AND R.MAIN_ID = ? AND R.PROD_ID = ? AND R.BATCH_ID = ?", _
                strCompId, strLocId, strGrnId, strProdId, strBatchId)
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The stock of the product batches at the location (PROD_ID, BATCH_ID, Stock). The lists come
    ''' as the form builds them: quoted ids joined by commas, the outer quotes left off.
    ''' </summary>
    Public Function GetStockstatus(ByVal strProdIds As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strBatchIds As String) As DataSet
        Try
            Dim lstValues As New List(Of Object)
            lstValues.Add(strLocId)
            Dim strProdIn As String = InList(strProdIds, lstValues)
            Dim strBatchIn As String = InList(strBatchIds, lstValues)
            Return Db.GetDataSet("Stock", "SELECT PROD_ID, BATCH_ID, IFNULL(QTY, 0) - IFNULL(HOLD_QTY, 0) AS Stock FROM SndBatch WHERE LOC_ID = ? " & _
                "AND PROD_ID IN (" & strProdIn & ") AND BATCH_ID IN (" & strBatchIn & ")", lstValues.ToArray())
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Placeholders for the ids of a quoted, comma-joined list; the ids go to lstValues.</summary>
    Private Shared Function InList(ByVal strList As String, ByVal lstValues As List(Of Object)) As String
        Dim strMarks As String = "''"
        For Each strPart As String In Split(strList, ",")
            Dim strId As String = Trim(strPart).Trim("'"c)
            If strId <> "" Then
                lstValues.Add(strId)
                strMarks &= ", ?"
            End If
        Next
        Return strMarks
    End Function

    ''' <summary>
    ''' The purchase returns (or requests) of the location that the form's filter selects, with their
    ''' supplier, debit note and status. The filter names SndDocument and SndRGA.
    ''' </summary>
    Public Function OpenPurReturn(ByVal strLocId As String, ByVal strLobId As String, ByVal blnRequest As Boolean, ByVal strFilter As String) As DataSet
        Try
            Dim strSql As String = "SELECT SndDocument.USER_DOC_NO AS user_DOC_NO, SndDocument.DOC_ID, strftime('%d/%m/%Y', SndDocument.DOC_DATE) AS DOC_DATE, " & _
                "SndRGA.ACC_ID, IFNULL(A.ACC_NAME, '') AS ACC_NAME, IFNULL(SndRGA.CUST_LR_NO, '') AS CUST_LR_NO, IFNULL(DN.USER_DOC_NO, '') AS CNDN_DOC_NO, " & _
                "IFNULL(SndRGA.CN_DOC_ID, '') AS CN_DOC_ID, IFNULL(SndRGA.REF_NO, '') AS REF_NO, IFNULL(strftime('%d/%m/%Y', SndRGA.REF_DATE), '') AS REF_DATE, " & _
                "IFNULL(SndRGA.TOLOC_ID, '') AS TOLOC_ID, IFNULL(T.ACC_NAME, '') AS TOLOC_NAME, SndRGA.REMARKS, IFNULL(SndRGA.TRANSPORTER_NAME, '') AS TRANSPORTER_NAME, " & _
                "IFNULL(strftime('%d/%m/%Y', SndRGA.CUST_LR_DATE), '') AS CUST_LR_DATE, IFNULL(SndRGA.RGA_FRC_VALUE, 0) AS RGA_FRC_VALUE, IFNULL(SndRGA.STATUS, 'Y') AS STATUS, " & _
                "SndRGA.APPROVAL_STATUS, IFNULL(SndRGA.ADJ_STATUS, 'N') AS ADJ_STATUS, IFNULL(SndRGA.IS_CONVERTED, 'N') AS IS_CONVERTED " & _
                "FROM SndDocument JOIN SndRGA ON SndRGA.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = SndRGA.ACC_ID " & _
                "LEFT JOIN SndAccounts T ON T.ACC_ID = SndRGA.TOLOC_ID LEFT JOIN SndDocument DN ON DN.DOC_ID = SndRGA.CN_DOC_ID " & _
                "WHERE SndDocument.LOC_ID = ? AND SndDocument.DOC_SUB_TYPE = ?"
            If Trim(strFilter) <> "" Then strSql &= " AND " & strFilter
            Return Db.GetDataSet("PurReturn", strSql & " ORDER BY SndDocument.DOC_DATE, SndDocument.DOC_NO", strLocId, If(blnRequest, "PQ", "PR"))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The lines of a purchase return (or request), with product and reason names and the header's approval status.</summary>
    Public Function OpenPurReturnDetails(ByVal strDocId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal blnRequest As Boolean) As DataSet
        Try
            Return Db.GetDataSet("PurReturnDetails", "SELECT R.PROD_ID, IFNULL(P.PROD_NAME, '') AS PROD_NAME, R.MAIN_ID, IFNULL(R.OLD_INV_NO, '') AS OLD_INV_NO, IFNULL(R.OLD_DATE, '') AS OLD_DATE, " & _
                "R.BATCH_ID, R.INV_QTY, R.INV_FQTY, IFNULL(R.UOM, '') AS UOM, R.QTY, R.FQTY, R.MRP, R.PRICE, R.STAX_RATE, IFNULL(R.REASON_ID, '') AS REASON_ID, " & _
                "IFNULL(S.REASON_NAME, '') AS REASON_NAME, R.CGST, R.SGST, R.IGST, IFNULL(H.APPROVAL_STATUS, 'Y') AS APPROVAL_STATUS, H.DOC_ID AS RGA_ID " & _
                "FROM SndRGADetail R JOIN SndRGA H ON H.DOC_ID = R.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = R.PROD_ID " & _
                "LEFT JOIN SndHoReason S ON S.REASON_ID = R.REASON_ID WHERE R.DOC_ID = ? AND H.LOC_ID = ? ORDER BY R.SEQ_ID", strDocId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Records the return (RGAP, sub type PR, or PQ for a request awaiting approval) with its lines,
    ''' inside the billing dialog's transaction; strDnId is the debit note raised for it.
    ''' </summary>
    Private Shared Sub SaveReturn(ByVal cn As Object, ByVal dsDocData As DataSet, ByVal objReturn As WsPurchaseReturn.ObjPurchaseReturn, ByVal objLogin As WsPurchaseReturn.fnaLoginInfoPurReturn, _
                                  ByVal dtDate As Date, ByVal strDnId As String, ByVal blnRequest As Boolean)
        Dim strNo As String = ""
        Dim strSub As String = If(blnRequest, "PQ", "PR")
        Dim strId As String = bsBilling.NewDocument(cn, objLogin.CompCode, objLogin.LocCode, objLogin.LOB, "RGAP", strSub, dtDate, objReturn.ACC_ID, objReturn.PURRETVALUE, objReturn.REF_NO, objReturn.REMARKS, objLogin.UserId, strNo)
        Db.Execute(cn, "INSERT INTO SndRGA (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, REF_NO, REF_DATE, CUST_LR_NO, CUST_LR_DATE, " & _
            "RGA_FRC_VALUE, REMARKS, STATUS, APPROVAL_STATUS, ADJ_STATUS, IS_CONVERTED, CN_DOC_ID, TRANSPORTER_NAME, TOLOC_ID, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, 'RGAP', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'Y', ?, ?, 'N', ?, ?, ?, ?, ?)", _
            strId, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, strSub, CInt(strNo), strNo, dtDate, objReturn.ACC_ID, objReturn.REF_NO, _
            If(objReturn.REF_DATE <= #1/1/1900#, CObj(DBNull.Value), objReturn.REF_DATE), objReturn.LR_NO, If(objReturn.LR_DATE <= #1/1/1900#, CObj(DBNull.Value), objReturn.LR_DATE), _
            objReturn.PURRETVALUE, objReturn.REMARKS, If(blnRequest, "N", "Y"), If(blnRequest, "N", "Y"), If(blnRequest, "", strDnId), objReturn.TRANSPORTER, objReturn.ACC_ID, objLogin.UserId, Now)
        If dsDocData Is Nothing OrElse dsDocData.Tables.Count = 0 Then Exit Sub
        Dim intSeq As Integer = 0
        For Each dr As DataRow In dsDocData.Tables(0).Rows
            If Col(dr, "PROD_ID") = "" Then Continue For
            intSeq += 1
            Db.Execute(cn, "INSERT INTO SndRGADetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, LOB_ID, MAIN_ID, OLD_INV_NO, OLD_DATE, MFG_DATE, EXP_DATE, INV_QTY, INV_FQTY, QTY, FQTY, " & _
                "MRP, PRICE, STAX_RATE, PROD_VALUE, REASON_ID, UPDATE_STOCK, CGST, SGST, IGST) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strId, intSeq, Col(dr, "PROD_ID"), Col(dr, "BATCH_ID"), If(Col(dr, "LOB_ID") = "", objLogin.LOB, Col(dr, "LOB_ID")), Col(dr, "GRNId"), Col(dr, "GRNno"), Col(dr, "GRNDate"), _
                Col(dr, "MfgDate"), Col(dr, "ExpDate"), Val(Col(dr, "GRNQty")), Val(Col(dr, "GRNFreeQty")), Val(Col(dr, "QTY")), Val(Col(dr, "FREE_QTY")), Val(Col(dr, "Mrp")), _
                Val(Col(dr, "Price")), Val(Col(dr, "Tax_Rate")), Val(Col(dr, "Value")), Col(dr, "ReasonCode"), If(Col(dr, "Update_Stock") = "", "N", Col(dr, "Update_Stock")), _
                Val(Col(dr, "CGST")), Val(Col(dr, "SGST")), Val(Col(dr, "IGST")))
        Next
    End Sub

    Private Shared Function Col(ByVal dr As DataRow, ByVal strName As String) As String
        If Not dr.Table.Columns.Contains(strName) OrElse IsDBNull(dr(strName)) Then Return ""
        Return dr(strName).ToString
    End Function

End Class
