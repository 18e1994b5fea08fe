' STAND-IN for the DOS (line) printer. The program sent its fixed-width print jobs to a dot-matrix
' printer on the branch's LPT port; a device can't be had here, so each print job is written to a
' text file, form feeds included, in the folder that the PrintFolder application setting names
' ("Print" beside the program by default; a relative name is taken from the program's folder).
' The CALDEMEX_PRINT environment variable overrides the setting (the tests use it).
Imports System.IO

Public NotInheritable Class LinePrinter

    Private Shared mintJob As Integer

    Private Sub New()
    End Sub

    ''' <summary>The folder that receives the print jobs.</summary>
    Public Shared ReadOnly Property Folder() As String
        Get
            Dim strFolder As String = Environment.GetEnvironmentVariable("CALDEMEX_PRINT")
            If strFolder = "" Then strFolder = System.Configuration.ConfigurationManager.AppSettings("PrintFolder")
            If strFolder = "" Then strFolder = "Print"
            If Not Path.IsPathRooted(strFolder) Then strFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFolder)
            Return strFolder
        End Get
    End Property

    ''' <summary>Prints one job: writes its text to a new file in the print folder, or to the file
    ''' given (the forms' "save as text file"), and returns the file's path.</summary>
    Public Shared Function Print(ByVal strJobName As String, ByVal strText As String, Optional ByVal strFile As String = "") As String
        If strFile = "" Then
            Directory.CreateDirectory(Folder)
            mintJob += 1
            strFile = Path.Combine(Folder, String.Format("{0:yyyyMMdd-HHmmss-fff}-{1:000}-{2}.txt", Now, mintJob, strJobName))
        End If
        File.WriteAllText(strFile, strText, Text.Encoding.ASCII)
        Return strFile
    End Function

End Class
