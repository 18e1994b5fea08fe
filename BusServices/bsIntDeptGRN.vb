''' <summary>
''' Inter-depot receipts: the stock transfer notes (SndDocument rows whose type ends in STN, or ST
''' as the STN pack list posts them, with the LR the order process adds in SndDocDispatch)
''' that another location sent to this one (their ACC_ID is this location's account) and that no
''' GRN has received yet, and the lines the sender posted (SndStockLedger, as issues).
''' </summary>
Partial Public Class bsIntDeptGRN

    ''' <summary>The in-transit note with the reference number (first table, header columns as the GRN screen reads them).</summary>
    Public Function OpenGrnInTransit(ByVal strLocId As String, ByVal strCompId As String, ByVal strRefNo As String, ByVal strTransferMode As String) As DataSet
        Try
            ' The gate pass and LR dates come from IFNULL(...), which SQLite gives untyped: the table
            ' holds them as dates so that the form's LR date filter compares dates, not texts.
            Dim ds As New DataSet
            ds.Tables.Add("InTransit").Columns.Add("GP_DATE", GetType(Date))
            ds.Tables("InTransit").Columns.Add("LR_DATE", GetType(Date))
            Return Db.Fill(ds, "InTransit", "SELECT D.DOC_ID AS Doc_Id, D.USER_DOC_NO AS User_Doc_No, D.USER_DOC_NO AS Ref_No, D.DOC_DATE, D.DOC_DATE AS REF_DATE, " & _
                "IFNULL(G.GP_NO, D.USER_DOC_NO) AS GP_NO, IFNULL(G.GP_DATE, D.DOC_DATE) AS GP_DATE, IFNULL(G.LR_NO, IFNULL(DX.LR_NO, IFNULL(D.ORDER_REF_NO, ''))) AS LR_NO, " & _
                "IFNULL(G.LR_DATE, IFNULL(DX.LR_DATE, IFNULL(D.ORDER_REF_DATE, D.DOC_DATE))) AS LR_DATE, IFNULL(G.CARRIER, IFNULL(T.TRANSPORTER_NAME, '')) AS CARRIER, IFNULL(D.DOC_AMT, 0) AS DOC_VALUE, " & _
                "IFNULL(G.NO_OF_SHIPPERS, IFNULL(DX.PACKAGES, 1)) AS NO_OF_SHIPPERS, IFNULL(D.REMARKS, '') AS Remarks, 0 AS TAX_AMOUNT, 0 AS OTHER_CHARGES, 0 AS TAXABLE_CHARGES, '' AS Reason_Name, " & _
                "IFNULL(S.LOC_ACC_ID, S.LOC_ID) AS ACC_ID, S.LOC_NAME AS ACC_NAME, D.LOB_ID FROM SndDocument D JOIN SndHoLocation S ON S.LOC_ID = D.LOC_ID " & _
                "JOIN SndHoLocation R ON R.LOC_ID = ? LEFT JOIN SndFGRN G ON G.DOC_ID = D.DOC_ID " & _
                "LEFT JOIN SndDocDispatch DX ON DX.DOC_ID = D.DOC_ID LEFT JOIN SndTransporter T ON T.TRANSPORTER_ID = DX.TRANSPORTER_ID " & _
                "WHERE D.COM_ID = ? AND (D.DOC_TYPE LIKE '%STN' OR D.DOC_TYPE = 'ST') AND D.ACC_ID = IFNULL(R.LOC_ACC_ID, R.LOC_ID) AND UPPER(D.USER_DOC_NO) = UPPER(?) " & _
                "AND NOT EXISTS (SELECT 1 FROM SndFGRN X WHERE X.STN_ID = D.DOC_ID AND X.LOC_ID = ?)", strLocId, strCompId, Trim(strRefNo), strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The lines of an in-transit note (table CommonTbl) with the sender's batch dates and the
    ''' prices of the receiving state, and its tax elements (table TaxDetails).
    ''' </summary>
    Public Function OpenInTransitStockLedger(ByVal strLobId As String, ByVal strStateId As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strDocId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("CommonTbl", "SELECT S.DOC_ID, S.PROD_ID, P.PROD_CODE, P.PROD_NAME, P.GRA_UOM, S.BATCH_ID, 1 AS GRA_UNITS, " & _
                "strftime('%d/%m/%Y', B.MFG_DATE) AS MFG_DATE, strftime('%d/%m/%Y', B.EXP_DATE) AS EXP_DATE, ABS(S.QTY) AS IN_QTY, ABS(S.QTY) AS REF_QTY, 0 AS Free_Qty, " & _
                "IFNULL(P.RETAIL_CONV_FACTOR, 1) AS RETAIL_CONV_FACTOR, 0 AS DISC_RATE, IFNULL(R.TRF, 0) AS Rate, R.MRP, R.NRP, R.TRF, R.RATE1, R.RATE2, R.RATE3, R.RATE4, R.RATE5, " & _
                "R.RATE6, R.RATE7, R.RATE8, R.RATE9, IFNULL(L.LOB_NAME, '') AS LOB_NAME, S.LOB_ID, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, IFNULL(P.UCP, 'N') AS UCP, " & _
                "0 AS CARTONS, 0 AS LOOSES, '' AS PO_NO, '' AS PO_ID, ABS(S.QTY) * IFNULL(R.TRF, 0) AS PROD_VAL " & _
                "FROM SndStockLedger S JOIN SndDocument D ON D.DOC_ID = S.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = S.PROD_ID LEFT JOIN SndHoLob L ON L.LOB_ID = S.LOB_ID " & _
                "LEFT JOIN SndBatch B ON B.LOC_ID = S.LOC_ID AND B.PROD_ID = S.PROD_ID AND B.BATCH_ID = S.BATCH_ID " & _
                "LEFT JOIN SndBatchRate R ON R.LOC_ID = S.LOC_ID AND R.PROD_ID = S.PROD_ID AND R.BATCH_ID = S.BATCH_ID AND R.STATE_ID = ? " & _
                "WHERE S.DOC_ID = ? AND S.COM_ID = ? ORDER BY S.PROD_ID, S.BATCH_ID", strStateId, strDocId, strCompId)
            Return Db.Fill(ds, "TaxDetails", bsPurchaseGrn.TaxDetailsSql() & "WHERE DOC_ID = ? AND PROD_ID = '' ORDER BY ELE_POSITION, ELE_ID", strDocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The name of a source: the location whose account it is, else the account's name.</summary>
    Public Function GetLocAccName(ByVal strCompId As String, ByVal strAccId As String, ByVal strTransferMode As String, ByVal strLocId As String) As String
        Try
            Dim objName As Object = Db.Scalar("SELECT LOC_NAME FROM SndHoLocation WHERE COM_ID = ? AND (LOC_ACC_ID = ? OR LOC_ID = ?)", strCompId, strAccId, strAccId)
            If objName Is Nothing OrElse IsDBNull(objName) Then objName = Db.Scalar("SELECT ACC_NAME FROM SndAccounts WHERE ACC_ID = ?", strAccId)
            Return CStr(bsBatchMaster.Nz(objName, ""))
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' True when the location may receive the product: it has a GRN right for it in the product
    ''' rights (SndHoProductRights), or no rights are set up for the product at the location.
    ''' </summary>
    Public Function CheckTransationRights(ByVal strProdId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String) As Boolean
        Try
            Dim intRows As Integer = CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoProductRights WHERE PROD_ID = ? AND LOC_ID = ? AND COM_ID = ?", strProdId, strLocId, strCompId))
            If intRows = 0 Then Return True
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoProductRights WHERE PROD_ID = ? AND LOC_ID = ? AND COM_ID = ? AND GRN = 'Y'", strProdId, strLocId, strCompId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
