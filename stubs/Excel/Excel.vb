' Stand-in for Microsoft.Office.Interop.Excel, the interop assembly that drives Microsoft Excel
' through COM. Excel is a separate host program that does not exist under Mono, so this is a plain
' in-memory workbook with one sheet: cells written through Range.Value2 / Value / Cells(r, c) are
' kept, and Workbook.SaveAs or Worksheet.SaveAs writes the sheet to the named file as tab-separated
' text (one line per row). Formatting calls are accepted and ignored. Only the members the forms call are here.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignCenter = -4108
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    ''' <summary>Found by CreateObject("Excel.Application") through its ProgId.</summary>
    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly m_workbooks As Workbooks

        Public Sub New()
            m_workbooks = New Workbooks(Me)
        End Sub

        Public Property AlertBeforeOverwriting As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public Property Caption As String = "Microsoft Excel"
        ''' <summary>There is no Excel window; the flag is only kept.</summary>
        Public Property Visible As Boolean
        Public Property Selection As Object
        Public ReadOnly Property ActiveWindow As New Window

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return m_workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return m_workbooks.Active
            End Get
        End Property

        Public Sub Quit()
            m_workbooks.Close()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Window
        Public Property SplitRow As Integer
        Public Property FreezePanes As Boolean
    End Class

    Public Class Workbooks
        Private ReadOnly m_app As Application
        Private ReadOnly m_list As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            m_app = app
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                Return If(m_list.Count = 0, Nothing, m_list(m_list.Count - 1))
            End Get
        End Property

        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim wb As New Workbook(m_app, Me)
            m_list.Add(wb)
            Return wb
        End Function

        Public Sub Close()
            m_list.Clear()
        End Sub

        Friend Sub Remove(ByVal wb As Workbook)
            m_list.Remove(wb)
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly m_owner As Workbooks
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal app As Application, ByVal owner As Workbooks)
            m_owner = owner
            m_sheet = New Worksheet(app)
        End Sub

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return m_sheet
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(m_sheet)
            End Get
        End Property

        ''' <summary>Writes the active sheet to Filename as tab-separated text; the other arguments are ignored.</summary>
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing,
                          Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing,
                          Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing,
                          Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                          Optional ByVal ConflictResolution As Object = Nothing, Optional ByVal AddToMru As Object = Nothing,
                          Optional ByVal TextCodepage As Object = Nothing, Optional ByVal TextVisualLayout As Object = Nothing,
                          Optional ByVal Local As Object = Nothing)
            ' Unlike Excel, which picks the file type from FileFormat and the file extension, this
            ' stub always writes tab-separated text.
            If Filename Is Nothing OrElse TypeOf Filename Is System.Reflection.Missing Then Throw New ArgumentException("SaveAs needs a file name")
            m_sheet.SaveAs(CStr(Filename))
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing,
                         Optional ByVal RouteWorkbook As Object = Nothing)
            ' SaveChanges is ignored here, so closing never saves; in Excel, True saves the
            ' workbook first.
            m_owner.Remove(Me)
        End Sub
    End Class

    ''' <summary>The sheets of a workbook; a workbook here has one sheet, Worksheets(1).</summary>
    Public Class Sheets
        Private ReadOnly m_sheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            m_sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                ' Any string index returns the one sheet here, while Excel looks the name up and
                ' fails for a sheet name it does not have.
                If TypeOf Index Is String OrElse CInt(Index) = 1 Then Return m_sheet
                Throw New ArgumentOutOfRangeException("Index", "Invalid index.")
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly m_app As Application
        Private ReadOnly m_cells As New Dictionary(Of Long, Object)
        Private m_maxRow As Integer, m_maxCol As Integer

        Friend Sub New(ByVal app As Application)
            m_app = app
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return m_app
            End Get
        End Property

        ''' <summary>
        ''' The body is empty, since there is only one sheet to be active; in Excel this makes the
        ''' sheet the active one.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ''' <summary>All cells, from A1; Cells(row, col) is one cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>Writes this sheet to Filename as tab-separated text.</summary>
        Public Sub SaveAs(ByVal Filename As String)
            File.WriteAllText(Filename, ToTabText(), Encoding.UTF8)
        End Sub

        ''' <summary>Cells between two A1-style addresses (or one "A1:B2" address).</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a As String = CStr(Cell1), b As String = a
                If a.Contains(":") Then
                    b = a.Substring(a.IndexOf(":"c) + 1) : a = a.Substring(0, a.IndexOf(":"c))
                End If
                If Cell2 IsNot Nothing AndAlso Not TypeOf Cell2 Is System.Reflection.Missing Then b = CStr(Cell2)
                Dim r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer
                ParseAddress(a, r1, c1)
                ParseAddress(b, r2, c2)
                Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
            End Get
        End Property

        Private Shared Sub ParseAddress(ByVal address As String, ByRef row As Integer, ByRef col As Integer)
            Dim s As String = address.Replace("$", "").Trim().ToUpperInvariant()
            Dim i As Integer = 0
            col = 0
            While i < s.Length AndAlso Char.IsLetter(s(i))
                col = col * 26 + (AscW(s(i)) - AscW("A"c) + 1)
                i += 1
            End While
            ' A column-only address such as "A:A", which Excel takes as a whole column, throws
            ' here because a row number is required.
            If col = 0 OrElse i = s.Length OrElse Not Integer.TryParse(s.Substring(i), row) OrElse row < 1 Then
                Throw New ArgumentException("Bad cell address: " & address)
            End If
        End Sub

        Friend Property Cell(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim v As Object = Nothing
                m_cells.TryGetValue(CLng(row) << 16 Or col, v)
                Return v
            End Get
            Set(ByVal value As Object)
                m_cells(CLng(row) << 16 Or col) = value
                m_maxRow = Math.Max(m_maxRow, row)
                m_maxCol = Math.Max(m_maxCol, col)
            End Set
        End Property

        Friend Function ToTabText() As String
            Dim sb As New StringBuilder()
            For r As Integer = 1 To m_maxRow
                For c As Integer = 1 To m_maxCol
                    If c > 1 Then sb.Append(ControlChars.Tab)
                    Dim v As Object = Cell(r, c)
                    If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then
                        ' Tabs and line breaks inside a cell become spaces; Excel's text formats
                        ' keep them in a quoted field.
                        sb.Append(Convert.ToString(v).Replace(ControlChars.Tab, " "c).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c))
                    End If
                Next
                sb.Append(ControlChars.CrLf)
            Next
            Return sb.ToString()
        End Function
    End Class

    Public Class Range
        Private ReadOnly m_sheet As Worksheet
        Private ReadOnly m_r1 As Integer, m_c1 As Integer, m_r2 As Integer, m_c2 As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            m_sheet = sheet : m_r1 = r1 : m_c1 = c1 : m_r2 = r2 : m_c2 = c2
        End Sub

        ''' <summary>A 2-D array fills the range from its top-left cell (extra array cells are dropped);
        ''' any other value goes into every cell.</summary>
        Public Property Value2 As Object
            Get
                If m_r1 = m_r2 AndAlso m_c1 = m_c2 Then Return m_sheet.Cell(m_r1, m_c1)
                Dim a As Object(,) = CType(Array.CreateInstance(GetType(Object), New Integer() {m_r2 - m_r1 + 1, m_c2 - m_c1 + 1}, New Integer() {1, 1}), Object(,))
                For r As Integer = m_r1 To m_r2
                    For c As Integer = m_c1 To m_c2
                        a(r - m_r1 + 1, c - m_c1 + 1) = m_sheet.Cell(r, c)
                    Next
                Next
                Return a
            End Get
            Set(ByVal value As Object)
                Dim arr As Array = TryCast(value, Array)
                If arr IsNot Nothing AndAlso arr.Rank = 2 Then
                    Dim lr As Integer = arr.GetLowerBound(0), lc As Integer = arr.GetLowerBound(1)
                    For r As Integer = m_r1 To Math.Min(m_r2, m_r1 + arr.GetLength(0) - 1)
                        For c As Integer = m_c1 To Math.Min(m_c2, m_c1 + arr.GetLength(1) - 1)
                            m_sheet.Cell(r, c) = arr.GetValue(lr + r - m_r1, lc + c - m_c1)
                        Next
                    Next
                Else
                    For r As Integer = m_r1 To m_r2
                        For c As Integer = m_c1 To m_c2
                            m_sheet.Cell(r, c) = value
                        Next
                    Next
                End If
            End Set
        End Property

        ''' <summary>Same as Value2.</summary>
        Public Property Value As Object
            Get
                Return Value2
            End Get
            Set(ByVal v As Object)
                Value2 = v
            End Set
        End Property

        ''' <summary>The cell at (row, col) counted 1-based from the range's top-left; setting it sets that cell's value.</summary>
        Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Dim r As Integer = m_r1 + CInt(RowIndex) - 1, c As Integer = m_c1 + CInt(ColumnIndex) - 1
                Return New Range(m_sheet, r, c, r, c)
            End Get
            Set(ByVal v As Object)
                Dim r As Integer = m_r1 + CInt(RowIndex) - 1, c As Integer = m_c1 + CInt(ColumnIndex) - 1
                If TypeOf v Is Range Then v = DirectCast(v, Range).Value2
                m_sheet.Cell(r, c) = v
            End Set
        End Property

        Public ReadOnly Property Font As New Font

        ''' <summary>Kept, not used when saving.</summary>
        Public Property HorizontalAlignment As Object

        ''' <summary>
        ''' Columns and EntireColumn return the same range here; in Excel, EntireColumn widens the
        ''' range to full columns.
        ''' </summary>
        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        Public Function [Select]() As Object
            m_sheet.Application.Selection = Me
            Return True
        End Function

        ''' <summary>
        ''' No width changes here; in Excel, AutoFit resizes the columns to fit their contents.
        ''' </summary>
        Public Function AutoFit() As Object
            Return True
        End Function
    End Class

    Public Class Font
        Public Property Bold As Object = False
    End Class

End Namespace
