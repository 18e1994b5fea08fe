' Walks the main window's menu tree and clicks every leaf item whose Tag names a form type in the
' program, checking that the form opens with a caption. It also checks that an open form's item is
' disabled until the form closes, and that the dashboard grid's columns are sized. Each check
' builds its own FrmMDI and disposes it.
Imports CALDEMEX

''' <summary>The main window's menus: each item whose form is in the program opens it with its caption and is disabled while it is open.</summary>
<Collection("UI")>
Public Class MenuTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Walks the tree depth first, so each item comes before its sub-items. An index into this
    ''' sequence therefore points at the same item in every FrmMDI built from the same menu.
    ''' </summary>
    Private Shared Iterator Function Items(ByVal mnu As Menu) As IEnumerable(Of MenuItem)
        For Each itm As MenuItem In mnu.MenuItems
            Yield itm
            For Each itmSub As MenuItem In Items(itm)
                Yield itmSub
            Next
        Next
    End Function

    ''' <summary>Each item is clicked in a main window of its own, as a user who has just logged in would.</summary>
    <Fact>
    Public Sub EachMenuItemOpensItsFormWithItsCaption()
        Ui.Login()
        Dim lstFailed As New List(Of String)
        Dim intOpened As Integer = 0
        Dim mdiNames As New FrmMDI()
        Dim lstAll As List(Of MenuItem) = Items(mdiNames.Menu).ToList()
        ' Only leaf items whose Tag resolves to a type when prefixed with CALDEMEX. (ignoring
        ' case) are tried. The indexes come from a window that is disposed straight away.
        Dim lstIndexes As List(Of Integer) = Enumerable.Range(0, lstAll.Count).Where(Function(i) lstAll(i).Tag IsNot Nothing AndAlso lstAll(i).MenuItems.Count = 0 AndAlso GetType(FrmMDI).Assembly.GetType("CALDEMEX." & CStr(lstAll(i).Tag), False, True) IsNot Nothing).ToList()
        mdiNames.Dispose()
        For Each intIndex As Integer In lstIndexes
            ' A new main window is built for each item, so one form's effects on the menu do not
            ' carry into the next.
            Dim mdi As New FrmMDI()
            mdi.Show()
            Ui.Pump(3)
            Dim itm As MenuItem = Items(mdi.Menu).ElementAt(intIndex)
            Dim strText As String = itm.Text
            If itm.Visible And itm.Enabled Then
                Try
                    itm.PerformClick()
                    Ui.Pump(3)
                    ' Takes the newest open form whose type name equals the Tag, ignoring case.
                    Dim frmChild As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) String.Equals(f.GetType().Name, CStr(itm.Tag), StringComparison.OrdinalIgnoreCase))
                    If frmChild Is Nothing Then
                        lstFailed.Add(strText & ": no form; " & String.Join(" | ", Ui.Messages))
                    ElseIf frmChild.Text = "" Then
                        lstFailed.Add(strText & ": no caption")
                    Else
                        intOpened += 1
                    End If
                Catch ex As Exception
                    lstFailed.Add(strText & ": " & ex.Message)
                End Try
            End If
            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = CStr(itm.Tag)).ToList()
                frmOpen.Dispose()
            Next
            mdi.Dispose()
        Next
        ' More than 20 forms must open and none may fail. The assert message lists every failure.
        Assert.True(lstFailed.Count = 0 And intOpened > 20, intOpened & " opened; " & String.Join(vbLf, lstFailed))
    End Sub

    <Fact>
    Public Sub AFormsMenuItemIsDisabledWhileItIsOpenAndEnabledWhenItCloses()
        Ui.Login()
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        mdi.mnuState.PerformClick()
        Ui.Pump()
        Dim frm As Form = mdi.MdiChildren.Single()
        Assert.Equal("States Master", frm.Text)
        ' While the state form is open its menu item is disabled, and closing the form enables it
        ' again.
        Assert.False(mdi.mnuState.Enabled)
        frm.Close()
        Ui.Pump()
        Assert.True(mdi.mnuState.Enabled)
        mdi.Dispose()
    End Sub

    <Fact>
    Public Sub TheDashboardsColumnsFitTheirValues()
        Ui.Login()
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        Assert.True(mdi.dgrdDashBoard1.Rows.Count > 0)
        ' Every column must be wider than its minimum width.
        Assert.All(mdi.dgrdDashBoard1.Columns.Cast(Of DataGridViewColumn)(), Sub(col) Assert.True(col.Width > col.MinimumWidth, col.HeaderText & " " & col.Width))
        mdi.Dispose()
    End Sub

End Class
