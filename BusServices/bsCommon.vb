''' <summary>Lookups that several screens share.</summary>
Partial Public Class bsCommon

    ''' <summary>The reasons of a type (SndHoReason.SOURCE_ID: Q cheque bounce, I receiver …): Reason_Name, Reason_ID.</summary>
    Public Function getReasons(ByVal strSourceId As String, ByRef strError As String) As DataSet
        Try
            strError = ""
            Return Db.GetDataSet("Reasons", "SELECT REASON_NAME AS Reason_Name, REASON_ID AS Reason_ID FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", strSourceId)
        Catch ex As Exception
            strError = ex.Message
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
