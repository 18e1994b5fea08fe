Namespace WsCommon

    Public Class WsCommon

        ''' <summary>
        ''' Table Rights: the user's CanAdd … CanPrint on the menu item; table sndIBISLabels: the
        ''' captions that replace the form's control texts (LabelName, LabelCaption).
        ''' </summary>
        Public Function GetRightsLabels1(ByVal strMnuItemName As String, ByVal strCaption As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strUserId As String) As DataSet
            Try
                Dim dsRights As DataSet = Db.GetDataSet("Rights", "SELECT CANADD AS CanAdd, CANEDIT AS CanEdit, CANFIND AS CanFind, CANDELETE AS CanDelete, CANPRINT AS CanPrint FROM SndHoUserRights WHERE MENU_ITEM = ? COLLATE NOCASE AND LOC_ID = ? AND LOB_ID = ? AND COM_ID = ? AND USER_ID = ?", strMnuItemName, strLocId, strLobId, strCompId, strUserId)
                Return Db.Fill(dsRights, "sndIBISLabels", "SELECT LABELNAME AS LabelName, LABELCAPTION AS LabelCaption FROM SndIBISLabels WHERE MENU_ITEM = ? COLLATE NOCASE", strMnuItemName)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
