Namespace WsReportServer

    ''' <summary>
    ''' Stand-in for the web-service proxy of SQL Server Reporting Services (ReportingService2005).
    ''' A report server is a server that can't be had here; this plain class only keeps the
    ''' credentials the report rights screen gives it.
    ''' </summary>
    Partial Public Class ReportingService2005

        Public Property Credentials As System.Net.ICredentials

    End Class

End Namespace
