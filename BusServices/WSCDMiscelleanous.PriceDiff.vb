Namespace WSCDMiscelleanous

    ''' <summary>Special price references of institution price difference notes (FrmCRDE_InstNew).</summary>
    Partial Public Class WSCDMiscelleanous

        ''' <summary>The reference numbers of the special price lists (SndHoInstPrice) of the customer and doctor that hold the product (table RefNo: REF_NO).</summary>
        Public Function GetSPPriceRefNo(ByVal strAccId As String, ByVal strInstId As String, ByVal strProdId As String) As DataSet
            Try
                Return Db.GetDataSet("RefNo", "SELECT DISTINCT REF_NO FROM SndHoInstPrice WHERE IFNULL(ACC_ID, ?) = ? AND INST_ID = ? AND PROD_ID = ? AND IFNULL(REF_NO, '') <> '' ORDER BY REF_NO", _
                    strAccId & "", strAccId & "", strInstId & "", strProdId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
