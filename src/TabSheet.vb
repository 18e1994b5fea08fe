''' <summary>
''' Reads a worksheet that the Excel stand-in (stubs/Excel) wrote: Workbook.SaveAs there writes the
''' sheet as tab-separated text, one line a row, whatever the file's extension. The Jet/ACE OleDb
''' providers that the import forms open workbooks with are Windows components; under Mono
''' System.Data.OleDb throws NotImplementedException, so the import forms read such text files
''' through this module instead. As OleDb does with its default HDR=Yes, the first line gives the
''' column names and an empty cell is DBNull.
''' </summary>
Public Module TabSheet

    ''' <summary>True when the file is not an Excel binary (.xls, OLE2) or zip (.xlsx) workbook.</summary>
    Public Function IsTabText(ByVal strFile As String) As Boolean
        Dim bytHead(3) As Byte
        Using fs As New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read)
            If fs.Read(bytHead, 0, 4) < 4 Then Return True
        End Using
        If bytHead(0) = &HD0 AndAlso bytHead(1) = &HCF AndAlso bytHead(2) = &H11 AndAlso bytHead(3) = &HE0 Then Return False
        If bytHead(0) = &H50 AndAlso bytHead(1) = &H4B Then Return False
        Return True
    End Function

    ''' <summary>A DataSet with one table named strTable holding the sheet's rows (text columns).</summary>
    Public Function ReadSheet(ByVal strFile As String, ByVal strTable As String) As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add(strTable)
        Dim strLines() As String = IO.File.ReadAllLines(strFile, Text.Encoding.UTF8)
        If strLines.Length = 0 Then Return ds
        For Each strName As String In strLines(0).Split(ControlChars.Tab)
            dt.Columns.Add(Trim(strName), GetType(String))
        Next
        For intLine As Integer = 1 To strLines.Length - 1
            If Trim(strLines(intLine).Replace(ControlChars.Tab, "")) = "" Then Continue For
            Dim strCells() As String = strLines(intLine).Split(ControlChars.Tab)
            Dim dr As DataRow = dt.NewRow()
            For intCol As Integer = 0 To Math.Min(strCells.Length, dt.Columns.Count) - 1
                If Trim(strCells(intCol)) <> "" Then dr(intCol) = Trim(strCells(intCol))
            Next
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

End Module
