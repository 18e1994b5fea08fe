Namespace WsRetGoodAdv

    Partial Public Class WsRetGoodAdv

        ''' <summary>The scanned documents attached to an RGA request (table ScanDoc: SR_NO, FILE_NAME, ATTACHMENT), for the approver to see.</summary>
        Public Sub GetScanDoc(ByVal strDocId As String, ByRef dsScan As DataSet)
            Try
                dsScan = Db.GetDataSet("ScanDoc", "SELECT SR_NO, FILE_NAME, FILE_DATA AS ATTACHMENT FROM SndRGAScanDoc WHERE DOC_ID = ? ORDER BY SR_NO", bsOrderApproval.RealDocId(strDocId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Sub

    End Class

End Namespace
