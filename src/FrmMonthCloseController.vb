Public Class FrmMonthCloseController
    'add ,edit, save, refresh, find and delete round.
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    Public strMnuItem As String

    Private Sub MonthCloseController_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Load also serves as the refresh step, because cmdOK_Click calls it again after every action;
    ''' each call repeats the rights check and rebinds the grid to a freshly fetched table.
    ''' </summary>
    Public Sub MonthCloseController_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim bsMiscObj As New BusServices.bsMiscelleanous
        Dim WMC As New BusServices.WsMonthClose.WsMonthClose
        Dim dsResult As New DataSet
        Try
            ' Of the rights flags filled here, only mblnCanAdd is read later; when it is False the
            ' grid stays unbound and cmdOK_Click returns at once.
            SetRightsAndlabels1("mnuMonthCloseController", Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, _
                                      mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            If Not mblnCanAdd Then
                MsgBox("You don't have rights to Close the Month.Please Contact HO", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The grid binds to the "CurrentMonth" table of the returned set, so every column
            ' named below must exist in it; a missing one throws, and the Catch only shows the
            ' message.
            dsResult = WMC.MonthCloseController_Load(gStrLocCode, gstrUserId)
            dgrdLocation.DataSource = dsResult.Tables("CurrentMonth")

            With dgrdLocation
                .Columns("LOC_NAME").HeaderText = "Location Name"
                .Columns("LOC_NAME").ReadOnly = True
                .Columns("LOC_NAME").Width = 300

                ' The ID columns stay bound but hidden, so they travel with the table that
                ' cmdOK_Click copies and sends to the service.
                .Columns("LOC_ID").Visible = False
                .Columns("LOC_ID").HeaderText = "Location ID"
                .Columns("LOC_ID").ReadOnly = True

                .Columns("PERIOD_ID").Visible = False
                .Columns("PERIOD_ID").HeaderText = "Period Id"
                .Columns("PERIOD_ID").ReadOnly = True

                .Columns("CURRENT_MONTH").HeaderText = "Current Month"
                .Columns("CURRENT_MONTH").ReadOnly = True

                .Columns("END_DATE").HeaderText = "End Date"
                .Columns("END_DATE").ReadOnly = True

                ' CHK is the only column left editable, and cmdOK_Click treats a row as selected
                ' when its CHK equals "TRUE".
                .Columns("CHK").HeaderText = "Select Location"

                .Columns("YEAR_ID").Visible = False
                .Columns("YEAR_ID").HeaderText = "Year Id"
                .Columns("YEAR_ID").ReadOnly = True

                .Columns("FROM_DATE").HeaderText = "From Date"
                .Columns("FROM_DATE").ReadOnly = True
                .Columns("FROM_DATE").Visible = False

                .Columns("UPTO_DATE").HeaderText = "Last Date"
                .Columns("UPTO_DATE").ReadOnly = True
                .Columns("UPTO_DATE").Visible = False
            End With

            dgrdLocation.AllowUserToAddRows = False
            dgrdLocation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All four options are unchecked so the next OK needs a fresh choice; with none checked, OK
    ''' shows "Select Atleast one option".
    ''' </summary>
    Public Sub clear()
        rblBlockAllTransaction.Checked = False
        rblCloseCurrentMonth.Checked = False
        rblOpenPreviousMonth.Checked = False
        rblOpenTrans.Checked = False
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Not mblnCanAdd Then
            Exit Sub
        End If
        Dim bsMiscObj As New BusServices.bsMiscelleanous
        Dim WMC As New BusServices.WsMonthClose.WsMonthClose
        Dim strRslt As String
        Dim dsInput As New DataSet
        Dim dtNow As Date
        Dim flag As Boolean
        ' One timestamp is taken before the loop so every row in the request shares the same time.
        dtNow = Now
        ' The whole bound table is copied, so unticked rows are sent too and CHK tells them apart;
        ' for example, with three locations and one ticked, flag becomes True and all three rows
        ' go to the service.
        If dgrdLocation.DataSource Is Nothing Then
            Exit Sub
        End If
        Dim dt As DataTable = CType(dgrdLocation.DataSource, DataTable).Copy
        dsInput.Tables.Add(dt)

        For i As Integer = 0 To dt.Rows.Count - 1
            If dt.Rows(i).Item("CHK") = "TRUE" Then
                flag = True
                Exit For
            End If
        Next


        If flag = False Then
            MsgBox("Please Select Atleast One Location", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If

        ' The four radio buttons share one group box, so at most one is checked and exactly one
        ' branch runs.
        If rblCloseCurrentMonth.Checked Then
            strRslt = WMC.updateMonthCloseController(dsInput, dtNow, gStrCompCode)
        ElseIf rblOpenPreviousMonth.Checked Then
            strRslt = WMC.OpenPreviuosMonth(dsInput, dtNow, gStrCompCode)
        ElseIf rblBlockAllTransaction.Checked Then
            strRslt = WMC.BlockAllTrans(dsInput, dtNow, gStrCompCode)
        ElseIf rblOpenTrans.Checked Then
            strRslt = WMC.OpenTransofCurrentMonth(dsInput, dtNow, gStrCompCode)
        Else
            strRslt = "Select Atleast one option"
        End If
        MsgBox(strRslt, MsgBoxStyle.Information, "Message")
        ' The grid is reloaded and the options cleared even when no option was chosen or the
        ' service reported a failure.
        MonthCloseController_Load(sender, e)
        clear()
        Me.Cursor = Cursors.Default
    End Sub
End Class
