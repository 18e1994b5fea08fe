Namespace WsLoginData

    ''' <summary>Login-time data the main window and approval screens read.</summary>
    Public Class WsLoginData

        Public Function GetDBVersion() As String
            Try
                Return CStr(Db.Scalar("SELECT VERSION FROM SndDBVersion"))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        Public Function GetLOBInfo(ByVal strCompId As String, Optional ByVal strLobId As String = "%") As DataSet
            Return New bsLoginData().GetLOBInfo(strCompId, strLobId)
        End Function

        ''' <summary>The company's locations in the table its caller (the R&amp;A journal voucher) reads: Mytable (LOC_NAME, LOC_ID ...).</summary>
        Public Function GetLocationInfo(ByVal strCompId As String, Optional ByVal strLocId As String = "%") As DataSet
            Dim ds As DataSet = New bsLoginData().GetLocationInfo(strCompId, strLocId)
            ds.Tables(0).TableName = "Mytable"
            Return ds
        End Function

        ''' <summary>The document types and sub-types that need approval here (table Approval).</summary>
        Public Function GetApprovalReasons(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("Approval", "SELECT DISTINCT DOC_TYPE, DOC_SUB_TYPE FROM SndApprovalMatrix WHERE COM_ID = ? AND LOB_ID = ? AND LOC_ID = ?", strCompId, strLobId, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Table 0 holds one CAPTION row per dashboard; table DashBoardN holds the rows of the N-th,
        ''' each read with the company, location and team.
        ''' </summary>
        Public Function GetDashBoardData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strLoginDate As String) As DataSet
            Try
                Dim dsDashBoard As DataSet = Db.GetDataSet("CAPTIONS", "SELECT SEQ, CAPTION, SQL_TEXT FROM SndHoDashBoard ORDER BY SEQ")
                Dim intIndex As Integer = 0
                For Each dtrBoard As DataRow In dsDashBoard.Tables(0).Rows
                    intIndex += 1
                    Db.Fill(dsDashBoard, "DashBoard" & intIndex, dtrBoard("SQL_TEXT").ToString, strCompId, strLocId, strLobId)
                Next
                Return dsDashBoard
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
