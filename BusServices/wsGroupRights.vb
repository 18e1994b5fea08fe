Namespace wsGroupRights

    ''' <summary>
    ''' User groups and their rights on each menu item (the forms of SndHoMenu). Saving a group
    ''' works its members' rights out again.
    ''' </summary>
    Partial Public Class wsGroupRights

        ''' <summary>The proxy's call timeout; kept for the callers, the calls run in process.</summary>
        Public Timeout As Integer = 100000

        ''' <summary>
        ''' Table GroupRights: one row a menu item (Form_ID, FormName, FormDescription) with the
        ''' group's CanAdd … CanPrint, N where the group has no right on it.
        ''' </summary>
        Public Function fill_Rights(ByVal strGroupId As String) As DataSet
            Try
                Return Db.GetDataSet("GroupRights", "SELECT M.MENU_ITEM AS Form_ID, M.MENU_ITEM AS FormName, CASE WHEN IFNULL(M.MENU_CAPTION, '') = '' THEN M.MENU_ITEM ELSE M.MENU_CAPTION END AS FormDescription, " &
                    "IFNULL(R.CANADD, 'N') AS CanAdd, IFNULL(R.CANEDIT, 'N') AS CanEdit, IFNULL(R.CANDELETE, 'N') AS CanDelete, IFNULL(R.CANFIND, 'N') AS CanFind, IFNULL(R.CANREFRESH, 'N') AS CanRefresh, IFNULL(R.CANPRINT, 'N') AS CanPrint " &
                    "FROM SndHoMenu M LEFT JOIN SndHoGroupRights R ON R.FORM_ID = M.MENU_ITEM AND R.GROUP_ID = ? ORDER BY M.MENU_ITEM", strGroupId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Groups whose name, description and ID contain the texts given (blank finds all).</summary>
        Public Function cmdFind_Click(ByVal strName As String, ByVal strDescription As String, ByVal strGroupId As String) As DataSet
            Try
                Return Db.GetDataSet("Groups", "SELECT GROUP_ID AS Group_ID, GROUPNAME AS GroupName, GROUPDESCRIPTION AS GroupDescription FROM SndHoGroup WHERE IFNULL(GROUPNAME, '') LIKE ? AND IFNULL(GROUPDESCRIPTION, '') LIKE ? AND GROUP_ID LIKE ? ORDER BY GROUP_ID", "%" & Trim(strName) & "%", "%" & Trim(strDescription) & "%", "%" & Trim(strGroupId) & "%")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the group of table SaveGroup (added when new, else renamed) and its rights of
        ''' table SaveRights, then the rights of the users in it.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsGroup As DataSet, ByVal strLocCode As String, ByVal strUser As String, ByVal dtLoginDate As Date, ByVal strIPAddress As String) As String
            Try
                Dim dtrGroup As DataRow = dsGroup.Tables("SaveGroup").Rows(0)
                Dim strGroupId As String = Trim(dtrGroup("Group_ID").ToString)
                Dim blnNew As Boolean
                Dim dsMembers As DataSet = Db.GetDataSet("Members", "SELECT DISTINCT COM_ID, USER_ID FROM SndHoUserGroup WHERE GROUP_ID = ?", strGroupId)
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        blnNew = CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoGroup WHERE GROUP_ID = ?", strGroupId)) = 0
                        If blnNew Then
                            Db.Execute(cn, "INSERT INTO SndHoGroup (GROUP_ID, GROUPNAME, GROUPDESCRIPTION, CREATED_BY, CREATED_ON, LOC_ID) VALUES (?, ?, ?, ?, ?, ?)", strGroupId, dtrGroup("GroupName").ToString, dtrGroup("GroupDescription").ToString, strUser, dtLoginDate, strLocCode)
                        Else
                            Db.Execute(cn, "UPDATE SndHoGroup SET GROUPNAME = ?, GROUPDESCRIPTION = ? WHERE GROUP_ID = ?", dtrGroup("GroupName").ToString, dtrGroup("GroupDescription").ToString, strGroupId)
                        End If
                        Db.Execute(cn, "DELETE FROM SndHoGroupRights WHERE GROUP_ID = ?", strGroupId)
                        For Each dtrRight As DataRow In dsGroup.Tables("SaveRights").Rows
                            If dtrRight("Form_ID").ToString <> "" Then
                                Db.Execute(cn, "INSERT OR REPLACE INTO SndHoGroupRights (GROUP_ID, FORM_ID, CANADD, CANEDIT, CANDELETE, CANFIND, CANREFRESH, CANPRINT) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", strGroupId, dtrRight("Form_ID").ToString,
                                           YN(dtrRight("CanAdd")), YN(dtrRight("CanEdit")), YN(dtrRight("CanDelete")), YN(dtrRight("CanFind")), YN(dtrRight("CanRefresh")), YN(dtrRight("CanPrint")))
                            End If
                        Next
                        For Each dtrMember As DataRow In dsMembers.Tables("Members").Rows
                            WsUserRights.WsUserRights.RebuildRights(cn, dtrMember("COM_ID").ToString, dtrMember("USER_ID").ToString)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Group " & strGroupId & IIf(blnNew, " added", " updated") & " sucessfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Private Function YN(ByVal objValue As Object) As String
            If Not IsDBNull(objValue) AndAlso objValue.ToString = "Y" Then Return "Y"
            Return "N"
        End Function

    End Class

End Namespace
