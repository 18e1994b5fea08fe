Namespace WsApprovalMatrix

    ''' <summary>The document sub types (reasons) that approvals and claims are kept under.</summary>
    Partial Public Class WsApprovalMatrix

        ''' <summary>The reasons of a source (SndHoReason.SOURCE_ID, e.g. L claims) as table DocSubType: Reason_id, Reason_Name.</summary>
        Public Function GetDocSubType(ByVal strSourceId As String) As DataSet
            Try
                Return Db.GetDataSet("DocSubType", "SELECT REASON_ID AS Reason_id, REASON_NAME AS Reason_Name FROM SndHoReason WHERE SOURCE_ID = ? ORDER BY REASON_NAME", strSourceId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
