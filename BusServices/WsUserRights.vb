Namespace WsUserRights

    ''' <summary>
    ''' Users, with their locations, divisions and the groups they belong to at each location. A
    ''' user's rights on the menu items (SndHoUserRights, read at every form's load) are the union
    ''' of the rights of his groups at a location, for each of his divisions.
    ''' </summary>
    Partial Public Class WsUserRights

        ''' <summary>The proxy's call timeout; kept for the callers, the calls run in process.</summary>
        Public Timeout As Integer = 100000

        ''' <summary>
        ''' Table Location: every location of the company (Loc_ID, Loc_Name, YN = Y where the user
        ''' works); table GroupLocation: every group at every location (Loc_ID, Group_ID, GroupName,
        ''' GroupDescription, YN = Y where the user is in it); table fillDiv: every division
        ''' (Lob_ID, Lob_Name, LobActive = Y where the user works).
        ''' </summary>
        Public Function fill_flxlocationGroup(ByVal strUserId As String, ByVal strCompId As String) As DataSet
            Try
                Dim dsUser As DataSet = Db.GetDataSet("Location", "SELECT L.LOC_ID AS Loc_ID, L.LOC_NAME AS Loc_Name, CASE WHEN U.LOC_ID IS NULL THEN 'N' ELSE 'Y' END AS YN FROM SndHoLocation L LEFT JOIN SndHoUserLocation U ON U.LOC_ID = L.LOC_ID AND U.USER_ID = ? AND U.COM_ID = ? WHERE L.COM_ID = ? ORDER BY L.LOC_ID", strUserId, strCompId, strCompId)
                Db.Fill(dsUser, "GroupLocation", "SELECT L.LOC_ID AS Loc_ID, G.GROUP_ID AS Group_ID, G.GROUPNAME AS GroupName, G.GROUPDESCRIPTION AS GroupDescription, CASE WHEN U.GROUP_ID IS NULL THEN 'N' ELSE 'Y' END AS YN FROM SndHoLocation L CROSS JOIN SndHoGroup G LEFT JOIN SndHoUserGroup U ON U.LOC_ID = L.LOC_ID AND U.GROUP_ID = G.GROUP_ID AND U.USER_ID = ? AND U.COM_ID = ? WHERE L.COM_ID = ? ORDER BY L.LOC_ID, G.GROUP_ID", strUserId, strCompId, strCompId)
                Db.Fill(dsUser, "fillDiv", "SELECT B.LOB_ID AS Lob_ID, B.LOB_NAME AS Lob_Name, CASE WHEN U.LOB_ID IS NULL THEN 'N' ELSE 'Y' END AS LobActive FROM SndHoLob B LEFT JOIN SndHoUserLob U ON U.LOB_ID = B.LOB_ID AND U.USER_ID = ? AND U.COM_ID = ? WHERE B.COM_ID = ? ORDER BY B.LOB_ID", strUserId, strCompId, strCompId)
                For Each dtbUser As DataTable In dsUser.Tables
                    For Each dtcUser As DataColumn In dtbUser.Columns
                        dtcUser.ReadOnly = False
                    Next
                Next
                Return dsUser
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The divisions of the company (Lob_ID, Lob_Name).</summary>
        Public Function fill_Div(ByVal strCompId As String) As DataTable
            Try
                Return Db.GetDataSet("fillDiv", "SELECT LOB_ID AS Lob_ID, LOB_NAME AS Lob_Name, 'N' AS LobActive FROM SndHoLob WHERE COM_ID = ? ORDER BY LOB_ID", strCompId).Tables("fillDiv")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>"... successfully" when the user ID is free, else why it is not.</summary>
        Public Function Check_exist(ByVal strUserId As String) As String
            Try
                If CLng(Db.Scalar("SELECT COUNT(*) FROM SndHoUser WHERE USER_ID = ?", Trim(strUserId))) > 0 Then
                    Return "User ID " & Trim(strUserId) & " already exists"
                End If
                Return "User ID " & Trim(strUserId) & " can be added successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Users whose ID and name contain the texts of table ToFind (blank finds all).</summary>
        Public Function cmdFind_Click(ByVal dstToFind As DataSet) As DataSet
            Try
                Dim dtrFind As DataRow = dstToFind.Tables("ToFind").Rows(0)
                Return Db.GetDataSet("User", "SELECT USER_ID AS User_ID, USER_NAME AS User_Name, USER_PWD AS User_Pwd, IFNULL(IS_ACTIVE, 'Y') AS User_Active FROM SndHoUser WHERE USER_ID LIKE ? AND USER_NAME LIKE ? ORDER BY USER_ID", "%" & Trim(dtrFind("User_ID").ToString) & "%", "%" & Trim(dtrFind("User_Name").ToString) & "%")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Saves the user of table User (IS_ACTIVE from its YN) with the locations (Location.YN),
        ''' divisions (fillDiv.LobActive) and groups (GroupLocation.YN) marked Y, then works out his rights.
        ''' A user's home location (the one the login offers him at) is the login location when he
        ''' works there, else his first location.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsUser As DataSet, ByVal strLocCode As String, ByVal strUser As String, ByVal dtLoginDate As Date, ByVal strIPAddress As String) As String
            Try
                Dim dtrUser As DataRow = dsUser.Tables("User").Rows(0)
                Dim strUserId As String = Trim(dtrUser("User_ID").ToString)
                Dim strCompId As String = dtrUser("Com_ID").ToString
                Dim strHomeLoc As String = ""
                For Each dtrLoc As DataRow In dsUser.Tables("Location").Rows
                    If dtrLoc("YN").ToString = "Y" And (strHomeLoc = "" Or dtrLoc("Loc_ID").ToString = strLocCode) Then strHomeLoc = dtrLoc("Loc_ID").ToString
                Next
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If CLng(Db.Scalar(cn, "SELECT COUNT(*) FROM SndHoUser WHERE USER_ID = ?", strUserId)) = 0 Then
                            Db.Execute(cn, "INSERT INTO SndHoUser (USER_ID, USER_NAME, USER_PWD, LOC_ID, COM_ID, IS_ACTIVE) VALUES (?, ?, ?, ?, ?, ?)", strUserId, dtrUser("User_Name").ToString, dtrUser("User_Pwd").ToString, strHomeLoc, strCompId, dtrUser("YN").ToString)
                        Else
                            Db.Execute(cn, "UPDATE SndHoUser SET USER_NAME = ?, USER_PWD = ?, LOC_ID = ?, COM_ID = ?, IS_ACTIVE = ? WHERE USER_ID = ?", dtrUser("User_Name").ToString, dtrUser("User_Pwd").ToString, strHomeLoc, strCompId, dtrUser("YN").ToString, strUserId)
                        End If
                        Db.Execute(cn, "DELETE FROM SndHoUserLocation WHERE COM_ID = ? AND USER_ID = ?", strCompId, strUserId)
                        Db.Execute(cn, "DELETE FROM SndHoUserLob WHERE COM_ID = ? AND USER_ID = ?", strCompId, strUserId)
                        Db.Execute(cn, "DELETE FROM SndHoUserGroup WHERE COM_ID = ? AND USER_ID = ?", strCompId, strUserId)
                        For Each dtrLoc As DataRow In dsUser.Tables("Location").Rows
                            If dtrLoc("YN").ToString = "Y" Then Db.Execute(cn, "INSERT INTO SndHoUserLocation VALUES (?, ?, ?)", strCompId, strUserId, dtrLoc("Loc_ID").ToString)
                        Next
                        For Each dtrLob As DataRow In dsUser.Tables("fillDiv").Rows
                            If dtrLob("LobActive").ToString = "Y" Then Db.Execute(cn, "INSERT INTO SndHoUserLob VALUES (?, ?, ?)", strCompId, strUserId, dtrLob("Lob_ID").ToString)
                        Next
                        For Each dtrGroup As DataRow In dsUser.Tables("GroupLocation").Rows
                            If dtrGroup("YN").ToString = "Y" Then Db.Execute(cn, "INSERT INTO SndHoUserGroup SELECT ?, ?, ?, ? WHERE EXISTS (SELECT 1 FROM SndHoUserLocation WHERE COM_ID = ? AND USER_ID = ? AND LOC_ID = ?)", strCompId, strUserId, dtrGroup("Loc_ID").ToString, dtrGroup("Group_ID").ToString, strCompId, strUserId, dtrGroup("Loc_ID").ToString)
                        Next
                        RebuildRights(cn, strCompId, strUserId)
                        tx.Commit()
                    End Using
                End Using
                Return "User " & strUserId & " saved sucessfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Rewrites the user's rows of SndHoUserRights: for each of his locations and divisions,
        ''' each menu item that one of his groups there holds, with every right that any of those
        ''' groups grants ('Y' sorts after 'N').
        ''' </summary>
        Friend Shared Sub RebuildRights(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strCompId As String, ByVal strUserId As String)
            Db.Execute(cn, "DELETE FROM SndHoUserRights WHERE COM_ID = ? AND USER_ID = ?", strCompId, strUserId)
            Db.Execute(cn, "INSERT INTO SndHoUserRights (COM_ID, LOC_ID, LOB_ID, USER_ID, MENU_ITEM, CANADD, CANEDIT, CANFIND, CANDELETE, CANPRINT) " &
                "SELECT UL.COM_ID, UL.LOC_ID, UB.LOB_ID, UL.USER_ID, GR.FORM_ID, MAX(GR.CANADD), MAX(GR.CANEDIT), MAX(GR.CANFIND), MAX(GR.CANDELETE), MAX(GR.CANPRINT) " &
                "FROM SndHoUserLocation UL JOIN SndHoUserLob UB ON UB.COM_ID = UL.COM_ID AND UB.USER_ID = UL.USER_ID " &
                "JOIN SndHoUserGroup UG ON UG.COM_ID = UL.COM_ID AND UG.USER_ID = UL.USER_ID AND UG.LOC_ID = UL.LOC_ID " &
                "JOIN SndHoGroupRights GR ON GR.GROUP_ID = UG.GROUP_ID " &
                "WHERE UL.COM_ID = ? AND UL.USER_ID = ? GROUP BY UL.COM_ID, UL.LOC_ID, UB.LOB_ID, UL.USER_ID, GR.FORM_ID", strCompId, strUserId)
        End Sub

    End Class

End Namespace
