Namespace wsQuickInvoice

    ''' <summary>
    ''' Quick (retail) invoice look-ups: the products it sells with their retail conversion factor
    ''' and GST rates, a product's tax and octroi for a customer, and the combination packs with
    ''' the batches and rates of their components.
    ''' </summary>
    Partial Public Class wsQuickInvoice

        ''' <summary>
        ''' The active products (not the combination packs) as table PRODUCT: PROD_NAME, PROD_CODE,
        ''' PROD_ID, BATCH_ITEM, LOB_ID, LOB_NAME, RETAIL_CONV_FACTOR (1 when none), LTAX_RATE and its
        ''' GST split CGST, SGST (half each) and IGST at the location.
        ''' </summary>
        Public Function GetHoProdMasters(ByVal strLobId As String, ByVal strLocId As String, ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("PRODUCT", "SELECT PROD_NAME, PROD_CODE, PROD_ID, BATCH_ITEM, LOB_ID, LOB_NAME, RETAIL_CONV_FACTOR, " & _
                    "TAX_RATE AS LTAX_RATE, ROUND(TAX_RATE / 2.0, 2) AS CGST, ROUND(TAX_RATE / 2.0, 2) AS SGST, TAX_RATE AS IGST FROM (" & _
                    "SELECT P.PROD_NAME, P.PROD_CODE, P.PROD_ID, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, P.LOB_ID, IFNULL(L.LOB_NAME, '') AS LOB_NAME, " & _
                    "CAST(IFNULL(NULLIF(P.RETAIL_CONV_FACTOR, 0), 1) AS REAL) AS RETAIL_CONV_FACTOR, " & _
                    "CAST(IFNULL((SELECT T.TAX_PER FROM SndHoProductTax T WHERE T.PROD_ID = P.PROD_ID AND T.LOC_ID = ? ORDER BY IFNULL(T.TAX_BASE, '') = '' DESC LIMIT 1), 0) AS REAL) AS TAX_RATE " & _
                    "FROM SndHoProduct P LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID " & _
                    "WHERE IFNULL(P.COM_ID, ?) = ? AND IFNULL(P.ISACTIVE, 'Y') = 'Y' AND IFNULL(P.ISCOMBI_PACK, 'N') <> 'Y') ORDER BY PROD_NAME", _
                    strLocId, strCompId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The tax and octroi of the product for the customer in the table's first row (LOC_ID,
        ''' COM_ID, ACC_ID, PROD_ID, TAX_BASE, STATE_ID): table TAX (Tax, CGST, SGST, IGST: a
        ''' customer outside the state, tax base O, pays IGST only, the others CGST and SGST, half
        ''' each) and table Octroi (Octroi, the customer's own rate before the location's).
        ''' </summary>
        Public Function GetProdTaxOctroiInfo(ByVal dsCustProd As DataSet) As DataSet
            Try
                Dim ds As New DataSet
                Dim dtTax As DataTable = ds.Tables.Add("TAX")
                dtTax.Columns.Add("Tax", GetType(Double))
                dtTax.Columns.Add("CGST", GetType(Double))
                dtTax.Columns.Add("SGST", GetType(Double))
                dtTax.Columns.Add("IGST", GetType(Double))
                Dim dtOct As DataTable = ds.Tables.Add("Octroi")
                dtOct.Columns.Add("Octroi", GetType(Double))
                If dsCustProd Is Nothing OrElse dsCustProd.Tables.Count = 0 OrElse dsCustProd.Tables(0).Rows.Count = 0 Then Return ds
                Dim dr As DataRow = dsCustProd.Tables(0).Rows(0)
                Dim strTaxBase As String = dr("TAX_BASE").ToString
                Dim objTax As Object = Db.Scalar("SELECT TAX_PER FROM SndHoProductTax WHERE PROD_ID = ? AND LOC_ID = ? AND IFNULL(COM_ID, ?) = ? " & _
                    "ORDER BY CASE WHEN IFNULL(TAX_BASE, '') = ? THEN 0 WHEN IFNULL(TAX_BASE, '') = '' THEN 1 ELSE 2 END LIMIT 1", _
                    dr("PROD_ID").ToString, dr("LOC_ID").ToString, dr("COM_ID").ToString, dr("COM_ID").ToString, strTaxBase)
                If objTax IsNot Nothing AndAlso Not IsDBNull(objTax) Then
                    Dim dblTax As Double = CDbl(objTax)
                    If strTaxBase = "O" Then
                        dtTax.Rows.Add(dblTax, 0, 0, dblTax)
                    Else
                        dtTax.Rows.Add(dblTax, Math.Round(dblTax / 2, 2), Math.Round(dblTax / 2, 2), 0)
                    End If
                End If
                Dim objOct As Object = Db.Scalar("SELECT OCTROI FROM SndHoProductOctroi WHERE PROD_ID = ? AND LOC_ID = ? AND (IFNULL(ACC_ID, '') = '' OR ACC_ID = ?) " & _
                    "ORDER BY IFNULL(ACC_ID, '') = '' LIMIT 1", dr("PROD_ID").ToString, dr("LOC_ID").ToString, dr("ACC_ID").ToString)
                If objOct IsNot Nothing AndAlso Not IsDBNull(objOct) Then dtOct.Rows.Add(CDbl(objOct))
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The active combination packs (SndHoProduct ISCOMBI_PACK Y) as table CombiProduct: PROD_ID, PROD_CODE, PROD_NAME.</summary>
        Public Function GetCombiProduct() As DataSet
            Try
                Return Db.GetDataSet("CombiProduct", "SELECT PROD_ID, PROD_CODE, PROD_NAME FROM SndHoProduct WHERE IFNULL(ISCOMBI_PACK, 'N') = 'Y' AND IFNULL(ISACTIVE, 'Y') = 'Y' ORDER BY PROD_CODE")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The components of a number of packs (table prod, first row: LOC_ID, PROD_ID the pack,
        ''' STATE_ID, QTY the packs, RATE the customer type): one row a component (SndHoProductCombi)
        ''' with its batch (the pack's batch, else the first in stock by expiry), ORD_QTY (paid plus
        ''' free units for the packs), ORD_FREE_QTY, AVL_QTY (Null when the batch is not at the
        ''' location), ALLOC_QTY and FREE_QTY (0, for the dialog to fill), the batch's prices for the
        ''' state and RATE the customer type's rate (Null when the batch has no price).
        ''' </summary>
        Public Function GetCombiOrder(ByVal dsProd As DataSet) As DataSet
            Try
                Dim ds As New DataSet
                Dim dt As DataTable = ds.Tables.Add("CombiOrder")
                For Each strCol As String In New String() {"PROD_ID", "PROD_CODE", "PROD_NAME", "LOB_ID", "LOB_NAME", "BATCH_ID", "ISUCP", "STATE_ID", "LOC_ID"}
                    dt.Columns.Add(strCol, GetType(String))
                Next
                dt.Columns.Add("MFG_DATE", GetType(Date))
                dt.Columns.Add("EXP_DATE", GetType(Date))
                For Each strCol As String In New String() {"ORD_QTY", "ORD_FREE_QTY", "AVL_QTY", "ALLOC_QTY", "FREE_QTY", "MRP", "RATE", "UED", "NRP", "TRF", _
                                                           "RATE1", "RATE2", "RATE3", "RATE4", "RATE5", "RATE6", "RATE7", "RATE8", "RATE9"}
                    dt.Columns.Add(strCol, GetType(Double))
                Next
                If dsProd Is Nothing OrElse dsProd.Tables.Count = 0 OrElse dsProd.Tables(0).Rows.Count = 0 Then Return ds
                Dim drIn As DataRow = dsProd.Tables(0).Rows(0)
                Dim strLocId As String = drIn("LOC_ID").ToString
                Dim strStateId As String = drIn("STATE_ID").ToString
                Dim dblPacks As Double = Val(drIn("QTY").ToString)
                Dim intType As Integer = CInt(Val(drIn("RATE").ToString))
                Dim dsComp As DataSet = Db.GetDataSet("Comp", "SELECT C.COMBI_PROD_ID, IFNULL(C.BATCH_ID, '') AS BATCH_ID, IFNULL(C.QTY, 0) AS QTY, IFNULL(C.FREE_QTY, 0) AS FREE_QTY, " & _
                    "P.PROD_CODE, P.PROD_NAME, P.LOB_ID, IFNULL(L.LOB_NAME, '') AS LOB_NAME FROM SndHoProductCombi C JOIN SndHoProduct P ON P.PROD_ID = C.COMBI_PROD_ID " & _
                    "LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID WHERE C.PROD_ID = ? ORDER BY C.ROWID", drIn("PROD_ID").ToString)
                Dim objBatch As New bsBatch
                For Each drC As DataRow In dsComp.Tables(0).Rows
                    Dim dr As DataRow = dt.NewRow
                    dr("PROD_ID") = drC("COMBI_PROD_ID") : dr("PROD_CODE") = drC("PROD_CODE") : dr("PROD_NAME") = drC("PROD_NAME")
                    dr("LOB_ID") = drC("LOB_ID") : dr("LOB_NAME") = drC("LOB_NAME") : dr("STATE_ID") = strStateId : dr("LOC_ID") = strLocId
                    dr("ORD_QTY") = (CDbl(drC("QTY")) + CDbl(drC("FREE_QTY"))) * dblPacks
                    dr("ORD_FREE_QTY") = CDbl(drC("FREE_QTY")) * dblPacks
                    dr("ALLOC_QTY") = 0 : dr("FREE_QTY") = 0
                    Dim strBatch As String = CStr(drC("BATCH_ID"))
                    Dim dsB As DataSet = objBatch.GetBatchesQtyRate(strLocId, "%", "%", CStr(drC("COMBI_PROD_ID")), If(strBatch = "", "%", strBatch), "Y", strStateId, strBatch = "", False)
                    If dsB.Tables(0).Rows.Count > 0 Then
                        Dim drB As DataRow = dsB.Tables(0).Rows(0)
                        dr("BATCH_ID") = drB("BATCH_ID") : dr("ISUCP") = drB("ISUCP") : dr("MFG_DATE") = drB("MFG_DATE") : dr("EXP_DATE") = drB("EXP_DATE")
                        dr("AVL_QTY") = Val(drB("AVL_QTY").ToString)
                        If Not IsDBNull(drB("STATE_ID")) Then
                            For Each strCol As String In New String() {"MRP", "UED", "NRP", "TRF", "RATE1", "RATE2", "RATE3", "RATE4", "RATE5", "RATE6", "RATE7", "RATE8", "RATE9"}
                                dr(strCol) = Val(drB(strCol).ToString)
                            Next
                            If intType >= 1 AndAlso intType <= 9 Then dr("RATE") = dr("RATE" & intType)
                        End If
                    Else
                        dr("BATCH_ID") = strBatch : dr("ISUCP") = "N"
                    End If
                    dt.Rows.Add(dr)
                Next
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
