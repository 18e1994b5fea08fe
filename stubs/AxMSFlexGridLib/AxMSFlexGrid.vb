' Stand-in for AxMSFlexGridLib.AxMSFlexGrid, the Windows Forms wrapper (AxHost) of the Microsoft
' FlexGrid ActiveX control (MSFLXGRD.OCX). ActiveX controls cannot run under Mono, so this is a
' plain, small grid drawn with Windows Forms that really stores and shows its cells. It carries only
' the members the forms call. Sizes and positions are in twips (15 twips = 1 pixel), as in the real
' control; OcxState is accepted and ignored.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace AxMSFlexGridLib

    Public Class DMSFlexGridEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyDownEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    ''' <summary>button: 1 left, 2 right, 4 middle; shift: 1 Shift, 2 Ctrl, 4 Alt; x, y in pixels.</summary>
    Public Class DMSFlexGridEvents_MouseDownEvent
        Public button As Short
        Public shift As Short
        Public x As Integer
        Public y As Integer
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSFlexGridEvents_MouseUpEvent
        Public button As Short
        Public shift As Short
        Public x As Integer
        Public y As Integer
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Delegate Sub DMSFlexGridEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyPressEvent)
    Public Delegate Sub DMSFlexGridEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyDownEvent)
    Public Delegate Sub DMSFlexGridEvents_MouseDownEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_MouseDownEvent)
    Public Delegate Sub DMSFlexGridEvents_MouseUpEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_MouseUpEvent)

    ''' <summary>
    ''' The grid with its properties. The get_/set_ method forms of the indexed properties live in
    ''' AxMSFlexGrid below, because Visual Basic does not allow a property and a method named like
    ''' its accessor in one class.
    ''' </summary>
    Public Class AxMSFlexGridBase
        Inherits Control
        Implements ISupportInitialize

        Private Const TW As Integer = 15
        Private Const DefaultColPx As Integer = 64

        Private Class CellFmt
            Public Back As Color = Color.Empty
            Public Fore As Color = Color.Empty
            Public Bold As Boolean
        End Class

        Private Class GridRow
            Public Cells As String() = New String() {}
            Public Fmt As CellFmt() = Nothing
            Public Height As Integer = -1     ' pixels; -1 = default
            Public Data As Integer
        End Class

        Private Class GridCol
            Public Width As Integer = -1      ' pixels; -1 = default
            Public Align As Short = 9         ' flexAlignGeneral
            Public FixedAlign As Short = -1   ' -1 = as the column
            Public Merge As Boolean
        End Class

        Private m_rows As List(Of GridRow)
        Private m_cols As List(Of GridCol)
        Private m_fixedRows As Integer = 1
        Private m_fixedCols As Integer = 1
        Private m_row As Integer = 1, m_col As Integer = 1, m_rowSel As Integer = 1, m_colSel As Integer = 1
        Private m_topRow As Integer = 1, m_leftCol As Integer = 1
        Private m_mouseRow As Integer, m_mouseCol As Integer
        Private m_rowHeightMinPx As Integer
        Private m_redraw As Boolean = True
        Private m_fillStyle As MSFlexGridLib.FillStyleSettings = MSFlexGridLib.FillStyleSettings.flexFillSingle
        Private m_highLight As MSFlexGridLib.HighLightSettings = CType(1, MSFlexGridLib.HighLightSettings)
        Private m_mergeCells As MSFlexGridLib.MergeCellsSettings
        Private m_wordWrap As Boolean
        Private m_ocxState As AxHost.State
        Private m_layoutDirty As Boolean = True
        Private m_syncing As Boolean
        Private m_dragging As Boolean
        Private m_boldFont As Font
        Private WithEvents m_vbar As VScrollBar
        Private WithEvents m_hbar As HScrollBar

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event Scroll As EventHandler
        Public Event KeyPressEvent As DMSFlexGridEvents_KeyPressEventHandler
        Public Event KeyDownEvent As DMSFlexGridEvents_KeyDownEventHandler
        Public Event MouseDownEvent As DMSFlexGridEvents_MouseDownEventHandler
        Public Event MouseUpEvent As DMSFlexGridEvents_MouseUpEventHandler

        Public Sub New()
            MyBase.New()
            m_rows = New List(Of GridRow)
            m_cols = New List(Of GridCol)
            For i As Integer = 1 To 2
                m_rows.Add(New GridRow)
                m_cols.Add(New GridCol)
            Next
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
            MyBase.BackColor = SystemColors.Window
            m_vbar = New VScrollBar With {.Dock = DockStyle.Right, .Visible = False, .TabStop = False}
            m_hbar = New HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False, .TabStop = False}
            Controls.Add(m_vbar)
            Controls.Add(m_hbar)
            Size = New Size(160, 120)
        End Sub

        ' ---- designer ---------------------------------------------------------------------

        ''' <summary>The ActiveX persisted state from the form's resources; kept, not used.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State
            Get
                Return m_ocxState
            End Get
            Set(ByVal value As AxHost.State)
                m_ocxState = value
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            Relayout()
        End Sub

        ' ---- structure ------------------------------------------------------------------------

        Public Property Rows As Integer
            Get
                Return m_rows.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid Rows value")
                While m_rows.Count < value
                    m_rows.Add(New GridRow)
                End While
                If m_rows.Count > value Then m_rows.RemoveRange(value, m_rows.Count - value)
                If m_fixedRows > value Then m_fixedRows = value
                ClampCurrent()
                ' Once there is a row below the fixed rows, the current row is never a fixed one.
                If m_rows.Count > m_fixedRows AndAlso m_row < m_fixedRows Then m_row = m_fixedRows : m_rowSel = m_fixedRows
                Relayout()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return m_cols.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid Cols value")
                While m_cols.Count < value
                    m_cols.Add(New GridCol)
                End While
                If m_cols.Count > value Then
                    m_cols.RemoveRange(value, m_cols.Count - value)
                    For Each gr As GridRow In m_rows
                        If gr.Cells.Length > value Then Array.Resize(gr.Cells, value)
                        If gr.Fmt IsNot Nothing AndAlso gr.Fmt.Length > value Then Array.Resize(gr.Fmt, value)
                    Next
                End If
                If m_fixedCols > value Then m_fixedCols = value
                ClampCurrent()
                Relayout()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return m_fixedRows
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid FixedRows value")
                If value > Rows Then Rows = value
                m_fixedRows = value
                ClampCurrent()
                Relayout()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return m_fixedCols
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentException("Invalid FixedCols value")
                If value > Cols Then Cols = value
                m_fixedCols = value
                ClampCurrent()
                Relayout()
            End Set
        End Property

        ' ---- cells ------------------------------------------------------------------------------

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                CheckCell(row, col)
                Dim cells As String() = m_rows(row).Cells
                If col < cells.Length AndAlso cells(col) IsNot Nothing Then Return cells(col)
                Return ""
            End Get
            Set(ByVal value As String)
                CheckCell(row, col)
                Dim gr As GridRow = m_rows(row)
                If col >= gr.Cells.Length Then Array.Resize(gr.Cells, m_cols.Count)
                gr.Cells(col) = value
                If m_redraw Then Invalidate()
            End Set
        End Property

        ''' <summary>Text of the current cell; setting it with FillStyle = flexFillRepeat fills the selection.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Text As String
            Get
                If m_rows Is Nothing OrElse Not IsCell(m_row, m_col) Then Return ""
                Return TextMatrix(m_row, m_col)
            End Get
            Set(ByVal value As String)
                If m_rows Is Nothing OrElse Not IsCell(m_row, m_col) Then Return
                For Each rc As Point In TargetCells()
                    TextMatrix(rc.Y, rc.X) = value
                Next
            End Set
        End Property

        Public Property RowData(ByVal index As Integer) As Integer
            Get
                CheckRow(index)
                Return m_rows(index).Data
            End Get
            Set(ByVal value As Integer)
                CheckRow(index)
                m_rows(index).Data = value
            End Set
        End Property

        Public Sub Clear()
            For Each gr As GridRow In m_rows
                gr.Cells = New String() {}
                gr.Fmt = Nothing
            Next
            Invalidate()
        End Sub

        Public Sub RemoveItem(ByVal index As Integer)
            CheckRow(index)
            If index < m_fixedRows Then Throw New ArgumentException("Cannot remove a fixed row")
            If m_rows.Count - m_fixedRows <= 1 Then Throw New InvalidOperationException("Cannot remove last non-fixed row")
            m_rows.RemoveAt(index)
            ClampCurrent()
            Relayout()
        End Sub

        ''' <summary>Sorts the non-fixed rows by the columns Col..ColSel: 1/2 generic, 3/4 numeric,
        ''' 5/6 text ignoring case, 7/8 text with case (odd ascending, even descending).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public WriteOnly Property Sort As Short
            Set(ByVal value As Short)
                ' Any other setting, including 9 (flexSortCustom), returns here without sorting.
                ' The real control sorts setting 9 by raising its Compare event for each pair of
                ' rows.
                If value < 1 OrElse value > 8 OrElse m_rows.Count - m_fixedRows < 2 Then Return
                Dim c1 As Integer = Math.Min(m_col, m_colSel), c2 As Integer = Math.Max(m_col, m_colSel)
                Dim body As List(Of GridRow) = m_rows.GetRange(m_fixedRows, m_rows.Count - m_fixedRows)
                Dim order As New Dictionary(Of GridRow, Integer)
                For i As Integer = 0 To body.Count - 1
                    order(body(i)) = i
                Next
                Dim sign As Integer = If(value Mod 2 = 1, 1, -1)
                body.Sort(Function(a As GridRow, b As GridRow)
                              For c As Integer = c1 To c2
                                  Dim r As Integer = CompareText(CellOf(a, c), CellOf(b, c), value)
                                  If r <> 0 Then Return sign * r
                              Next
                              Return order(a).CompareTo(order(b))
                          End Function)
                m_rows.RemoveRange(m_fixedRows, body.Count)
                m_rows.AddRange(body)
                Invalidate()
            End Set
        End Property

        ' ---- columns and rows ---------------------------------------------------------------

        ''' <summary>Column width in twips; -1 as index means every column.</summary>
        Public Property ColWidth(ByVal index As Integer) As Integer
            Get
                CheckCol(index)
                Return ColPx(index) * TW
            End Get
            Set(ByVal value As Integer)
                Dim px As Integer = If(value < 0, -1, CInt(Math.Round(value / CDbl(TW))))
                For Each c As Integer In ColIndexes(index)
                    m_cols(c).Width = px
                Next
                Relayout()
            End Set
        End Property

        Public Property ColAlignment(ByVal index As Integer) As Short
            Get
                CheckCol(index)
                Return m_cols(index).Align
            End Get
            Set(ByVal value As Short)
                For Each c As Integer In ColIndexes(index)
                    m_cols(c).Align = value
                Next
                Invalidate()
            End Set
        End Property

        Protected Sub SetFixedAlignment(ByVal index As Integer, ByVal value As Short)
            For Each c As Integer In ColIndexes(index)
                m_cols(c).FixedAlign = value
            Next
            Invalidate()
        End Sub

        Public Property MergeCol(ByVal index As Integer) As Boolean
            Get
                CheckCol(index)
                Return m_cols(index).Merge
            End Get
            Set(ByVal value As Boolean)
                For Each c As Integer In ColIndexes(index)
                    m_cols(c).Merge = value
                Next
                Invalidate()
            End Set
        End Property

        ''' <summary>Row height in twips; 0 hides the row.</summary>
        Public Property RowHeight(ByVal index As Integer) As Integer
            Get
                CheckRow(index)
                Return RowPx(index) * TW
            End Get
            Set(ByVal value As Integer)
                Dim px As Integer = If(value < 0, -1, CInt(Math.Round(value / CDbl(TW))))
                If index = -1 Then
                    For Each gr As GridRow In m_rows
                        gr.Height = px
                    Next
                Else
                    CheckRow(index)
                    m_rows(index).Height = px
                End If
                Relayout()
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return m_rowHeightMinPx * TW
            End Get
            Set(ByVal value As Integer)
                m_rowHeightMinPx = Math.Max(0, CInt(Math.Round(value / CDbl(TW))))
                Relayout()
            End Set
        End Property

        ''' <summary>Left of the column in twips from the grid's left edge, after scrolling.</summary>
        Public ReadOnly Property ColPos(ByVal index As Integer) As Integer
            Get
                CheckCol(index)
                Return ColLeftPx(index) * TW
            End Get
        End Property

        Public ReadOnly Property RowPos(ByVal index As Integer) As Integer
            Get
                CheckRow(index)
                Return RowTopPx(index) * TW
            End Get
        End Property

        Public ReadOnly Property RowIsVisible(ByVal index As Integer) As Boolean
            Get
                CheckRow(index)
                If m_layoutDirty Then UpdateScrollBars()
                If index >= m_fixedRows AndAlso index < m_topRow Then Return False
                Return RowTopPx(index) < AreaHeight()
            End Get
        End Property

        Public ReadOnly Property ColIsVisible(ByVal index As Integer) As Boolean
            Get
                CheckCol(index)
                If m_layoutDirty Then UpdateScrollBars()
                If index >= m_fixedCols AndAlso index < m_leftCol Then Return False
                Return ColLeftPx(index) < AreaWidth()
            End Get
        End Property

        ''' <summary>First non-fixed row shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property TopRow As Integer
            Get
                Return m_topRow
            End Get
            Set(ByVal value As Integer)
                CheckRow(value)
                If m_layoutDirty Then UpdateScrollBars()
                SetScroll(Math.Min(Math.Max(value, m_fixedRows), MaxTopRow()), m_leftCol)
            End Set
        End Property

        ' ---- current cell and selection ----------------------------------------------------

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Row As Integer
            Get
                Return m_row
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_rows.Count Then Throw New ArgumentException("Invalid Row value")
                SetCurrent(value, m_col)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Col As Integer
            Get
                Return m_col
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_cols.Count Then Throw New ArgumentException("Invalid Col value")
                SetCurrent(m_row, value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property RowSel As Integer
            Get
                Return m_rowSel
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_rows.Count Then Throw New ArgumentException("Invalid Row value")
                m_rowSel = value
                Invalidate()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColSel As Integer
            Get
                Return m_colSel
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_cols.Count Then Throw New ArgumentException("Invalid Col value")
                m_colSel = value
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return m_mouseRow
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property MouseCol As Integer
            Get
                Return m_mouseCol
            End Get
        End Property

        ' ---- current-cell formatting (FillStyle = flexFillRepeat applies it to the selection) ----

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellBackColor As Color
            Get
                Dim f As CellFmt = FmtOf(m_row, m_col)
                If f IsNot Nothing AndAlso Not f.Back.IsEmpty Then Return f.Back
                Return If(IsFixed(m_row, m_col), SystemColors.Control, BackColor)
            End Get
            Set(ByVal value As Color)
                For Each f As CellFmt In TargetFmts()
                    f.Back = value
                Next
                Invalidate()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellForeColor As Color
            Get
                Dim f As CellFmt = FmtOf(m_row, m_col)
                If f IsNot Nothing AndAlso Not f.Fore.IsEmpty Then Return f.Fore
                Return If(IsFixed(m_row, m_col), SystemColors.ControlText, ForeColor)
            End Get
            Set(ByVal value As Color)
                For Each f As CellFmt In TargetFmts()
                    f.Fore = value
                Next
                Invalidate()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontBold As Boolean
            Get
                Dim f As CellFmt = FmtOf(m_row, m_col)
                Return f IsNot Nothing AndAlso f.Bold
            End Get
            Set(ByVal value As Boolean)
                For Each f As CellFmt In TargetFmts()
                    f.Bold = value
                Next
                Invalidate()
            End Set
        End Property

        ''' <summary>Current cell bounds in twips from the grid's top-left; reading them scrolls the cell into view.</summary>
        <Browsable(False)>
        Public ReadOnly Property CellLeft As Integer
            Get
                EnsureVisible(m_row, m_col)
                Return ColLeftPx(m_col) * TW
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property CellTop As Integer
            Get
                EnsureVisible(m_row, m_col)
                Return RowTopPx(m_row) * TW
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property CellWidth As Integer
            Get
                EnsureVisible(m_row, m_col)
                Return ColPx(m_col) * TW
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property CellHeight As Integer
            Get
                EnsureVisible(m_row, m_col)
                Return RowPx(m_row) * TW
            End Get
        End Property

        ' ---- appearance ------------------------------------------------------------------------

        <DefaultValue(True)>
        Public Property Redraw As Boolean
            Get
                Return m_redraw
            End Get
            Set(ByVal value As Boolean)
                m_redraw = value
                If value Then Relayout()
            End Set
        End Property

        Public Property FillStyle As MSFlexGridLib.FillStyleSettings
            Get
                Return m_fillStyle
            End Get
            Set(ByVal value As MSFlexGridLib.FillStyleSettings)
                m_fillStyle = value
            End Set
        End Property

        ''' <summary>0 never, 1 always (default), 2 when focused.</summary>
        Public Property HighLight As MSFlexGridLib.HighLightSettings
            Get
                Return m_highLight
            End Get
            Set(ByVal value As MSFlexGridLib.HighLightSettings)
                m_highLight = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Kept for the forms; cells are drawn unmerged.</summary>
        Public Property MergeCells As MSFlexGridLib.MergeCellsSettings
            Get
                Return m_mergeCells
            End Get
            Set(ByVal value As MSFlexGridLib.MergeCellsSettings)
                m_mergeCells = value
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return m_wordWrap
            End Get
            Set(ByVal value As Boolean)
                m_wordWrap = value
                Invalidate()
            End Set
        End Property

        ' ---- helpers -----------------------------------------------------------------------

        Private Function IsCell(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= 0 AndAlso r < m_rows.Count AndAlso c >= 0 AndAlso c < m_cols.Count
        End Function

        Private Sub CheckCell(ByVal r As Integer, ByVal c As Integer)
            If Not IsCell(r, c) Then Throw New ArgumentOutOfRangeException("row/col", "Subscript out of range")
        End Sub

        Private Sub CheckRow(ByVal r As Integer)
            If r < 0 OrElse r >= m_rows.Count Then Throw New ArgumentOutOfRangeException("row", "Subscript out of range")
        End Sub

        Private Sub CheckCol(ByVal c As Integer)
            If c < 0 OrElse c >= m_cols.Count Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
        End Sub

        Private Function ColIndexes(ByVal index As Integer) As IEnumerable(Of Integer)
            If index = -1 Then Return Enumerable.Range(0, m_cols.Count)
            CheckCol(index)
            Return New Integer() {index}
        End Function

        Private Function IsFixed(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r < m_fixedRows OrElse c < m_fixedCols
        End Function

        Private Shared Function CellOf(ByVal gr As GridRow, ByVal c As Integer) As String
            If c < gr.Cells.Length AndAlso gr.Cells(c) IsNot Nothing Then Return gr.Cells(c)
            Return ""
        End Function

        Private Shared Function CompareText(ByVal a As String, ByVal b As String, ByVal mode As Short) As Integer
            Dim da As Double, db As Double
            Select Case mode
                Case 1, 2
                    If Double.TryParse(a, da) AndAlso Double.TryParse(b, db) Then Return da.CompareTo(db)
                    Return String.Compare(a, b, StringComparison.OrdinalIgnoreCase)
                Case 3, 4
                    Double.TryParse(a, da) : Double.TryParse(b, db)
                    Return da.CompareTo(db)
                Case 5, 6
                    Return String.Compare(a, b, StringComparison.OrdinalIgnoreCase)
                Case Else
                    Return String.Compare(a, b, StringComparison.Ordinal)
            End Select
        End Function

        Private Function FmtOf(ByVal r As Integer, ByVal c As Integer) As CellFmt
            If Not IsCell(r, c) Then Return Nothing
            Dim f As CellFmt() = m_rows(r).Fmt
            If f Is Nothing OrElse c >= f.Length Then Return Nothing
            Return f(c)
        End Function

        ''' <summary>The current cell, or the whole selection when FillStyle is flexFillRepeat (X = col, Y = row).</summary>
        Private Function TargetCells() As List(Of Point)
            Dim list As New List(Of Point)
            If Not IsCell(m_row, m_col) Then Return list
            If m_fillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat Then
                For r As Integer = Math.Min(m_row, m_rowSel) To Math.Max(m_row, m_rowSel)
                    For c As Integer = Math.Min(m_col, m_colSel) To Math.Max(m_col, m_colSel)
                        list.Add(New Point(c, r))
                    Next
                Next
            Else
                list.Add(New Point(m_col, m_row))
            End If
            Return list
        End Function

        Private Function TargetFmts() As List(Of CellFmt)
            Dim list As New List(Of CellFmt)
            For Each rc As Point In TargetCells()
                Dim gr As GridRow = m_rows(rc.Y)
                If gr.Fmt Is Nothing Then
                    gr.Fmt = New CellFmt(m_cols.Count - 1) {}
                ElseIf gr.Fmt.Length < m_cols.Count Then
                    Array.Resize(gr.Fmt, m_cols.Count)
                End If
                If gr.Fmt(rc.X) Is Nothing Then gr.Fmt(rc.X) = New CellFmt
                list.Add(gr.Fmt(rc.X))
            Next
            Return list
        End Function

        Private Sub ClampCurrent()
            m_row = Math.Max(0, Math.Min(m_row, m_rows.Count - 1))
            m_col = Math.Max(0, Math.Min(m_col, m_cols.Count - 1))
            m_rowSel = Math.Max(0, Math.Min(m_rowSel, m_rows.Count - 1))
            m_colSel = Math.Max(0, Math.Min(m_colSel, m_cols.Count - 1))
        End Sub

        Private Sub SetCurrent(ByVal r As Integer, ByVal c As Integer)
            Dim changed As Boolean = (r <> m_row OrElse c <> m_col)
            If changed Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
            m_row = r : m_col = c : m_rowSel = r : m_colSel = c
            Invalidate()
            If changed Then RaiseEvent EnterCell(Me, EventArgs.Empty)
        End Sub

        Private Sub Relayout()
            m_layoutDirty = True
            If m_redraw Then Invalidate()
        End Sub

        Private Function RowPx(ByVal r As Integer) As Integer
            Dim h As Integer = m_rows(r).Height
            Dim def As Integer = Math.Max(Font.Height + 3, m_rowHeightMinPx)
            If h < 0 Then Return def
            If h > 0 AndAlso h < m_rowHeightMinPx Then Return m_rowHeightMinPx
            Return h
        End Function

        Private Function ColPx(ByVal c As Integer) As Integer
            Dim w As Integer = m_cols(c).Width
            Return If(w < 0, DefaultColPx, w)
        End Function

        Private Function RowTopPx(ByVal r As Integer) As Integer
            Dim y As Integer = 0
            If r < m_fixedRows Then
                For i As Integer = 0 To r - 1 : y += RowPx(i) : Next
                Return y
            End If
            For i As Integer = 0 To m_fixedRows - 1 : y += RowPx(i) : Next
            If r >= m_topRow Then
                For i As Integer = m_topRow To r - 1 : y += RowPx(i) : Next
            Else
                For i As Integer = r To m_topRow - 1 : y -= RowPx(i) : Next
            End If
            Return y
        End Function

        Private Function ColLeftPx(ByVal c As Integer) As Integer
            Dim x As Integer = 0
            If c < m_fixedCols Then
                For i As Integer = 0 To c - 1 : x += ColPx(i) : Next
                Return x
            End If
            For i As Integer = 0 To m_fixedCols - 1 : x += ColPx(i) : Next
            If c >= m_leftCol Then
                For i As Integer = m_leftCol To c - 1 : x += ColPx(i) : Next
            Else
                For i As Integer = c To m_leftCol - 1 : x -= ColPx(i) : Next
            End If
            Return x
        End Function

        Private Function AreaWidth() As Integer
            Return ClientSize.Width - If(m_vbar.Visible, m_vbar.Width, 0)
        End Function

        Private Function AreaHeight() As Integer
            Return ClientSize.Height - If(m_hbar.Visible, m_hbar.Height, 0)
        End Function

        ''' <summary>The last TopRow that still fills the window with rows.</summary>
        Private Function MaxTopRow() As Integer
            Dim room As Integer = AreaHeight() - SumRows(0, m_fixedRows - 1)
            Dim top As Integer = m_rows.Count - 1
            Dim used As Integer = 0
            While top >= m_fixedRows
                used += RowPx(top)
                If used > room Then Exit While
                top -= 1
            End While
            Return Math.Max(m_fixedRows, Math.Min(top + 1, m_rows.Count - 1))
        End Function

        Private Function MaxLeftCol() As Integer
            Dim room As Integer = AreaWidth() - SumCols(0, m_fixedCols - 1)
            Dim left As Integer = m_cols.Count - 1
            Dim used As Integer = 0
            While left >= m_fixedCols
                used += ColPx(left)
                If used > room Then Exit While
                left -= 1
            End While
            Return Math.Max(m_fixedCols, Math.Min(left + 1, m_cols.Count - 1))
        End Function

        Private Function SumRows(ByVal a As Integer, ByVal b As Integer) As Integer
            Dim s As Integer = 0
            For i As Integer = a To b : s += RowPx(i) : Next
            Return s
        End Function

        Private Function SumCols(ByVal a As Integer, ByVal b As Integer) As Integer
            Dim s As Integer = 0
            For i As Integer = a To b : s += ColPx(i) : Next
            Return s
        End Function

        Private Sub UpdateScrollBars()
            m_layoutDirty = False
            If m_rows Is Nothing Then Return
            Dim totalH As Integer = SumRows(0, m_rows.Count - 1), totalW As Integer = SumCols(0, m_cols.Count - 1)
            Dim needV As Boolean = totalH > ClientSize.Height
            Dim needH As Boolean = totalW > ClientSize.Width - If(needV, m_vbar.Width, 0)
            If needH AndAlso Not needV Then needV = totalH > ClientSize.Height - m_hbar.Height
            m_syncing = True
            Try
                m_vbar.Visible = needV
                m_hbar.Visible = needH
                Dim maxTop As Integer = If(needV, MaxTopRow(), m_fixedRows)
                Dim maxLeft As Integer = If(needH, MaxLeftCol(), m_fixedCols)
                m_topRow = Math.Max(m_fixedRows, Math.Min(m_topRow, maxTop))
                m_leftCol = Math.Max(m_fixedCols, Math.Min(m_leftCol, maxLeft))
                If needV Then
                    m_vbar.Minimum = 0 : m_vbar.LargeChange = 1 : m_vbar.SmallChange = 1
                    m_vbar.Maximum = maxTop - m_fixedRows
                    m_vbar.Value = m_topRow - m_fixedRows
                End If
                If needH Then
                    m_hbar.Minimum = 0 : m_hbar.LargeChange = 1 : m_hbar.SmallChange = 1
                    m_hbar.Maximum = maxLeft - m_fixedCols
                    m_hbar.Value = m_leftCol - m_fixedCols
                End If
            Finally
                m_syncing = False
            End Try
        End Sub

        Private Sub SetScroll(ByVal top As Integer, ByVal left As Integer)
            If top = m_topRow AndAlso left = m_leftCol Then Return
            m_topRow = top : m_leftCol = left
            m_syncing = True
            Try
                If m_vbar.Visible Then m_vbar.Value = Math.Max(m_vbar.Minimum, Math.Min(m_vbar.Maximum, top - m_fixedRows))
                If m_hbar.Visible Then m_hbar.Value = Math.Max(m_hbar.Minimum, Math.Min(m_hbar.Maximum, left - m_fixedCols))
            Finally
                m_syncing = False
            End Try
            Invalidate()
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        Private Sub EnsureVisible(ByVal r As Integer, ByVal c As Integer)
            If Not IsCell(r, c) Then Return
            If m_layoutDirty Then UpdateScrollBars()
            Dim top As Integer = m_topRow, left As Integer = m_leftCol
            If r >= m_fixedRows Then
                If r < top Then top = r
                Dim y As Integer = SumRows(0, m_fixedRows - 1) + SumRows(top, r)
                While y > AreaHeight() AndAlso top < r
                    y -= RowPx(top) : top += 1
                End While
            End If
            If c >= m_fixedCols Then
                If c < left Then left = c
                Dim x As Integer = SumCols(0, m_fixedCols - 1) + SumCols(left, c)
                While x > AreaWidth() AndAlso left < c
                    x -= ColPx(left) : left += 1
                End While
            End If
            SetScroll(top, left)
        End Sub

        Private Sub m_vbar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_vbar.ValueChanged
            If Not m_syncing Then SetScroll(m_fixedRows + m_vbar.Value, m_leftCol)
        End Sub

        Private Sub m_hbar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_hbar.ValueChanged
            If Not m_syncing Then SetScroll(m_topRow, m_fixedCols + m_hbar.Value)
        End Sub

        ''' <summary>Finds the cell under a point; beyond the last row or column gives that last one.</summary>
        Private Sub HitTest(ByVal px As Integer, ByVal py As Integer, ByRef r As Integer, ByRef c As Integer)
            If m_layoutDirty Then UpdateScrollBars()
            r = m_rows.Count - 1
            Dim y As Integer = 0, i As Integer = 0
            While i < m_rows.Count
                If i = m_fixedRows AndAlso m_topRow > i Then i = m_topRow : Continue While
                y += RowPx(i)
                If py < y Then r = i : Exit While
                i += 1
            End While
            c = m_cols.Count - 1
            Dim x As Integer = 0
            i = 0
            While i < m_cols.Count
                If i = m_fixedCols AndAlso m_leftCol > i Then i = m_leftCol : Continue While
                x += ColPx(i)
                If px < x Then c = i : Exit While
                i += 1
            End While
        End Sub

        Private Shared Function ShiftState() As Short
            Dim m As Keys = Control.ModifierKeys
            Return CShort(If((m And Keys.Shift) <> 0, 1, 0) Or If((m And Keys.Control) <> 0, 2, 0) Or If((m And Keys.Alt) <> 0, 4, 0))
        End Function

        Private Shared Function ButtonCode(ByVal b As MouseButtons) As Short
            Return CShort(If((b And MouseButtons.Left) <> 0, 1, 0) Or If((b And MouseButtons.Right) <> 0, 2, 0) Or If((b And MouseButtons.Middle) <> 0, 4, 0))
        End Function

        ' ---- painting --------------------------------------------------------------------------

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If m_rows Is Nothing OrElse Not m_redraw Then Return
            If m_layoutDirty Then UpdateScrollBars()
            Dim g As Graphics = e.Graphics
            Dim areaW As Integer = AreaWidth(), areaH As Integer = AreaHeight()
            g.Clear(SystemColors.AppWorkspace)
            g.SetClip(New Rectangle(0, 0, areaW, areaH))
            Dim multi As Boolean = (m_row <> m_rowSel OrElse m_col <> m_colSel)
            Dim lit As Boolean = (m_highLight = 1 OrElse (m_highLight = 2 AndAlso Focused))
            Dim y As Integer = 0
            Dim r As Integer = 0
            While r < m_rows.Count AndAlso y < areaH
                If r = m_fixedRows AndAlso m_topRow > r Then r = m_topRow : Continue While
                Dim h As Integer = RowPx(r)
                If h > 0 Then
                    Dim x As Integer = 0
                    Dim c As Integer = 0
                    While c < m_cols.Count AndAlso x < areaW
                        If c = m_fixedCols AndAlso m_leftCol > c Then c = m_leftCol : Continue While
                        Dim w As Integer = ColPx(c)
                        If w > 0 Then
                            Dim sel As Boolean = lit AndAlso multi AndAlso Not IsFixed(r, c) AndAlso
                                r >= Math.Min(m_row, m_rowSel) AndAlso r <= Math.Max(m_row, m_rowSel) AndAlso
                                c >= Math.Min(m_col, m_colSel) AndAlso c <= Math.Max(m_col, m_colSel)
                            DrawCell(g, r, c, New Rectangle(x, y, w, h), sel)
                        End If
                        x += w : c += 1
                    End While
                End If
                y += h : r += 1
            End While
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle, ByVal sel As Boolean)
            Dim fixed As Boolean = IsFixed(r, c)
            Dim f As CellFmt = FmtOf(r, c)
            Dim back As Color = If(fixed, SystemColors.Control, BackColor)
            Dim fore As Color = If(fixed, SystemColors.ControlText, ForeColor)
            If f IsNot Nothing AndAlso Not f.Back.IsEmpty Then back = f.Back
            If f IsNot Nothing AndAlso Not f.Fore.IsEmpty Then fore = f.Fore
            If sel Then back = SystemColors.Highlight : fore = SystemColors.HighlightText
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            Dim text As String = CellOf(m_rows(r), c)
            If text.Length > 0 Then
                Dim align As Integer = m_cols(c).Align
                If fixed AndAlso m_cols(c).FixedAlign >= 0 Then align = m_cols(c).FixedAlign
                If align < 0 OrElse align > 8 Then
                    Dim d As Double
                    align = If(Not fixed AndAlso Double.TryParse(text, d), MSFlexGridLib.AlignmentSettings.flexAlignRightCenter, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                End If
                Using sf As New StringFormat()
                    sf.Alignment = CType(align \ 3, StringAlignment)
                    sf.LineAlignment = CType(align Mod 3, StringAlignment)
                    sf.Trimming = StringTrimming.None
                    If Not m_wordWrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                    Dim font As Font = Me.Font
                    If f IsNot Nothing AndAlso f.Bold Then
                        If m_boldFont Is Nothing Then m_boldFont = New Font(Me.Font, FontStyle.Bold)
                        font = m_boldFont
                    End If
                    Using b As New SolidBrush(fore)
                        g.DrawString(text, font, b, New RectangleF(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2), sf)
                    End Using
                End Using
            End If
            Using p As New Pen(If(fixed, SystemColors.ControlDark, Color.LightGray))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            If r = m_row AndAlso c = m_col AndAlso Not fixed AndAlso Focused Then
                ControlPaint.DrawFocusRectangle(g, New Rectangle(rc.X, rc.Y, rc.Width - 1, rc.Height - 1))
            End If
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            If m_boldFont IsNot Nothing Then m_boldFont.Dispose() : m_boldFont = Nothing
            MyBase.OnFontChanged(e)
            If m_rows IsNot Nothing Then Relayout()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            If m_rows IsNot Nothing Then m_layoutDirty = True
            MyBase.OnResize(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        ' ---- mouse and keyboard ----------------------------------------------------------------

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If CanFocus AndAlso Not Focused Then Focus()
            Dim r As Integer, c As Integer
            HitTest(e.X, e.Y, r, c)
            m_mouseRow = r : m_mouseCol = c
            ' As in the real grid, MouseDown comes before the current cell moves (use MouseRow/MouseCol).
            MyBase.OnMouseDown(e)
            RaiseEvent MouseDownEvent(Me, New DMSFlexGridEvents_MouseDownEvent(ButtonCode(e.Button), ShiftState(), e.X, e.Y))
            If e.Button = MouseButtons.Left AndAlso IsCell(r, c) Then
                If r >= m_fixedRows AndAlso c >= m_fixedCols Then
                    If (Control.ModifierKeys And Keys.Shift) <> 0 Then
                        m_rowSel = r : m_colSel = c : Invalidate()
                    Else
                        SetCurrent(r, c)
                    End If
                    EnsureVisible(r, c)
                    m_dragging = True
                ElseIf r < m_fixedRows AndAlso c >= m_fixedCols AndAlso m_rows.Count > m_fixedRows Then
                    SetCurrent(m_fixedRows, c)       ' header click selects the column
                    m_rowSel = m_rows.Count - 1
                ElseIf c < m_fixedCols AndAlso r >= m_fixedRows AndAlso m_cols.Count > m_fixedCols Then
                    SetCurrent(r, m_fixedCols)       ' fixed-column click selects the row
                    m_colSel = m_cols.Count - 1
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            Dim r As Integer, c As Integer
            HitTest(e.X, e.Y, r, c)
            m_mouseRow = r : m_mouseCol = c
            If m_dragging AndAlso e.Button = MouseButtons.Left AndAlso r >= m_fixedRows AndAlso c >= m_fixedCols AndAlso
               (r <> m_rowSel OrElse c <> m_colSel) AndAlso IsCell(r, c) Then
                m_rowSel = r : m_colSel = c
                EnsureVisible(r, c)
                Invalidate()
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            m_dragging = False
            MyBase.OnMouseUp(e)
            RaiseEvent MouseUpEvent(Me, New DMSFlexGridEvents_MouseUpEvent(ButtonCode(e.Button), ShiftState(), e.X, e.Y))
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If m_layoutDirty Then UpdateScrollBars()
            If Not m_vbar.Visible Then Return
            Dim top As Integer = m_topRow - Math.Sign(e.Delta) * 3
            SetScroll(Math.Max(m_fixedRows, Math.Min(top, MaxTopRow())), m_leftCol)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim ev As New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), ShiftState())
            RaiseEvent KeyDownEvent(Me, ev)
            If ev.keyCode = 0 OrElse e.Handled OrElse m_rows.Count <= m_fixedRows OrElse m_cols.Count <= m_fixedCols Then Return
            Dim r As Integer = Math.Max(m_row, m_fixedRows), c As Integer = Math.Max(m_col, m_fixedCols)
            Dim page As Integer = Math.Max(1, AreaHeight() \ Math.Max(1, RowPx(r)) - m_fixedRows - 1)
            Select Case e.KeyCode
                Case Keys.Up : r = NextVisibleRow(r, -1)
                Case Keys.Down : r = NextVisibleRow(r, 1)
                Case Keys.Left : c = NextVisibleCol(c, -1)
                Case Keys.Right : c = NextVisibleCol(c, 1)
                Case Keys.PageUp : r = Math.Max(m_fixedRows, r - page)
                Case Keys.PageDown : r = Math.Min(m_rows.Count - 1, r + page)
                Case Keys.Home : If e.Control Then r = m_fixedRows Else c = m_fixedCols
                Case Keys.End : If e.Control Then r = m_rows.Count - 1 Else c = m_cols.Count - 1
                Case Else : Return
            End Select
            e.Handled = True
            SetCurrent(r, c)
            EnsureVisible(r, c)
        End Sub

        Private Function NextVisibleRow(ByVal r As Integer, ByVal dir As Integer) As Integer
            Dim i As Integer = r + dir
            While i >= m_fixedRows AndAlso i < m_rows.Count
                If RowPx(i) > 0 Then Return i
                i += dir
            End While
            Return r
        End Function

        Private Function NextVisibleCol(ByVal c As Integer, ByVal dir As Integer) As Integer
            Dim i As Integer = c + dir
            While i >= m_fixedCols AndAlso i < m_cols.Count
                If ColPx(i) > 0 Then Return i
                i += dir
            End While
            Return c
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim ev As New DMSFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar)))
            RaiseEvent KeyPressEvent(Me, ev)
            If ev.keyAscii = 0 Then e.Handled = True
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_boldFont IsNot Nothing Then m_boldFont.Dispose() : m_boldFont = Nothing
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The grid the forms create, adding the get_/set_ method forms the upgraded code calls.</summary>
    Public Class AxMSFlexGrid
        Inherits AxMSFlexGridBase

        Public Shadows Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Return TextMatrix(row, col)
        End Function

        Public Shadows Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            TextMatrix(row, col) = value
        End Sub

        Public Shadows Function get_ColWidth(ByVal index As Integer) As Integer
            Return ColWidth(index)
        End Function

        Public Shadows Sub set_ColWidth(ByVal index As Integer, ByVal value As Integer)
            ColWidth(index) = value
        End Sub

        Public Shadows Sub set_ColAlignment(ByVal index As Integer, ByVal value As Short)
            ColAlignment(index) = value
        End Sub

        Public Sub set_FixedAlignment(ByVal index As Integer, ByVal value As Short)
            SetFixedAlignment(index, value)
        End Sub

        Public Shadows Sub set_MergeCol(ByVal index As Integer, ByVal value As Boolean)
            MergeCol(index) = value
        End Sub

        Public Shadows Sub set_RowHeight(ByVal index As Integer, ByVal value As Integer)
            RowHeight(index) = value
        End Sub

        Public Shadows Function get_ColPos(ByVal index As Integer) As Integer
            Return ColPos(index)
        End Function
    End Class

End Namespace
