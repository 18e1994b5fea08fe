Namespace wsFinishedGoodsApproval

    ''' <summary>
    ''' Quality approval of the finished goods entries (wsEntryFinishedGoods): the pending ones of a
    ''' location are approved (FG_STATUS A) or rejected (D) with a remark, the e-mail the result goes
    ''' to and the certificate of analysis (COA) file.
    ''' </summary>
    Partial Public Class wsFinishedGoodsApproval

        ''' <summary>The locations (LocDtls: LOC_ID, LOC_NAME).</summary>
        Public Function getLOCInfo(ByVal strCompId As String) As DataSet
            Try
                Return Db.GetDataSet("LocDtls", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation WHERE IFNULL(COM_ID, ?) = ? ORDER BY LOC_NAME", strCompId, strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The entries of the company that match the form's filter (" AND …" on SndDocument.LOC_ID,
        ''' SndFinishedGoods.FG_STATUS and SndDocument.DOC_DATE as 'MM/dd/yyyy'), table DocDtls: DOC_ID,
        ''' DOC_NO, DOC_DATE, REF_NO, REF_DATE, FG_STATUS.
        ''' </summary>
        Public Function getDetailsApprovalData(ByVal strCompId As String, ByVal strLocId As String, ByVal strFilter As String) As DataSet
            Try
                Return Db.GetDataSet("DocDtls", wsEntryFinishedGoods.wsEntryFinishedGoods.HEADER_SQL & "AND snddocument.COM_ID = ? " & _
                    wsEntryFinishedGoods.wsEntryFinishedGoods.DateFilter(strFilter) & " ORDER BY snddocument.DOC_NO DESC", strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Every entry of the company (EFGoods), for the entry screen that shows one.</summary>
        Public Function OpenDocEFGoods(ByVal strCompId As String, ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("EFGoods", wsEntryFinishedGoods.wsEntryFinishedGoods.HEADER_SQL & "AND snddocument.COM_ID = ? ORDER BY snddocument.DOC_NO DESC", strCompId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The lines of an entry (FGoodsDtls), as the entry screen shows them.</summary>
        Public Function OpenDocDtls(ByVal strCompId As String, ByVal strLocId As String, ByVal strDocId As Object) As DataSet
            Try
                Return New wsEntryFinishedGoods.wsEntryFinishedGoods().OpenDocDtls(strCompId, strLocId, CStr(strDocId))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Approves (strStatus A) or rejects (D) the pending entries of table 0 (DOC_ID, REMARKS,
        ''' EMAIL_ID), with the COA file of the same row in objScanDoc (bytes, or Nothing); entries
        ''' already decided stay as they are. Returns strMessage.
        ''' </summary>
        Public Function InsertApprovalDtls(ByVal dsData As DataSet, ByVal strStatus As String, ByVal strUserId As String, ByVal strSystemIP As String, ByVal strSystemName As String, _
                                           ByVal strMessage As String, ByVal objScanDoc() As Object) As String
            Try
                If strStatus <> "A" AndAlso strStatus <> "D" Then Throw New ApplicationException("Invalid approval status " & strStatus)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim dt As DataTable = dsData.Tables(0)
                        For intRow As Integer = 0 To dt.Rows.Count - 1
                            Dim dr As DataRow = dt.Rows(intRow)
                            Dim objFile As Object = DBNull.Value
                            If objScanDoc IsNot Nothing AndAlso intRow < objScanDoc.Length AndAlso objScanDoc(intRow) IsNot Nothing Then objFile = objScanDoc(intRow)
                            Db.Execute(cn, "UPDATE SndFinishedGoods SET FG_STATUS = ?, APPROVAL_REMARKS = ?, EMAIL_ID = ?, COA_FILE = IFNULL(?, COA_FILE), APPROVED_BY = ?, APPROVED_DATE = ?, " & _
                                "SYSTEM_IP = ?, SYSTEM_NAME = ? WHERE DOC_ID = ? AND FG_STATUS = 'N'", strStatus, dr("REMARKS").ToString, dr("EMAIL_ID").ToString, objFile, strUserId, Now, _
                                strSystemIP, strSystemName, dr("DOC_ID").ToString)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return strMessage
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
