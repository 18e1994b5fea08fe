''' <summary>
''' The marketing (M, field) and sales (D, region) hierarchy masters: the levels of a hierarchy
''' (SndHoMkthAttribute, root first) and the entries of each level (SndHoMkthAnalysis).
''' </summary>
Partial Public Class bsMkthHeirarchy

    ''' <summary>
    ''' The grid query joins SndHoMkthAnalysis to itself twice: alias p supplies the parent's name
    ''' and alias h supplies the head quarters' name. Both are LEFT JOINs, so a root entry or an
    ''' entry with no head quarters is still listed, with PARENT_ANALYSIS or HQ empty. HQ_ID comes
    ''' back as TERRITORY_ID. The text ends in a space so callers can append their WHERE clause
    ''' directly.
    ''' </summary>
    Private Const CONST_GRID_SQL As String = "SELECT a.MKTH_ANAL_ID, a.MKTH_ANAL_CODE, a.MKTH_ANAL_NAME, a.MKTH_ANAL_SHORT, " &
        "p.MKTH_ANAL_NAME AS PARENT_ANALYSIS, a.MKTH_ANAL_PARENT, a.SMAN_POOL AS SMAN_POOL, a.NO_OF_SMAN AS NO_OF_SMAN, " &
        "a.FREE_LIMIT, a.FREE_LIMIT_PER, a.PHONE_NO, a.EMAIL_ID, a.IS_ACTIVE, h.MKTH_ANAL_NAME AS HQ, a.HQ_ID AS TERRITORY_ID " &
        "FROM SndHoMkthAnalysis a LEFT JOIN SndHoMkthAnalysis p ON p.MKTH_ANAL_ID = a.MKTH_ANAL_PARENT " &
        "LEFT JOIN SndHoMkthAnalysis h ON h.MKTH_ANAL_ID = a.HQ_ID "

    ''' <summary>The levels of the hierarchy (M or D) of the team, root first.</summary>
    Public Function OpenIBIS_MKTH_ATTB(ByVal strLobId As String, ByVal strAttributeId As String) As DataSet
        Try
            ' LEVEL_NO orders the levels from the root down. Callers can take the first row as the
            ' root level.
            Return Db.GetDataSet("MKTH_ATTB", "SELECT MKTH_ATTB_NAME, MKTH_ATTB_ID, MKTH_ATTB_PARENT FROM SndHoMkthAttribute WHERE LOB_ID = ? AND ATTRIBUTE_ID = ? ORDER BY LEVEL_NO", strLobId, strAttributeId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The entries of the parent level (strParentAttbId) of a level, to pick a parent from;
    ''' strParentATTB is set to the parent level's name ("" for a root level).
    ''' </summary>
    Public Function OpenANALYSIS_NAME(ByVal strLobId As String, ByVal strAttbId As String, ByVal strParentAttbId As String, ByRef strParentATTB As String, ByVal strAttributeId As String) As DataSet
        Try
            ' Convert.ToString turns a missing row or a NULL name into "". A root level, which has
            ' no parent level, therefore yields "".
            strParentATTB = Convert.ToString(Db.Scalar("SELECT MKTH_ATTB_NAME FROM SndHoMkthAttribute WHERE MKTH_ATTB_ID = ?", strParentAttbId & ""))
            ' This lists the entries of the parent level, not of strAttbId itself. Appending ""
            ' turns a Nothing parent id into an empty string, which matches no level.
            Return Db.GetDataSet("ANALYSIS", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID, MKTH_ANAL_CODE FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId, strParentAttbId & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The head quarters: the entries of the last region level (a territory).</summary>
    Public Function OpenHQ(ByVal strLobId As String, ByVal strLastRegionAttribute As String) As DataSet
        Try
            ' Appending "" keeps a Nothing level id from reaching the query as a null parameter;
            ' it matches no rows instead.
            Return Db.GetDataSet("HQ", "SELECT MKTH_ANAL_NAME, MKTH_ANAL_ID, MKTH_ANAL_CODE FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId, strLastRegionAttribute & "")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The entries of a level, of one parent when blnParentFlag is set.</summary>
    Public Function OpenMkthAnalGrid(ByVal strAttbId As String, ByVal strLobId As String, ByVal blnParentFlag As Boolean, ByVal strAttributeId As String, ByVal strParentAnal As String) As DataSet
        Try
            ' With the flag set, only the children of strParentAnal are listed. Without it, every
            ' entry of the level for the team is listed. Both branches order by code.
            If blnParentFlag Then
                Return Db.GetDataSet("MKTH_ANAL", CONST_GRID_SQL & "WHERE a.MKTH_ATTB_ID = ? AND a.LOB_ID = ? AND a.MKTH_ANAL_PARENT = ? ORDER BY a.MKTH_ANAL_CODE", strAttbId, strLobId, strParentAnal)
            End If
            Return Db.GetDataSet("MKTH_ANAL", CONST_GRID_SQL & "WHERE a.MKTH_ATTB_ID = ? AND a.LOB_ID = ? ORDER BY a.MKTH_ANAL_CODE", strAttbId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the code is used by an entry of the hierarchy (M or D) of the team.</summary>
    Public Function IsCodeExist(ByVal strAttributeId As String, ByVal strCode As String, ByVal strLobId As String) As Boolean
        Try
            ' Comparing the codes with UPPER on both sides makes "ab1" clash with "AB1". The join
            ' to SndHoMkthAttribute limits the check to one hierarchy, so the same code under the
            ' other hierarchy letter or another team does not count.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoMkthAnalysis a JOIN SndHoMkthAttribute t ON t.MKTH_ATTB_ID = a.MKTH_ATTB_ID WHERE t.ATTRIBUTE_ID = ? AND UPPER(a.MKTH_ANAL_CODE) = UPPER(?) AND a.LOB_ID = ?", strAttributeId, strCode, strLobId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds an entry; its id is the hierarchy letter and a running number (M00001).</summary>
    Public Function InsertData(ByVal strAnalId As String, ByVal strName As String, ByVal strAttbId As String, ByVal strParentId As String, ByVal strCode As String, ByVal strPool As String, ByVal strNoOfSman As String, ByVal strAttributeId As String, ByVal strActive As String, ByVal strContactNo As String, ByVal strHeadQuarters As String, ByVal strEmail As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtLoginDate As Date, ByVal strSystemIP As String, ByVal strFreeLimit As String, ByVal strFreeLimitPer As String) As String
        Try
            ' The LIKE pattern keeps only ids made of the letter followed by a zero, and SUBSTR
            ' from position 2 drops the letter before the numeric cast. For example, with M00001
            ' to M00007 present, MAX gives 7, so the next number is 8 and the new id is M00008.
            ' With no entries yet, IFNULL yields 0, so the first id is M00001.
            Dim intNext As Integer = CInt(Db.Scalar("SELECT IFNULL(MAX(CAST(SUBSTR(MKTH_ANAL_ID, 2) AS INTEGER)), 0) + 1 FROM SndHoMkthAnalysis WHERE MKTH_ANAL_ID LIKE ?", strAttributeId & "0%"))
            ' The caller's strAnalId is replaced by the generated id. Because it is passed ByVal,
            ' the caller never sees the new id.
            strAnalId = strAttributeId & intNext.ToString("00000")
            ' The company is read from the level's own row, not passed in. Convert.ToString stores
            ' "" when the level is not found.
            Dim strCompId As String = Convert.ToString(Db.Scalar("SELECT COM_ID FROM SndHoMkthAttribute WHERE MKTH_ATTB_ID = ?", strAttbId))
            ' The short name is the first 10 characters of the trimmed name. The audit columns
            ' record the user, login date and system IP.
            Db.Execute("INSERT INTO SndHoMkthAnalysis (MKTH_ANAL_ID, MKTH_ANAL_CODE, MKTH_ANAL_NAME, MKTH_ANAL_SHORT, MKTH_ATTB_ID, MKTH_ANAL_PARENT, LOB_ID, COM_ID, " &
                "SMAN_POOL, NO_OF_SMAN, IS_ACTIVE, PHONE_NO, EMAIL_ID, HQ_ID, FREE_LIMIT, FREE_LIMIT_PER, LOC_ID, USER_ID, LOG_DATE, SYSTEM_IP) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                strAnalId, Trim(strCode), Trim(strName), Left(Trim(strName), 10), strAttbId, NullText(strParentId), strLobId, strCompId,
                PoolFlag(strPool, strNoOfSman), FsoCount(strPool, strNoOfSman), YesNo(strActive), strContactNo, strEmail, NullText(strHeadQuarters),
                Val(strFreeLimit), Val(strFreeLimitPer), strLocId, strUserId, dtLoginDate, strSystemIP)
            Return "Record Saved Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function UpdateData(ByVal strAnalId As String, ByVal strName As String, ByVal strAttbId As String, ByVal strParentId As String, ByVal strCode As String, ByVal strPool As String, ByVal strNoOfSman As String, ByVal strAttributeId As String, ByVal strActive As String, ByVal strContactNo As String, ByVal strHeadQuarters As String, ByVal strEmail As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal dtLoginDate As Date, ByVal strSystemIP As String, ByVal strFreeLimit As String, ByVal strFreeLimitPer As String) As String
        Try
            ' The update is keyed on MKTH_ANAL_ID alone. It leaves the level, team, company,
            ' location and short name as they were when the entry was inserted.
            Db.Execute("UPDATE SndHoMkthAnalysis SET MKTH_ANAL_CODE = ?, MKTH_ANAL_NAME = ?, MKTH_ANAL_PARENT = ?, SMAN_POOL = ?, NO_OF_SMAN = ?, IS_ACTIVE = ?, " &
                "PHONE_NO = ?, EMAIL_ID = ?, HQ_ID = ?, FREE_LIMIT = ?, FREE_LIMIT_PER = ?, USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE MKTH_ANAL_ID = ?",
                Trim(strCode), Trim(strName), NullText(strParentId), PoolFlag(strPool, strNoOfSman), FsoCount(strPool, strNoOfSman), YesNo(strActive),
                strContactNo, strEmail, NullText(strHeadQuarters), Val(strFreeLimit), Val(strFreeLimitPer), strUserId, dtLoginDate, strSystemIP, strAnalId)
            Return "Record Updated Successfully"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The forms send an unpicked parent or head quarters as the text NULL.</summary>
    Private Function NullText(ByVal strValue As String) As Object
        ' Blank text, or "null" in any letter case, becomes Nothing rather than a string. Any
        ' other value is returned untrimmed.
        If strValue Is Nothing OrElse Trim(strValue) = "" OrElse UCase(Trim(strValue)) = "NULL" Then Return Nothing
        Return strValue
    End Function

    Private Function YesNo(ByVal strFlag As String) As String
        ' Only "true" in any case maps to "Y", as a Boolean's ToString gives "True". Anything
        ' else, including Nothing, maps to "N".
        Return If(UCase(strFlag & "") = "TRUE", "Y", "N")
    End Function

    Private Function PoolFlag(ByVal strPool As String, ByVal strNoOfSman As String) As String
        ' A pooled entry is stored as "Y" and any other as "", not "N".
        Return If(UCase(strPool & "") = "TRUE", "Y", "")
    End Function

    Private Function FsoCount(ByVal strPool As String, ByVal strNoOfSman As String) As Object
        ' A count is stored only for a pooled entry with a non-zero number. Val reads leading
        ' digits, so "3" becomes 3. Non-numeric text gives 0, so it falls through to Nothing.
        If UCase(strPool & "") = "TRUE" AndAlso Val(strNoOfSman) <> 0 Then Return CInt(Val(strNoOfSman))
        Return Nothing
    End Function

End Class
