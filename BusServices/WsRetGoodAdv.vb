Namespace WsRetGoodAdv

    ''' <summary>
    ''' The return screen's look-ups: reasons, a product's batches, an invoice's lines for a full
    ''' invoice return, the GST split of an invoice line, schemes, and the document of a return
    ''' that the bulk credit note reads.
    ''' </summary>
    Partial Public Class WsRetGoodAdv

        ''' <summary>Runs the screen's query on the reasons or the approval matrix: table Reason.</summary>
        Public Function OpenReasons(ByVal strSql As String) As DataSet
            Try
                Return Db.GetDataSet("Reason", strSql)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The product's batches at the location with stock and dates: table batch.</summary>
        Public Function GetBatches(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("batch", "SELECT B.COM_ID, B.LOC_ID, B.LOB_ID, B.PROD_ID, P.PROD_CODE AS [Product Code], P.PROD_NAME AS [Product Name], " & _
                    "B.BATCH_ID AS [Batch No], STRFTIME('%d/%m/%Y', B.MFG_DATE) AS [Mfg Date], STRFTIME('%d/%m/%Y', B.EXP_DATE) AS [Exp Date], IFNULL(B.QTY, 0) AS Stock " & _
                    "FROM SndBatch B JOIN SndHoProduct P ON P.PROD_ID = B.PROD_ID WHERE B.LOC_ID = ? AND B.PROD_ID = ? ORDER BY B.EXP_DATE", strLocId, strProdId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The lines of the customer's invoice (input row CUSTID, INVNO, LOCID, INVDATE): table Lines
        ''' (Prod_Name, BATCH_ID, OUT_QTY, FREE_QTY), and table MSG with a row when there is no such invoice.
        ''' </summary>
        Public Function GetInvoiceDetailsForFullRga(ByVal dstInput As DataSet) As DataSet
            Try
                Dim dr As DataRow = dstInput.Tables(0).Rows(0)
                Dim ds As DataSet = Db.GetDataSet("Lines", "SELECT P.PROD_NAME AS Prod_Name, L.PROD_ID, L.BATCH_ID, L.QTY + IFNULL(L.FREE_QTY, 0) AS OUT_QTY, IFNULL(L.FREE_QTY, 0) AS FREE_QTY " & _
                    "FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = L.PROD_ID " & _
                    "WHERE D.DOC_TYPE = 'IN' AND D.ACC_ID = ? AND D.LOC_ID = ? AND (D.USER_DOC_NO = ? OR CAST(D.DOC_NO AS TEXT) = ?) AND DATE(D.DOC_DATE) = DATE(?) ORDER BY L.LINE_NO", _
                    dr("CUSTID"), dr("LOCID"), dr("INVNO"), dr("INVNO"), CDate(dr("INVDATE")).Date)
                Dim dt As DataTable = ds.Tables.Add("MSG")
                dt.Columns.Add("MSG", GetType(String))
                If ds.Tables("Lines").Rows.Count = 0 Then dt.Rows.Add("Invoice " & CStr(dr("INVNO")) & " of " & CDate(dr("INVDATE")).ToString("dd/MM/yyyy") & " not found for the customer.")
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Fills the CGST, SGST and IGST rates of the invoice line (table InvInfo): the line's tax rate,
        ''' split in halves within the state and whole as IGST for another state.
        ''' </summary>
        Public Function GetInvoiceGSTDetails(ByVal dstInput As DataSet) As DataSet
            Try
                For Each dr As DataRow In dstInput.Tables("InvInfo").Rows
                    Dim obj As Object = Db.Scalar("SELECT L.TAX_PER FROM SndDocDetail L WHERE L.DOC_ID = ? AND L.PROD_ID = ? AND L.BATCH_ID = ? LIMIT 1", dr("DOC_ID").ToString, dr("PROD_ID").ToString, dr("BATCH_ID").ToString)
                    Dim dblRate As Double
                    If obj Is Nothing OrElse IsDBNull(obj) Then
                        dblRate = bsBilling.ProductTaxRate(dr("PROD_ID").ToString, "")
                    Else
                        dblRate = CDbl(obj)
                    End If
                    dr("CGST") = dblRate / 2
                    dr("SGST") = dblRate / 2
                    dr("IGST") = dblRate
                Next
                Return dstInput
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The date from which tax credit is taken back on returns of an invoice of that date (the invoice date itself).</summary>
        Public Function GetInvoiceTaxCreditReturnDate(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal objInvDate As Object) As Date
            Return CDate(objInvDate)
        End Function

        ''' <summary>The product's scheme for a return without invoice: table SchemeDetails (Scheme_Per, INVQTY, INVFQTY); none are kept.</summary>
        Public Function GetProductScheme(ByVal strLocId As String, ByVal strAccId As String, ByVal strProdId As String, ByVal strDate As String) As DataSet
            Dim ds As New DataSet
            Dim dt As DataTable = ds.Tables.Add("SchemeDetails")
            dt.Columns.Add("Scheme_Per", GetType(Double))
            dt.Columns.Add("INVQTY", GetType(Double))
            dt.Columns.Add("INVFQTY", GetType(Double))
            Return ds
        End Function

        ''' <summary>The return's document for a credit note: table Document (USER_DOC_NO, ACC_ID, ACC_NAME, TAX_BASE, RGA_FRC_VALUE …).</summary>
        Public Function RGAStrDocId(ByVal strDocId As String) As DataSet
            Try
                Return Db.GetDataSet("Document", "SELECT H.DOC_ID, H.USER_DOC_NO, H.DOC_DATE, H.ACC_ID, A.ACC_NAME, IFNULL(A.TAX_BASE, 'L') AS TAX_BASE, H.RGA_FRC_VALUE, " & _
                    "H.REF_NO, H.REF_DATE, H.CUST_LR_NO, H.CUST_LR_DATE, H.REMARKS, H.FRIEGHT FROM SndRGA H LEFT JOIN SndAccounts A ON A.ACC_ID = H.ACC_ID " & _
                    "WHERE H.DOC_ID = ? AND H.STATUS = 'Y'", strDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
