Namespace WSUpdateLR

    ''' <summary>
    ''' Correction of the LR (lorry receipt) number and date of an invoice or stock transfer note
    ''' (SndDocument LR_NO, LR_DT) by the head office; each change is logged with its remark in
    ''' SndLRUpdateLog.
    ''' </summary>
    Partial Public Class WSUpdateLR

        Private Const DOCUMENT_WHERE As String = "WHERE D.LOC_ID = ? AND D.LOB_ID = ? AND D.DOC_TYPE = ? AND (? = '' OR D.DOC_SUB_TYPE = ?) " & _
            "AND IFNULL(D.USER_DOC_NO, D.DOC_NO) = ? AND DATE(D.DOC_DATE) = DATE(?) AND IFNULL(D.STATUS, 'A') <> 'C' "

        ''' <summary>The combos: SndHoLocation (LOC_ID, LOC_NAME), SndIbisLineOfBusiness (LOB_ID, LOB_NAME) and DocType.</summary>
        Public Function GetAlllocationDivision(ByVal strCompId As String) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("SndHoLocation", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation WHERE IFNULL(COM_ID, ?) = ? ORDER BY LOC_NAME", strCompId, strCompId)
                Db.Fill(ds, "SndIbisLineOfBusiness", "SELECT LOB_ID, LOB_NAME FROM SndHoLob WHERE IFNULL(COM_ID, ?) = ? ORDER BY LOB_NAME", strCompId, strCompId)
                ds.Tables.Add(WsDispatchConfirmation.WsDispatchConfirmation.DocTypes())
                Return ds
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The document of a location and team by kind, number and date whose LR has been given
        ''' (table Document: Loc_Name, LOB_NAME, USER_DOC_NO, DOC_DATE, ACC_NAME, LR_NO, LR_DT,
        ''' TRANSPORTER_NAME, DUE_DATE); none when the LR is still blank.
        ''' </summary>
        Public Function GetDocDetails(ByVal strLocId As Object, ByVal strLobId As Object, ByVal strDocType As Object, ByVal strDocSubType As String, ByVal strDocNo As String, ByVal dtDocDate As Date) As DataSet
            Try
                Dim strSubType As String = If(strDocSubType, "")
                Return Db.GetDataSet("Document", "SELECT IFNULL(LC.LOC_NAME, D.LOC_ID) AS Loc_Name, IFNULL(B.LOB_NAME, D.LOB_ID) AS LOB_NAME, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, " & _
                    WsDispatchConfirmation.WsDispatchConfirmation.PARTY_NAME & " AS ACC_NAME, D.LR_NO, D.LR_DT, IFNULL(T.TRANSPORTER_NAME, '') AS TRANSPORTER_NAME, D.DUE_DATE " & _
                    "FROM SndDocument D" & WsDispatchConfirmation.WsDispatchConfirmation.PARTY_JOIN & "LEFT JOIN SndHoLocation LC ON LC.LOC_ID = D.LOC_ID LEFT JOIN SndHoLob B ON B.LOB_ID = D.LOB_ID " & _
                    "LEFT JOIN SndTransporter T ON T.TRANSPORTER_ID = COALESCE(D.TRANSPORTER_ID, (SELECT K.TRANSPORTER_ID FROM SndPackList K WHERE K.INV_DOC_ID = D.DOC_ID)) " & _
                    DOCUMENT_WHERE & "AND IFNULL(D.LR_NO, '') <> '' AND D.LR_DT IS NOT NULL", _
                    Txt(strLocId), Txt(strLobId), Txt(strDocType), strSubType, strSubType, Trim(strDocNo), dtDocDate)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Sets the LR number and date of the document found as GetDocDetails finds it and logs the change; returns the message for the user.</summary>
        Public Function CmdUpdate_Click(ByVal strLocId As Object, ByVal strLobId As Object, ByVal strDocNo As String, ByVal dtDocDate As Date, ByVal strLrNo As String, ByVal dtLrDate As Date, _
                                        ByVal strDocType As Object, ByVal strDocSubType As String, ByVal strRemarks As String) As String
            Try
                Dim strSubType As String = If(strDocSubType, "")
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim objDocId As Object = Db.Scalar(cn, "SELECT D.DOC_ID FROM SndDocument D " & DOCUMENT_WHERE, _
                            Txt(strLocId), Txt(strLobId), Txt(strDocType), strSubType, strSubType, Trim(strDocNo), dtDocDate)
                        If objDocId Is Nothing OrElse IsDBNull(objDocId) Then Return "Document No. " & Trim(strDocNo) & " not found."
                        Db.Execute(cn, "INSERT INTO SndLRUpdateLog (DOC_ID, OLD_LR_NO, OLD_LR_DT, NEW_LR_NO, NEW_LR_DT, REMARKS, LOG_DATE) " & _
                            "SELECT DOC_ID, LR_NO, LR_DT, ?, ?, ?, ? FROM SndDocument WHERE DOC_ID = ?", Trim(strLrNo), dtLrDate.Date, strRemarks, Now, objDocId)
                        Db.Execute(cn, "UPDATE SndDocument SET LR_NO = ?, LR_DT = ? WHERE DOC_ID = ?", Trim(strLrNo), dtLrDate.Date, objDocId)
                        tx.Commit()
                    End Using
                End Using
                Return "LR No and LR Date Updated Successfully for Document No. " & Trim(strDocNo)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Private Shared Function Txt(ByVal objValue As Object) As String
            Return WsDispatchConfirmation.WsDispatchConfirmation.NullText(objValue)
        End Function

    End Class

End Namespace
