Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Text
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Utilities

    ''' <summary>
    ''' Helpers the forms share: filling IBISComboBoxes, date conversions between the screen
    ''' (dd/MM/yyyy) and the database (yyyy-MM-dd), list-view criteria for the query screen, and
    ''' the export of a flex grid to a spreadsheet file or a plain-text report file.
    ''' </summary>
    Public Class Utilities

        Private Const CONST_UI_DATE As String = "dd/MM/yyyy"
        Private Const CONST_DB_DATE As String = "yyyy-MM-dd"

        Private Shared ReadOnly mstrDateFormats() As String = { _
            "dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy H:mm:ss", "dd/MM/yyyy H:mm", _
            "dd/MM/yyyy hh:mm:ss tt", "d/M/yyyy h:mm:ss tt", _
            "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", _
            "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ssK", _
            "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "dd-MM-yyyy", "dd-MMM-yyyy", "d-MMM-yyyy", _
            "dd MMM yyyy", "d MMM yyyy", "dd-MMM-yy", "yyyyMMdd"}

#Region " IBISComboBox "

        ''' <summary>
        ''' Fills an IBISComboBox (or a plain ComboBox) with one item per row of the first table of
        ''' a DataSet, or of a DataTable: the named columns become col1, col2 … in the order given
        ''' ("" leaves that column empty). The combo's previous items are removed.
        ''' </summary>
        Public Sub Fill_IBISCombo(ByVal objCombo As Object, ByVal objData As Object, ByVal ParamArray strColNames() As String)
            Dim dtData As DataTable = Nothing
            Dim cmbIBIS As IBISComboBox.IBISComboBox
            Dim cmbPlain As ComboBox
            Dim strValues() As String
            Dim intCol As Integer
            Try
                If objCombo Is Nothing Then Throw New ArgumentNullException("objCombo")
                If TypeOf objData Is DataSet Then
                    If CType(objData, DataSet).Tables.Count > 0 Then dtData = CType(objData, DataSet).Tables(0)
                ElseIf TypeOf objData Is DataTable Then
                    dtData = CType(objData, DataTable)
                ElseIf TypeOf objData Is DataView Then
                    dtData = CType(objData, DataView).ToTable()
                End If
                If strColNames Is Nothing Then strColNames = New String() {}

                If TypeOf objCombo Is IBISComboBox.IBISComboBox Then
                    cmbIBIS = CType(objCombo, IBISComboBox.IBISComboBox)
                    If dtData Is Nothing Then
                        cmbIBIS.Items.Clear()
                    Else
                        cmbIBIS.LoadingType = IBISComboBox.IBISComboBox.CaricamentoCombo.DataTable
                        cmbIBIS.SourceDataString = strColNames
                        cmbIBIS.SourceDataTable = dtData
                    End If
                Else
                    cmbPlain = CType(objCombo, ComboBox)
                    cmbPlain.BeginUpdate()
                    Try
                        cmbPlain.Items.Clear()
                        If Not dtData Is Nothing Then
                            For Each drRow As DataRow In dtData.Rows
                                If drRow.RowState = DataRowState.Deleted Then Continue For
                                ReDim strValues(strColNames.Length - 1)
                                For intCol = 0 To strColNames.Length - 1
                                    If Trim(strColNames(intCol) & "") = "" OrElse IsDBNull(drRow(Trim(strColNames(intCol)))) Then
                                        strValues(intCol) = ""
                                    Else
                                        strValues(intCol) = CStr(drRow(Trim(strColNames(intCol))))
                                    End If
                                Next
                                cmbPlain.Items.Add(New IBISComboBox.IBISComboBoxItem(strValues))
                            Next
                        End If
                    Finally
                        cmbPlain.EndUpdate()
                    End Try
                End If
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:Fill_IBISCombo")
            End Try
        End Sub

#End Region

#Region " Dates "

        ''' <summary>Reads a Date, or a date text in the screen (dd/MM/yyyy) or database (yyyy-MM-dd …) form.</summary>
        Private Function TryGetDate(ByVal objValue As Object, ByRef dtmResult As Date) As Boolean
            Dim strValue As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
            If TypeOf objValue Is Date Then
                dtmResult = CDate(objValue)
                Return True
            End If
            strValue = Trim(CStr(objValue))
            If strValue = "" Then Return False
            If Date.TryParseExact(strValue, mstrDateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, dtmResult) Then Return True
            If Date.TryParse(strValue, New CultureInfo("en-GB"), DateTimeStyles.AllowWhiteSpaces, dtmResult) Then Return True
            Return Date.TryParse(strValue, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, dtmResult)
        End Function

        ''' <summary>
        ''' The date as the database holds it: yyyy-MM-dd, no quotes (callers quote it where SQL
        ''' needs it). Takes a Date or a dd/MM/yyyy text; an empty value gives "".
        ''' </summary>
        Public Function DateInDBFormat(ByVal objDate As Object) As String
            Dim dtmDate As Date
            Try
                If objDate Is Nothing OrElse IsDBNull(objDate) OrElse Trim(CStr(objDate)) = "" Then Return ""
                If Not TryGetDate(objDate, dtmDate) Then Throw New FormatException("'" & CStr(objDate) & "' is not a valid date.")
                Return dtmDate.ToString(CONST_DB_DATE, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:DateInDBFormat")
            End Try
        End Function

        ''' <summary>The date as the screens show it: dd/MM/yyyy. Takes a Date or a database date text; Nothing, DBNull or "" give "".</summary>
        Public Function DateInUIFormat(ByVal objDate As Object) As String
            Dim dtmDate As Date
            Try
                If objDate Is Nothing OrElse IsDBNull(objDate) OrElse Trim(CStr(objDate)) = "" Then Return ""
                If Not TryGetDate(objDate, dtmDate) Then Throw New FormatException("'" & CStr(objDate) & "' is not a valid date.")
                Return dtmDate.ToString(CONST_UI_DATE, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:DateInUIFormat")
            End Try
        End Function

        ''' <summary>A dd/MM/yyyy text (as the grids hold dates) read as a Date.</summary>
        Public Function returnAsDateType(ByVal strDate As Object) As Date
            Dim dtmDate As Date
            Try
                If Not TryGetDate(strDate, dtmDate) Then Throw New FormatException("'" & CStr(strDate & "") & "' is not a valid date.")
                Return dtmDate.Date
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:returnAsDateType")
            End Try
        End Function

        ''' <summary>
        ''' Expiry dates run to the end of their month: the last day of the month of the given date,
        ''' as dd/MM/yyyy (e.g. "01/03/2024" gives "31/03/2024"). An empty value gives "".
        ''' </summary>
        Public Function returnExpiryDate(ByVal strDate As Object) As String
            Dim dtmDate As Date
            Try
                If strDate Is Nothing OrElse IsDBNull(strDate) OrElse Trim(CStr(strDate)) = "" Then Return ""
                If Not TryGetDate(strDate, dtmDate) Then Throw New FormatException("'" & CStr(strDate) & "' is not a valid date.")
                dtmDate = New Date(dtmDate.Year, dtmDate.Month, MthLDate(dtmDate.Month, dtmDate.Year))
                Return dtmDate.ToString(CONST_UI_DATE, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:returnExpiryDate")
            End Try
        End Function

        ''' <summary>The last day of a month: MthLDate(2, 2024) = 29.</summary>
        Public Function MthLDate(ByVal intMonth As Integer, ByVal intYear As Integer) As Integer
            Try
                Return Date.DaysInMonth(intYear, intMonth)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:MthLDate")
            End Try
        End Function

#End Region

#Region " List criteria "

        ''' <summary>
        ''' The keys of the checked items of a criteria ListView as a SQL list, e.g. ('7','O''Neil').
        ''' The key is the item's third subitem (the hidden column 0 of the criteria query), else
        ''' its text. No checked item gives ('').
        ''' </summary>
        Public Function MakeCriteria(ByVal lstCriteria As Object) As String
            Dim lvwList As ListView
            Dim sbCriteria As New StringBuilder
            Dim strKey As String
            Try
                lvwList = CType(lstCriteria, ListView)
                For Each lvItem As ListViewItem In lvwList.Items
                    If lvItem.Checked Then
                        If lvItem.SubItems.Count > 2 Then strKey = lvItem.SubItems(2).Text Else strKey = lvItem.Text
                        If sbCriteria.Length > 0 Then sbCriteria.Append(",")
                        sbCriteria.Append("'").Append(Replace(strKey & "", "'", "''")).Append("'")
                    End If
                Next
                If sbCriteria.Length = 0 Then sbCriteria.Append("''")
                Return "(" & sbCriteria.ToString() & ")"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:MakeCriteria")
            End Try
        End Function

        ''' <summary>
        ''' True when every item of the ListView has Checked = blnChecked (all ticked for True, none
        ''' ticked for False). An empty list counts as all ticked.
        ''' </summary>
        Public Function ListItemChecked(ByVal lstCriteria As Object, ByVal blnChecked As Boolean) As Boolean
            Dim lvwList As ListView
            Try
                lvwList = CType(lstCriteria, ListView)
                If lvwList.Items.Count = 0 Then Return blnChecked
                For Each lvItem As ListViewItem In lvwList.Items
                    If lvItem.Checked <> blnChecked Then Return False
                Next
                Return True
            Catch ex As Exception
                Throw New ApplicationException(ex.Message & vbCrLf & "Utilities:ListItemChecked")
            End Try
        End Function

#End Region

#Region " Grid export "

        Private Function GridInt(ByVal objGrid As Object, ByVal strMember As String, ByVal intDefault As Integer) As Integer
            Try
                Return CInt(CallByName(objGrid, strMember, CallType.Get))
            Catch ex As Exception
                Return intDefault
            End Try
        End Function

        Private Function GridText(ByVal objGrid As Object, ByVal intRow As Integer, ByVal intCol As Integer) As String
            Try
                Return CStr(objGrid.TextMatrix(intRow, intCol) & "")
            Catch ex As Exception
                Return CStr(objGrid.get_TextMatrix(intRow, intCol) & "")
            End Try
        End Function

        ''' <summary>A column counts as hidden when the grid gives it width 0.</summary>
        Private Function GridColVisible(ByVal objGrid As Object, ByVal intCol As Integer) As Boolean
            Try
                Return CInt(objGrid.ColWidth(intCol)) <> 0
            Catch ex As Exception
                Try
                    Return CInt(objGrid.get_ColWidth(intCol)) <> 0
                Catch ex2 As Exception
                    Return True
                End Try
            End Try
        End Function

        ''' <summary>The folder under the parameter path (its "\" read as the platform's separator), created if missing.</summary>
        Private Function OutputFolder(ByVal strFilePath As String, ByVal strSubFolder As String) As String
            Dim strFolder As String = Trim(strFilePath & "")
            If strFolder = "" Then strFolder = AppDomain.CurrentDomain.BaseDirectory
            strFolder = strFolder.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
            strFolder = Path.Combine(strFolder, strSubFolder)
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            Return strFolder
        End Function

        Private Function SafeFileName(ByVal strName As String) As String
            Dim strResult As String = Trim(strName & "")
            For Each chInvalid As Char In Path.GetInvalidFileNameChars()
                strResult = strResult.Replace(chInvalid, "_"c)
            Next
            strResult = strResult.Replace(":"c, "_"c).Replace("\"c, "_"c)
            If strResult = "" Then strResult = "Export"
            Return strResult
        End Function

        ''' <summary>
        ''' Exports a flex grid (all rows, visible columns) through Excel to the workbook
        ''' Excel\&lt;strFileName&gt;_yyyyMMddHHmmss.xls under strFilePath: the company name in A1, the
        ''' title in A2, the grid from row 4 (its fixed row as heads, in bold). Returns "" when
        ''' written, otherwise the error text for the caller to show.
        ''' </summary>
        Public Function CreateExcelFile(ByVal objGrid As Object, ByVal strFilePath As String, ByVal strFileName As String, _
                                        ByVal strTitle As String, ByVal strCompanyName As String) As String
            Dim xlApp As Excel.Application = Nothing
            Dim xlBook As Excel.Workbook = Nothing
            Dim xlSheet As Object
            Dim strFile As String
            Dim intRows As Integer, intCols As Integer, intRow As Integer, intCol As Integer
            Dim lstCols As New List(Of Integer)
            Dim objCells(,) As Object
            Try
                If objGrid Is Nothing Then Return "Nothing to export."
                intRows = GridInt(objGrid, "Rows", 0)
                intCols = GridInt(objGrid, "Cols", 0)
                For intCol = 0 To intCols - 1
                    If GridColVisible(objGrid, intCol) Then lstCols.Add(intCol)
                Next
                strFile = Path.Combine(OutputFolder(strFilePath, "Excel"), SafeFileName(strFileName) & "_" & Format(Now, "yyyyMMddHHmmss") & ".xls")

                xlApp = New Excel.Application
                xlApp.DisplayAlerts = False
                xlBook = xlApp.Workbooks.Add()
                xlSheet = xlBook.ActiveSheet
                xlSheet.Range("A1").Value2 = Trim(strCompanyName & "")
                xlSheet.Range("A1").Font.Bold = True
                xlSheet.Range("A2").Value2 = Trim(strTitle & "")
                If intRows > 0 AndAlso lstCols.Count > 0 Then
                    ReDim objCells(intRows - 1, lstCols.Count - 1)
                    For intRow = 0 To intRows - 1
                        For intCol = 0 To lstCols.Count - 1
                            objCells(intRow, intCol) = GridText(objGrid, intRow, lstCols(intCol))
                        Next
                    Next
                    xlSheet.Range("A4", ColumnLetter(lstCols.Count) & (intRows + 3)).Value2 = objCells
                    xlSheet.Range("A4", ColumnLetter(lstCols.Count) & "4").Font.Bold = True
                End If
                xlBook.SaveAs(strFile)
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                Try
                    If Not xlBook Is Nothing Then xlBook.Close(False)
                    If Not xlApp Is Nothing Then xlApp.Quit()
                Catch
                End Try
            End Try
        End Function

        ''' <summary>Excel's letters for a 1-based column number: 1 = A, 27 = AA.</summary>
        Private Function ColumnLetter(ByVal intCol As Integer) As String
            Dim strResult As String = ""
            While intCol > 0
                strResult = ChrW(AscW("A"c) + (intCol - 1) Mod 26) & strResult
                intCol = (intCol - 1) \ 26
            End While
            Return strResult
        End Function

        ''' <summary>
        ''' Prints a flex grid as a plain-text report: a file Print\Report_yyyyMMddHHmmss.txt under
        ''' strFilePath with the company, team and location, the title and subtitle, then the
        ''' grid's fixed row as column heads and its rows in columns, intPageLines lines a page
        ''' (form feed between pages, heads repeated), and strFooter / strTotal at the end.
        ''' Returns "" when written, otherwise the error text for the caller to show.
        ''' </summary>
        Public Function PrintReport(ByVal objGrid As Object, ByVal strTitle As String, ByVal strSubTitle As String, _
                                    ByVal strLOBName As String, ByVal strLocationName As String, ByVal strFooter As String, _
                                    ByVal strTotal As String, ByVal strCompanyName As String, ByVal intPageLines As Integer, _
                                    ByVal strFilePath As String) As String
            Dim strFile As String
            Dim intRows As Integer, intCols As Integer, intFixedRows As Integer
            Dim intRow As Integer, intCol As Integer, intLine As Integer, intPage As Integer
            Dim lstCols As New List(Of Integer)
            Dim intWidths() As Integer
            Dim strHead As New List(Of String)
            Dim strRule As String
            Try
                If objGrid Is Nothing Then Return "Nothing to print."
                If intPageLines < 10 Then intPageLines = 66
                intRows = GridInt(objGrid, "Rows", 0)
                intCols = GridInt(objGrid, "Cols", 0)
                intFixedRows = Math.Min(GridInt(objGrid, "FixedRows", 1), intRows)

                For intCol = 0 To intCols - 1
                    If GridColVisible(objGrid, intCol) Then lstCols.Add(intCol)
                Next
                ReDim intWidths(lstCols.Count - 1)
                For intRow = 0 To intRows - 1
                    For intCol = 0 To lstCols.Count - 1
                        intWidths(intCol) = Math.Min(40, Math.Max(intWidths(intCol), Trim(GridText(objGrid, intRow, lstCols(intCol))).Length))
                    Next
                Next

                strHead.Add(Trim(strCompanyName & ""))
                If Trim(strLOBName & "") <> "" Or Trim(strLocationName & "") <> "" Then strHead.Add(Trim(Trim(strLOBName & "") & "  " & Trim(strLocationName & "")))
                If Trim(strTitle & "") <> "" Then strHead.Add(Trim(strTitle))
                If Trim(strSubTitle & "") <> "" Then strHead.Add(Trim(strSubTitle))
                strRule = New String("-"c, Math.Max(40, RowText(objGrid, -1, lstCols, intWidths).Length))
                strHead.Add(strRule)
                For intRow = 0 To intFixedRows - 1
                    strHead.Add(RowText(objGrid, intRow, lstCols, intWidths))
                Next
                strHead.Add(strRule)

                strFile = Path.Combine(OutputFolder(strFilePath, "Print"), "Report_" & Format(Now, "yyyyMMddHHmmss") & ".txt")
                Using swFile As New StreamWriter(strFile, False, Encoding.UTF8)
                    intPage = 1
                    intLine = WriteHead(swFile, strHead, intPage)
                    For intRow = intFixedRows To intRows - 1
                        If intLine >= intPageLines - 2 Then
                            swFile.Write(vbFormFeed)
                            intPage += 1
                            intLine = WriteHead(swFile, strHead, intPage)
                        End If
                        swFile.WriteLine(RowText(objGrid, intRow, lstCols, intWidths))
                        intLine += 1
                    Next
                    swFile.WriteLine(strRule)
                    If Trim(strTotal & "") <> "" Then swFile.WriteLine("Total : " & Trim(strTotal))
                    If Trim(strFooter & "") <> "" Then swFile.WriteLine(Trim(strFooter))
                End Using
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Private Function WriteHead(ByVal swFile As StreamWriter, ByVal strHead As List(Of String), ByVal intPage As Integer) As Integer
            For Each strLine As String In strHead
                swFile.WriteLine(strLine)
            Next
            swFile.WriteLine("Page : " & intPage & "    Printed : " & Format(Now, "dd/MM/yyyy HH:mm"))
            Return strHead.Count + 1
        End Function

        ''' <summary>One grid row padded to the column widths; intRow -1 gives a blank row of full width.</summary>
        Private Function RowText(ByVal objGrid As Object, ByVal intRow As Integer, ByVal lstCols As List(Of Integer), ByVal intWidths() As Integer) As String
            Dim sbLine As New StringBuilder
            Dim strCell As String
            For intCol As Integer = 0 To lstCols.Count - 1
                If intRow < 0 Then strCell = "" Else strCell = Trim(GridText(objGrid, intRow, lstCols(intCol)))
                If strCell.Length > intWidths(intCol) Then strCell = strCell.Substring(0, intWidths(intCol))
                If intCol > 0 Then sbLine.Append("  ")
                sbLine.Append(strCell.PadRight(intWidths(intCol)))
            Next
            If intRow < 0 Then Return sbLine.ToString()
            Return sbLine.ToString().TrimEnd()
        End Function

#End Region

    End Class

End Namespace
