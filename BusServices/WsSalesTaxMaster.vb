Namespace WsSalesTaxMaster

    ''' <summary>The sales tax form master's detail service.</summary>
    Partial Public Class WsSalesTaxMaster

        ''' <summary>The tax flags of one tax form, as table TaxForm (TaxOnMaster, TaxOnMRP, TaxOnFree).</summary>
        Public Function GetDetails(ByVal strTaxFormId As String) As DataSet
            Try
                Return Db.GetDataSet("TaxForm", "SELECT TAX_FORM_ID, TAX_FORM_NAME, TaxOnMaster, TaxOnMRP, TaxOnFree FROM SndTaxForm WHERE TAX_FORM_ID = ?", Trim(strTaxFormId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
