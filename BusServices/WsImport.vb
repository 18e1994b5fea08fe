Imports System.IO
Imports Mono.Data.Sqlite

Namespace WsImport

    ''' <summary>
    ''' Head office's side of the data exchange with a branch. A batch is a DataSet: table HEADER
    ''' (COM_ID, FROM_LOC, TO_LOC, EXCH_NO, TAG_NO, ROW_COUNT), table SCOPE (TABLE_NAME, KEY_COL,
    ''' KEY_VALUE: the rows of the receiving table that the batch replaces; a blank KEY_COL means
    ''' the whole table) and one table of rows for each database table sent. The sender also writes
    ''' the batch to an XML file in the Exchange folder beside the database; the receiver replaces
    ''' the scoped rows with the batch's rows and logs the batch in SndDataExchange (EXCH_NO counts
    ''' the batches into a location, so a batch is taken in once).
    ''' </summary>
    Partial Public Class WsImport

        ''' <summary>Head office's masters that every branch receives whole.</summary>
        Friend Shared ReadOnly HoTables() As String = {"SndHoCompany", "SndHoLob", "SndHoState", "SndHoMenu", "SndIBISLabels", "SndHoGroup", "SndHoGroupRights"}
        ''' <summary>Head office's rows for one branch (LOC_ID = the branch).</summary>
        Friend Shared ReadOnly HoLocTables() As String = {"SndHoLocation", "SndHoUser", "SndHoUserLocation", "SndHoUserGroup", "SndHoUserRights", "SndIbisParameter"}

        ''' <summary>The number of the last batch the location has taken in (0 when none).</summary>
        Public Function GetEndID(ByVal strLocCode As String) As Long
            Try
                Return CLng(Db.Scalar("SELECT IFNULL(MAX(EXCH_NO), 0) FROM SndDataExchange WHERE TO_LOC = ?", strLocCode))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Head office's batch for the branch: its masters and the branch's own rows. The tag names
        ''' the batch (blank: the next tag, company &amp; "HDOF" &amp; a five-digit number); a tag taken in
        ''' already gives an empty HEADER and the reason.
        ''' </summary>
        Public Function ImportData(ByVal strCompId As String, ByVal strLocCode As String, ByVal strTagNo As String, ByRef dsImport As DataSet, ByVal lngEndId As Long) As String
            Try
                dsImport = NewBatch()
                Dim lngDone As Long = CLng(Db.Scalar("SELECT COUNT(*) FROM SndDataExchange WHERE FROM_LOC = 'HDOF' AND TO_LOC = ?", strLocCode))
                If Trim(strTagNo) = "" Then strTagNo = strCompId & "HDOF" & Format(lngDone + 1, "00000")
                If CLng(Db.Scalar("SELECT COUNT(*) FROM SndDataExchange WHERE TO_LOC = ? AND TAG_NO = ?", strLocCode, strTagNo)) > 0 Then
                    Return "Tag No " & strTagNo & " has been imported already"
                End If
                Dim lngRows As Long = 0
                For Each strTable As String In HoTables
                    lngRows += AddTable(dsImport, strTable, "", "")
                Next
                For Each strTable As String In HoLocTables
                    lngRows += AddTable(dsImport, strTable, "LOC_ID", strLocCode)
                Next
                dsImport.Tables("HEADER").Rows.Add(strCompId, "HDOF", strLocCode, lngEndId + 1, strTagNo, lngRows)
                WriteBatch(dsImport)
                Return ""
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Takes a branch's batch in at head office.</summary>
        Public Function ExecuteExportedQueries(ByVal dsExport As DataSet) As String
            Return Apply(dsExport)
        End Function

        Friend Shared Function NewBatch() As DataSet
            Dim dsBatch As New DataSet("Batch")
            With dsBatch.Tables.Add("HEADER").Columns
                .Add("COM_ID") : .Add("FROM_LOC") : .Add("TO_LOC") : .Add("EXCH_NO", GetType(Long)) : .Add("TAG_NO") : .Add("ROW_COUNT", GetType(Long))
            End With
            With dsBatch.Tables.Add("SCOPE").Columns
                .Add("TABLE_NAME") : .Add("KEY_COL") : .Add("KEY_VALUE")
            End With
            Return dsBatch
        End Function

        ''' <summary>Adds the table's rows (those whose key column holds the value, or all) to the batch; the number of rows.</summary>
        Friend Shared Function AddTable(ByVal dsBatch As DataSet, ByVal strTable As String, ByVal strKeyCol As String, ByVal strKeyValue As String) As Long
            If Not TableHas(strTable, IIf(strKeyCol = "", Nothing, strKeyCol)) Then Return 0
            Dim dsRows As DataSet
            If strKeyCol = "" Then
                dsRows = Db.GetDataSet(strTable, "SELECT * FROM [" & strTable & "]")
            Else
                dsRows = Db.GetDataSet(strTable, "SELECT * FROM [" & strTable & "] WHERE [" & strKeyCol & "] = ?", strKeyValue)
            End If
            Dim dtbRows As DataTable = dsRows.Tables(strTable)
            dsRows.Tables.Remove(dtbRows)
            dsBatch.Tables.Add(dtbRows)
            dsBatch.Tables("SCOPE").Rows.Add(strTable, strKeyCol, strKeyValue)
            Return dtbRows.Rows.Count
        End Function

        ''' <summary>Whether the database has the table (and the column, when one is named).</summary>
        Friend Shared Function TableHas(ByVal strTable As String, ByVal strColumn As String) As Boolean
            Dim lstCols As List(Of String) = Columns(strTable)
            If lstCols.Count = 0 Then Return False
            If strColumn Is Nothing Then Return True
            Return lstCols.Exists(Function(strCol) String.Equals(strCol, strColumn, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The columns of the database table (none when there is no such table).</summary>
        Friend Shared Function Columns(ByVal strTable As String) As List(Of String)
            Dim lstCols As New List(Of String)
            For Each dtrCol As DataRow In Db.GetDataSet("INFO", "SELECT name FROM pragma_table_info(?)", strTable).Tables(0).Rows
                lstCols.Add(dtrCol("name").ToString)
            Next
            Return lstCols
        End Function

        ''' <summary>Writes the batch to Exchange\&lt;from&gt;_&lt;to&gt;_&lt;number&gt;.xml beside the database.</summary>
        Friend Shared Sub WriteBatch(ByVal dsBatch As DataSet)
            Dim dtrHead As DataRow = dsBatch.Tables("HEADER").Rows(0)
            Dim strFolder As String = Path.Combine(Path.GetDirectoryName(Db.DatabaseFile), "Exchange")
            Directory.CreateDirectory(strFolder)
            dsBatch.WriteXml(Path.Combine(strFolder, dtrHead("FROM_LOC") & "_" & dtrHead("TO_LOC") & "_" & dtrHead("EXCH_NO") & ".xml"), XmlWriteMode.WriteSchema)
        End Sub

        ''' <summary>Replaces the batch's scoped rows with its rows and logs the batch; the outcome as text.</summary>
        Friend Shared Function Apply(ByVal dsBatch As DataSet) As String
            Try
                If dsBatch.Tables("HEADER") Is Nothing OrElse dsBatch.Tables("HEADER").Rows.Count = 0 Then Return "Nothing to take in"
                Dim dtrHead As DataRow = dsBatch.Tables("HEADER").Rows(0)
                Dim strTo As String = dtrHead("TO_LOC").ToString
                Dim lngRows As Long = 0
                ' The receiving tables' columns, read before the transaction starts.
                Dim dicCols As New Dictionary(Of String, List(Of String))
                For Each dtrScope As DataRow In dsBatch.Tables("SCOPE").Rows
                    Dim strTable As String = dtrScope("TABLE_NAME").ToString
                    Dim lstCols As List(Of String) = Columns(strTable)
                    Dim strKeyCol As String = dtrScope("KEY_COL").ToString
                    If dsBatch.Tables(strTable) Is Nothing OrElse lstCols.Count = 0 Then Continue For
                    If strKeyCol <> "" AndAlso Not lstCols.Exists(Function(strCol) String.Equals(strCol, strKeyCol, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    dicCols(strTable) = lstCols.FindAll(Function(strCol) dsBatch.Tables(strTable).Columns.Contains(strCol))
                Next
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim lngEnd As Long = CLng(Db.Scalar(cn, "SELECT IFNULL(MAX(EXCH_NO), 0) FROM SndDataExchange WHERE TO_LOC = ?", strTo))
                        If CLng(dtrHead("EXCH_NO")) <= lngEnd Then Return "Batch " & dtrHead("EXCH_NO") & " for " & strTo & " has been taken in already"
                        For Each dtrScope As DataRow In dsBatch.Tables("SCOPE").Rows
                            Dim strTable As String = dtrScope("TABLE_NAME").ToString
                            Dim strKeyCol As String = dtrScope("KEY_COL").ToString
                            Dim dtbRows As DataTable = dsBatch.Tables(strTable)
                            If Not dicCols.ContainsKey(strTable) Then Continue For
                            If strKeyCol = "" Then
                                Db.Execute(cn, "DELETE FROM [" & strTable & "]")
                            Else
                                Db.Execute(cn, "DELETE FROM [" & strTable & "] WHERE [" & strKeyCol & "] = ?", dtrScope("KEY_VALUE").ToString)
                            End If
                            Dim lstCols As List(Of String) = dicCols(strTable)
                            Dim lstMarks As New List(Of String)
                            For Each strCol As String In lstCols
                                lstMarks.Add("?")
                            Next
                            Dim strInsert As String = "INSERT INTO [" & strTable & "] ([" & String.Join("], [", lstCols) & "]) VALUES (" & String.Join(", ", lstMarks) & ")"
                            For Each dtrRow As DataRow In dtbRows.Rows
                                Dim objValues As New List(Of Object)
                                For Each strCol As String In lstCols
                                    objValues.Add(dtrRow(strCol))
                                Next
                                Db.Execute(cn, strInsert, objValues.ToArray())
                                lngRows += 1
                            Next
                        Next
                        Db.Execute(cn, "INSERT INTO SndDataExchange VALUES (?, ?, ?, ?, ?, ?, ?)", dtrHead("COM_ID").ToString, dtrHead("FROM_LOC").ToString, strTo, CLng(dtrHead("EXCH_NO")), dtrHead("TAG_NO").ToString, lngRows, Now)
                        tx.Commit()
                    End Using
                End Using
                Return "Data of " & dtrHead("FROM_LOC") & " taken in at " & strTo & ": " & lngRows & " rows (batch " & dtrHead("EXCH_NO") & IIf(dtrHead("TAG_NO").ToString = "", "", ", Tag No " & dtrHead("TAG_NO").ToString) & ")"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
