Imports Mono.Data.Sqlite

''' <summary>
''' The SQL Server functions that the forms' own SQL calls, given to SQLite under the same names,
''' so that SQL the forms build and pass in runs as written.
''' </summary>
Friend Module SqlServerFunctions

    Private mblnDone As Boolean

    Public Sub Register()
        If mblnDone Then Exit Sub
        SqliteFunction.RegisterFunction(GetType(FnGetDate))
        SqliteFunction.RegisterFunction(GetType(FnIsNull))
        SqliteFunction.RegisterFunction(GetType(FnLen))
        mblnDone = True
    End Sub

    <SqliteFunction(Name:="GETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Private Class FnGetDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Function
    End Class

    <SqliteFunction(Name:="ISNULL", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Private Class FnIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return args(1)
            Return args(0)
        End Function
    End Class

    <SqliteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Private Class FnLen
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return CStr(args(0)).TrimEnd().Length
        End Function
    End Class

End Module
