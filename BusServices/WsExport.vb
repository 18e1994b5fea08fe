Namespace WsExport

    ''' <summary>
    ''' The branch's side of the data exchange with head office (the batch is described in
    ''' WsImport): the branch's own rows sent to head office, and head office's batches taken in.
    ''' </summary>
    Partial Public Class WsExport

        ''' <summary>The branch's tables sent to head office (its rows, LOC_ID = the branch).</summary>
        Private Shared ReadOnly BranchTables() As String = {"SndHoAccPeriod", "SndHoMonthClose", "SndMonthCloseLog"}

        ''' <summary>The number of the last batch the location has taken in (0 when none).</summary>
        Public Function GetEndID(ByVal strLocCode As String) As Long
            Return New WsImport.WsImport().GetEndID(strLocCode)
        End Function

        ''' <summary>The tag of the last head office batch the location has taken in ("" when none).</summary>
        Public Function GetLastImportedTagNo(ByVal strLocCode As String) As String
            Try
                Return CStr(Db.Scalar("SELECT IFNULL((SELECT TAG_NO FROM SndDataExchange WHERE FROM_LOC = 'HDOF' AND TO_LOC = ? ORDER BY EXCH_NO DESC LIMIT 1), '')", strLocCode))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The branch's batch for head office, numbered after head office's last batch
        ''' (lngEndId): the rows of the branch tables and of the tables that the gstrExportTables
        ''' parameter lists (comma separated), LOC_ID = the branch. "" when it was made.
        ''' </summary>
        Public Function ExportData(ByVal strCompId As String, ByVal strLocCode As String, ByRef dsExport As DataSet, ByVal lngEndId As Long) As String
            Try
                If strLocCode = "HDOF" Then Return "Head office sends its data through Import at the branch"
                dsExport = WsImport.WsImport.NewBatch()
                Dim lstTables As New List(Of String)(BranchTables)
                Dim strMore As String = CStr(Db.Scalar("SELECT IFNULL(MAX(PARAM_VALUE), '') FROM SndIbisParameter WHERE COM_ID = ? AND LOC_ID IN (?, 'HDOF') AND PARAM_ID = 'gstrExportTables'", strCompId, strLocCode))
                For Each strTable As String In strMore.Split(","c)
                    If Trim(strTable) <> "" AndAlso Not lstTables.Contains(Trim(strTable)) Then lstTables.Add(Trim(strTable))
                Next
                Dim lngRows As Long = 0
                For Each strTable As String In lstTables
                    lngRows += WsImport.WsImport.AddTable(dsExport, strTable, "LOC_ID", strLocCode)
                Next
                dsExport.Tables("HEADER").Rows.Add(strCompId, strLocCode, "HDOF", lngEndId + 1, "", lngRows)
                WsImport.WsImport.WriteBatch(dsExport)
                Return ""
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Takes head office's batch in at the branch.</summary>
        Public Function ExecuteImportedQueries(ByVal dsImport As DataSet) As String
            Return WsImport.WsImport.Apply(dsImport)
        End Function

    End Class

End Namespace
