''' <summary>
''' Shows the result of a query that frmQueryParameter builds: the heading (company and location,
''' report title, period, comments, team and location) above a grid of the rows, which can be
''' printed (a text report of Page_Length lines a page) or exported to a spreadsheet file.
''' </summary>
Public Class FrmQueryBuilder

    ''' <summary>The finished SQL, placeholders already filled.</summary>
    Public sQuery As String
    Public QueryID As Integer
    Public sReportTitle As String
    Public sReportName As String
    Public sLob As String
    Public sLoc As String
    Public sCompanyName As String
    ''' <summary>The period line: "( From Date : … To Date : … )" or "( AsOn Date : … )".</summary>
    Public sComment As String
    Public sComment1 As String
    Public sComment2 As String
    Public Page_Width As Integer
    Public Page_Length As Integer
    Public iPageWidth As Integer

    Private Sub FrmQueryBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = sReportName
        lblCompanyName.Text = sCompanyName
        lblReportTitle.Text = sReportTitle
        lblComment.Text = sComment
        lblComment1.Text = Trim(sComment1 & " " & sComment2)
        lblLobLoc.Text = "Team : " & sLob & "   Location : " & sLoc
        ShowResult()
    End Sub

    ''' <summary>Runs sQuery and puts its column names in the fixed row and its rows below.</summary>
    Private Sub ShowResult()
        Try
            Me.Cursor = Cursors.AppStarting
            Dim Objbs As New BusServices.bsQueryParameter
            Dim dsResult As DataSet = Objbs.GetData_AsDataSet(sQuery)
            Dim dtResult As DataTable = dsResult.Tables(0)
            Dim intRow As Integer, intCol As Integer

            flxResult.Redraw = False
            flxResult.FixedCols = 0
            flxResult.Cols = Math.Max(1, dtResult.Columns.Count)
            flxResult.Rows = dtResult.Rows.Count + 1
            flxResult.FixedRows = 1
            For intCol = 0 To dtResult.Columns.Count - 1
                flxResult.TextMatrix(0, intCol) = dtResult.Columns(intCol).ColumnName
                flxResult.ColWidth(intCol) = 1500
            Next
            For intRow = 0 To dtResult.Rows.Count - 1
                For intCol = 0 To dtResult.Columns.Count - 1
                    flxResult.TextMatrix(intRow + 1, intCol) = CellText(dtResult.Rows(intRow)(intCol))
                Next
            Next
            flxResult.Redraw = True
            lblRecords.Text = dtResult.Rows.Count & " Record(s)"
            Objbs = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            flxResult.Redraw = True
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>Dates show as dd/MM/yyyy (with the time when there is one), nulls as blank.</summary>
    Private Function CellText(ByVal objValue As Object) As String
        If IsDBNull(objValue) Then Return ""
        If TypeOf objValue Is Date Then
            If CDate(objValue).TimeOfDay = TimeSpan.Zero Then Return Format(objValue, "dd/MM/yyyy")
            Return Format(objValue, "dd/MM/yyyy HH:mm")
        End If
        Return CStr(objValue)
    End Function

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Try
            Dim objutil As New Utilities.Utilities
            Dim strFile As String
            Me.Cursor = Cursors.AppStarting
            strFile = objutil.PrintReport(flxResult, sReportTitle, sComment, sLob, sLoc, Trim(sComment1 & " " & sComment2), "", sCompanyName, Page_Length, gstrFilePath_IbisParameter)
            Me.Cursor = Cursors.Default
            If strFile <> "" Then
                MsgBox(strFile, MsgBoxStyle.Critical, "Message")
            End If
            objutil = Nothing
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        Try
            Dim objutil As New Utilities.Utilities
            Dim strFile As String
            Me.Cursor = Cursors.AppStarting
            strFile = objutil.CreateExcelFile(flxResult, gstrFilePath_IbisParameter, sReportName, sReportTitle & " " & sComment, sCompanyName)
            Me.Cursor = Cursors.Default
            If strFile <> "" Then
                MsgBox(strFile, MsgBoxStyle.Critical, "Message")
            End If
            objutil = Nothing
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

End Class
