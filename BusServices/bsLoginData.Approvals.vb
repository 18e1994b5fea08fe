''' <summary>The approvals note shown after login (FrmPendingApprovals).</summary>
Partial Public Class bsLoginData

    ''' <summary>
    ''' What waits at the location (every location at the head office): RGA requests pending approval
    ''' (table PendingRGAs: LOC_NAME, RGA_TYPE, DOC_NO), approved but not yet turned into a credit
    ''' note (ApprovedRGAs), and stock adjustment entries pending approval (PendingSAMS: LOC_NAME,
    ''' DOC_TYPE, DOC_NO) or approved without their document (ApprovedSAMS).
    ''' </summary>
    Public Function GetApprovalData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal dtFromDate As Date) As DataSet
        Try
            Dim strLoc As String = If(strLocId = "HDOF", "%", strLocId)
            Const CONST_RGA As String = "SELECT L.LOC_NAME, CASE WHEN (SELECT T.UPDATE_STOCK FROM SndRGADetail T WHERE T.DOC_ID = R.DOC_ID ORDER BY T.SEQ_ID LIMIT 1) = 'Y' " & _
                "THEN 'Saleable' ELSE 'Non Saleable' END AS RGA_TYPE, R.USER_DOC_NO AS DOC_NO FROM SndRGA R JOIN SndHoLocation L ON L.LOC_ID = R.LOC_ID " & _
                "WHERE R.COM_ID = ? AND R.LOC_ID LIKE ? AND R.LOB_ID = ? AND R.DOC_SUB_TYPE = 'OA' AND R.STATUS = 'Y' "
            Dim ds As DataSet = Db.GetDataSet("PendingRGAs", CONST_RGA & "AND R.APPROVAL_STATUS = 'N' ORDER BY R.DOC_NO", strCompId, strLoc, strLobId)
            Db.Fill(ds, "ApprovedRGAs", CONST_RGA & "AND R.APPROVAL_STATUS = 'Y' AND IFNULL(R.CN_DOC_ID, '') = '' AND NOT EXISTS (SELECT 1 FROM SndRGA X " & _
                "WHERE X.REQUEST_ID = R.DOC_ID AND IFNULL(X.CN_DOC_ID, '') <> '') ORDER BY R.DOC_NO", strCompId, strLoc, strLobId)
            Const CONST_SAM As String = "SELECT L.LOC_NAME, S.DOC_TYPE, S.DOC_NO FROM SndSamHeader S JOIN SndHoLocation L ON L.LOC_ID = S.LOC_ID " & _
                "WHERE S.COM_ID = ? AND S.LOC_ID LIKE ? AND S.LOB_ID = ? AND S.IS_ENTRY = 'Y' "
            Db.Fill(ds, "PendingSAMS", CONST_SAM & "AND S.STATUS = 'P' ORDER BY L.LOC_NAME, S.DOC_NO", strCompId, strLoc, strLobId)
            Return Db.Fill(ds, "ApprovedSAMS", CONST_SAM & "AND S.STATUS = 'A' AND IFNULL(S.APPROVED_DOC_ID, '') = '' ORDER BY L.LOC_NAME, S.DOC_NO", strCompId, strLoc, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
