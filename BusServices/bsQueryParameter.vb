''' <summary>
''' The query builder's services: the stored report queries (table ReportHeaderDetails), the
''' companies, teams and locations it offers, and running the SQL that the parameter screen builds.
''' </summary>
Partial Public Class bsQueryParameter

    Private Const CONST_HEADER_COLS As String = "QUERY_ID AS Query_ID, TITLE AS Title, GROUP_BY AS group_by, ORDER_BY AS Order_By, QUERY AS Query, CRITERIA AS Criteria, " & _
        "LIST_CRITERIA1 AS List_Criteria1, LIST_CRITERIA2 AS List_Criteria2, LIST_DEPENDENT AS List_Dependent, ISACROSSLOB AS IsAcrossLob, PROC_NAME, " & _
        "COMMENT1 AS Comment1, COMMENT2 AS Comment2, PAGE_WIDTH AS Page_Width, PAGE_LENGTH AS Page_Length"

    ''' <summary>The caption of the parameter screen: which database it works on.</summary>
    Public Function ConnectStatus() As String
        Try
            Db.Scalar("SELECT COUNT(*) FROM ReportHeaderDetails")
            Return "Query Builder - Connected to " & IO.Path.GetFileName(Db.DatabaseFile)
        Catch ex As Exception
            Return "Query Builder - Not Connected (" & ex.Message & ")"
        End Try
    End Function

    ''' <summary>
    ''' The report rows (groups and queries) of the location, and in LVlDs the group_by values of
    ''' the top level: those that are not the query_id of another row.
    ''' </summary>
    Public Function OpenReportData(ByRef LVlDs As DataSet, ByVal strLocId As String) As DataSet
        Try
            Dim dsReport As DataSet = Db.GetDataSet("ReportHeader", "SELECT " & CONST_HEADER_COLS & " FROM ReportHeaderDetails WHERE ? LIKE IFNULL(LOC_ID, '%') ORDER BY GROUP_BY, ORDER_BY", strLocId)
            If LVlDs Is Nothing Then LVlDs = New DataSet
            Db.Fill(LVlDs, "Levels", "SELECT DISTINCT GROUP_BY AS group_by FROM ReportHeaderDetails WHERE ? LIKE IFNULL(LOC_ID, '%') AND GROUP_BY NOT IN (SELECT QUERY_ID FROM ReportHeaderDetails) ORDER BY GROUP_BY", strLocId)
            Return dsReport
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The queries (rows with a Query) for the query combo.</summary>
    Public Function GetQuery() As DataSet
        Try
            Return Db.GetDataSet("Query", "SELECT TITLE AS Title, QUERY_ID AS Query_ID, QUERY AS Query, IFNULL(CRITERIA, '') AS Criteria FROM ReportHeaderDetails WHERE QUERY IS NOT NULL ORDER BY TITLE")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Public Function GetCompanyInfo() As DataSet
        Try
            Return Db.GetDataSet("Mytable", "SELECT COM_ID, COM_NAME FROM SndHoCompany ORDER BY COM_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Locations of the company (table Mytable): all of them from the head office (HDOF), else
    ''' only the login location.
    ''' </summary>
    Public Function GetLocationInfo(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String) As DataSet
        Try
            Return Db.GetDataSet("Mytable", "SELECT LOC_NAME AS loc_name, LOC_ID AS loc_ID, COM_ID AS com_id, LOC_STATE AS loc_state FROM SndHoLocation WHERE COM_ID = ? AND (? = 'HDOF' OR LOC_ID = ?) ORDER BY LOC_NAME", strCompId, strLocId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Teams of the company on which the user has rights at the location (table Mytable).</summary>
    Public Function GetLOBInfo(ByVal strCompId As String, ByVal strLocId As String, ByVal strUserId As String, ByVal strLobId As String) As DataSet
        Try
            Return Db.GetDataSet("Mytable", "SELECT LOB_NAME, LOB_ID, COM_ID FROM SndHoLob WHERE COM_ID = ? AND LOB_ID IN (SELECT LOB_ID FROM SndHoUserRights WHERE COM_ID = ? AND LOC_ID = ? AND USER_ID = ?) ORDER BY LOB_NAME", strCompId, strCompId, strLocId, strUserId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Runs SQL the screen builds (a criteria list or a report) and returns its rows as table 0.</summary>
    Public Function GetData_AsDataSet(ByVal strSql As String) As DataSet
        Try
            Return Db.GetDataSet("Mytable", strSql)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs a report's preparatory step, which the screen passes as "Exec " and the report's
    ''' PROC_NAME text. SQLite has no stored procedures: PROC_NAME holds the statements the
    ''' procedure ran, and they run here as given.
    ''' </summary>
    Public Function Execute_StoredProcedure(ByVal strSql As String) As Boolean
        Try
            strSql = Trim(strSql)
            If strSql.StartsWith("EXEC ", StringComparison.OrdinalIgnoreCase) Then strSql = strSql.Substring(5)
            Db.Execute(strSql)
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
