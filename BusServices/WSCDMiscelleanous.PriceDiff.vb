Namespace WSCDMiscelleanous

    ''' <summary>Special price references of price difference notes (FrmCRDE_InstNew, FrmCRDE).</summary>
    Partial Public Class WSCDMiscelleanous

        ''' <summary>The reference numbers of the special price lists (SndHoInstPrice) of the customer and doctor that hold the product, or any product for "%" (table RefNo: REF_NO).</summary>
        Public Function GetSPPriceRefNo(ByVal strAccId As String, ByVal strInstId As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("RefNo", "SELECT DISTINCT REF_NO FROM SndHoInstPrice WHERE IFNULL(ACC_ID, ?) = ? AND INST_ID = ? AND (? = '%' OR PROD_ID = ?) AND IFNULL(REF_NO, '') <> '' ORDER BY REF_NO", _
                    strAccId & "", strAccId & "", strInstId & "", strProdId & "", strProdId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
