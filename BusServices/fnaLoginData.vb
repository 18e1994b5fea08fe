''' <summary>The session's company, team, location, dates and user, handed to the services.</summary>
Public Class fnaLoginData
    Public CompCode As String
    Public LOB As String
    Public LocCode As String
    Public LogDate As String
    Public LogYear As String
    Public UserId As String
End Class
