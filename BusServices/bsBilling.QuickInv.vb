Partial Public Class bsBilling

    ''' <summary>
    ''' The billed lines of a quick invoice's grid DataSet (PROD_ID, BATCH_ID, QTY the units that
    ''' leave stock, FREE_QTY the free ones among them, RATE already net of the scheme discount,
    ''' TAX_RATE): QTY becomes the paid units (QTY less FREE_QTY), DISC_PER 0 and TAX_PER the
    ''' line's TAX_RATE, in the layout of bsPackList.NewPostLines.
    ''' </summary>
    Public Shared Function QuickInvoiceLines(ByVal dsQuickInvoice As DataSet) As DataTable
        Dim dt As DataTable = bsPackList.NewPostLines()
        If dsQuickInvoice Is Nothing OrElse dsQuickInvoice.Tables.Count = 0 Then Return dt
        For Each dr As DataRow In dsQuickInvoice.Tables(0).Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            Dim strProd As String = CStr(If(Pick(dr, "PROD_ID"), ""))
            If strProd = "" Then Continue For
            Dim dblQty As Double = Val(If(Pick(dr, "QTY"), 0).ToString)
            Dim dblFree As Double = Val(If(Pick(dr, "FREE_QTY"), 0).ToString)
            Dim objTax As Object = Pick(dr, "TAX_PER", "TAX_RATE")
            dt.Rows.Add(strProd, CStr(If(Pick(dr, "BATCH_ID"), "")), dblQty - dblFree, dblFree, Val(If(Pick(dr, "RATE"), 0).ToString), 0, _
                        If(objTax Is Nothing, ProductTaxRate(strProd, ""), Val(objTax.ToString)))
        Next
        Return dt
    End Function

End Class
