Namespace WsApprovalMatrix

    ''' <summary>Approval matrix service: the reasons of a document kind the note forms offer.</summary>
    Partial Public Class WsApprovalMatrix

        ''' <summary>The reasons of a source (SndHoReason.SOURCE_ID, e.g. W scheme discount), table DocSubType (Reason_id, Reason_Name).</summary>
        Public Function GetDocSubType(ByVal strSource As Object) As DataSet
            Try
                Return Db.GetDataSet("DocSubType", "SELECT REASON_ID AS Reason_id, REASON_NAME AS Reason_Name FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", CStr(If(strSource, "")))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
