Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' The services' one way to the database: a SQLite file named by the CALDEMEX_DB environment
''' variable or the DatabaseFile application setting. The schema and seed rows in Schema\*.sql
''' are applied, in name order, when the file holds no tables yet. Values travel as parameters
''' (? in the SQL, in order); a date is stored as yyyy-MM-dd HH:mm:ss.
''' </summary>
Public Module Db

    Private mstrReadyFile As String = ""

    Public ReadOnly Property DatabaseFile() As String
        Get
            Dim strFile As String = Environment.GetEnvironmentVariable("CALDEMEX_DB")
            If strFile = "" Then strFile = System.Configuration.ConfigurationManager.AppSettings("DatabaseFile")
            If strFile = "" Then strFile = "caldemex.db"
            If Not Path.IsPathRooted(strFile) Then strFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile)
            Return strFile
        End Get
    End Property

    Public Function Open() As SqliteConnection
        Dim strFile As String = DatabaseFile
        Dim cn As New SqliteConnection("Data Source=" & strFile & ";Version=3;")
        cn.Open()
        SqlServerFunctions.Register()
        If mstrReadyFile <> strFile Then
            Using cmd As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type='table'", cn)
                If CInt(cmd.ExecuteScalar()) = 0 Then ApplySchema(cn)
            End Using
            mstrReadyFile = strFile
        End If
        Return cn
    End Function

    Private Sub ApplySchema(ByVal cn As SqliteConnection)
        Dim asm As Reflection.Assembly = GetType(Db).Assembly
        Dim strNames As New List(Of String)
        For Each strName As String In asm.GetManifestResourceNames()
            If strName.StartsWith("Schema.") Then strNames.Add(strName)
        Next
        strNames.Sort(StringComparer.Ordinal)
        Using tx As SqliteTransaction = cn.BeginTransaction()
            For Each strName As String In strNames
                Using rdr As New StreamReader(asm.GetManifestResourceStream(strName))
                    Dim strSql As String = rdr.ReadToEnd().Replace("@PRODUCTVERSION@", ProductVersion())
                    Using cmd As New SqliteCommand(strSql, cn, tx)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Next
            tx.Commit()
        End Using
    End Sub

    ''' <summary>The product version that every project of the solution shares (Directory.Build.props), which Main compares with the database version.</summary>
    Private Function ProductVersion() As String
        Return Diagnostics.FileVersionInfo.GetVersionInfo(GetType(Db).Assembly.Location).ProductVersion
    End Function

    Private Function NewCommand(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal objParams() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(strSql, cn)
        For Each objValue As Object In objParams
            If TypeOf objValue Is Date Then objValue = CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss")
            cmd.Parameters.Add(New SqliteParameter(DbType.Object) With {.Value = If(objValue, DBNull.Value)})
        Next
        Return cmd
    End Function

    ''' <summary>Fills a new table of the given name into the DataSet and returns the DataSet.</summary>
    Public Function Fill(ByVal ds As DataSet, ByVal strTable As String, ByVal strSql As String, ByVal ParamArray objParams() As Object) As DataSet
        Using cn As SqliteConnection = Open()
            Using cmd As SqliteCommand = NewCommand(cn, strSql, objParams)
                Using da As New SqliteDataAdapter(cmd)
                    da.Fill(ds, strTable)
                End Using
            End Using
        End Using
        If ds.Tables(strTable) Is Nothing Then ds.Tables.Add(strTable)
        Return ds
    End Function

    Public Function GetDataSet(ByVal strTable As String, ByVal strSql As String, ByVal ParamArray objParams() As Object) As DataSet
        Return Fill(New DataSet, strTable, strSql, objParams)
    End Function

    Public Function Execute(ByVal strSql As String, ByVal ParamArray objParams() As Object) As Integer
        Using cn As SqliteConnection = Open()
            Return Execute(cn, strSql, objParams)
        End Using
    End Function

    ''' <summary>Runs inside the caller's connection and transaction, for a document saved in several statements.</summary>
    Public Function Execute(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal ParamArray objParams() As Object) As Integer
        Using cmd As SqliteCommand = NewCommand(cn, strSql, objParams)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(ByVal strSql As String, ByVal ParamArray objParams() As Object) As Object
        Using cn As SqliteConnection = Open()
            Return Scalar(cn, strSql, objParams)
        End Using
    End Function

    Public Function Scalar(ByVal cn As SqliteConnection, ByVal strSql As String, ByVal ParamArray objParams() As Object) As Object
        Using cmd As SqliteCommand = NewCommand(cn, strSql, objParams)
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Module
