Namespace WsReport

    ''' <summary>The report tree of the reports screen.</summary>
    Partial Public Class WsReport

        ''' <summary>
        ''' Table IBISReports: the reports and report groups of a module at the location (LOC_ID
        ''' '%' or empty: every location); Parentid is null at the top level.
        ''' </summary>
        Public Function frmReport_Load(ByVal strLocId As String, ByVal strModuleName As String) As DataSet
            Try
                Return Db.GetDataSet("IBISReports", "SELECT ReportID, ReportName, Parentid, ReportServerUrl, ReportPath, ExternalServerUrl FROM IBISReports " & _
                                     "WHERE IFNULL(ModuleName, ?) = ? AND ? LIKE IFNULL(NULLIF(LOC_ID, ''), '%') ORDER BY OrderBy, ReportName", strModuleName, strModuleName, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
