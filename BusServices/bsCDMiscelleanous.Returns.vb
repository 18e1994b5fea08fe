''' <summary>Credit/debit note helpers of the tax dialog (FrmTax).</summary>
Partial Public Class bsCDMiscelleanous

    ''' <summary>
    ''' The billing elements of a document (table Tax: ele_id, ele_name, ele_rate, ele_value, effect,
    ''' SIGNEFFECT) from SndDocElement, without its net value row (the dialog adds its own total).
    ''' </summary>
    Public Function DisplayRecords(ByVal strDocId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("Tax", "SELECT E.EL_ID AS ele_id, E.EL_DESC AS ele_name, IFNULL(E.EL_PC, 0) AS ele_rate, IFNULL(E.EL_VAL, 0) AS ele_value, " & _
                "E.EFFECT AS effect, CASE WHEN E.EFFECT = 'A' THEN '+' ELSE '-' END AS SIGNEFFECT FROM SndDocElement E INNER JOIN SndDocument D ON D.DOC_ID = E.DOC_ID " & _
                "WHERE E.DOC_ID = ? AND D.LOC_ID = ? AND E.EL_ID <> ? ORDER BY CAST(E.EL_POS AS INTEGER)", strDocId, strLocId, bsBilling.EL_NET)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
