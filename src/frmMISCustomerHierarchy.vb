Option Strict Off
Option Explicit On


Imports System.Data
Imports BusServices


Public NotInheritable Class FrmMISCustomerHierarchy
    Public strMnuItem As String
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Set to True while FillCustomer rebinds cmbTerritory, so that
    ''' cmbTerritory_SelectedIndexChanged ignores the selection events raised by rebinding and does
    ''' not write into the current grid row; FillCustomer sets it back to False when it finishes.
    ''' </summary>
    Public gblnview As Boolean = False
#Region " Windows Form Designer generated code "


    Private Sub MISCustomerHierarchy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsLOB As New DataSet
        Dim dsYear As New DataSet
        Dim objLoginData As New WsLoginData.WsLoginData
        Dim objTerritory As New WsTarget.WsTarget

        ' The team list and the year list are both loaded for gStrCompCode; the "%" argument is
        ' passed to GetLOBInfo as it stands.
        dsLOB = objLoginData.GetLOBInfo(gStrCompCode, "%")
        dsYear = objTerritory.GetYear(gStrCompCode)

        '*** Line of Business
        cmbLOB.DataSource = dsLOB.Tables("LOB")
        cmbLOB.DisplayMember = "LOB_NAME"
        cmbLOB.ValueMember = "LOB_ID"

        '*** Year
        cmbYear.DataSource = dsYear.Tables("Year")
        cmbYear.DisplayMember = "YEAR_NAME"
        cmbYear.ValueMember = "YEAR_ID"
        ' Clearing the year selection raises cmbYear_SelectedIndexChanged, which empties the month
        ' list, so no months show until the user picks a year.
        cmbYear.SelectedIndex = -1
        cmbTerritory.Visible = False
        Try
            ' Wrapped so that a failure while applying rights and labels does not stop the form
            ' from opening.
            Call SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the month list from the selected team and year; this is the only handler that loads
    ''' months, so changing the team alone leaves the old month list in place.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged
        Dim ds As DataSet
        Dim objPerformance As WsPerformance.WsPerformance

        Try
            objPerformance = New WsPerformance.WsPerformance
            ' The list is emptied first so that months from a previous year do not stay when the
            ' service returns no rows.
            cmbMonth.DataSource = Nothing
            If cmbLOB.SelectedItem IsNot Nothing And cmbYear.ValueMember <> "" Then
                ' "HDOF" is passed to GetMonth as it stands; only the first returned table is
                ' bound.
                ds = objPerformance.GetMonth(gStrCompCode, cmbLOB.SelectedValue, "HDOF", cmbYear.SelectedValue)
                If ds.Tables(0).Rows.Count > 0 Then
                    cmbMonth.DataSource = ds.Tables(0)
                    cmbMonth.DisplayMember = "PERIOD_NAME"
                    cmbMonth.ValueMember = "PERIOD_ID"

                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only the team is required here; year and month are passed on as whatever their SelectedValue
    ''' holds, including Nothing.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        If cmbLOB.SelectedItem Is Nothing Then
            MsgBox("Select Team", MsgBoxStyle.Information, "Message")
            cmbLOB.Focus()

        Else
            FillCustomer()
        End If
    End Sub
    ''' <summary>
    ''' Loads the customer rows for the chosen team, year and month with the "P" flag, and loads
    ''' that team's territories into the hidden dropdown; all bound columns are made read-only, so a
    ''' territory can change only through cmbTerritory.
    ''' </summary>
    Private Function FillCustomer()
        Dim objTerritory As New WsCustomerHierarchy.WsCustomerHierarchy
        Dim dsLoad As DataSet = New DataSet
        Dim dsDisplay As DataSet = New DataSet
        Dim btncol As DataGridViewButtonColumn
        Try
            dsLoad = objTerritory.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, "P")
            gblnview = True
            dsDisplay = objTerritory.cmdTerritory(gStrCompCode, cmbLOB.SelectedValue)
            cmbTerritory.DataSource = dsDisplay.Tables("Territory")
            cmbTerritory.SelectedIndex = -1
            cmbTerritory.DisplayMember = "MKTH_ANAL_NAME"
            cmbTerritory.ValueMember = "MKTH_ANAL_ID"
            cmbTerritory.Visible = False
            ' Clearing the columns also removes the EDIT button column added by an earlier view,
            ' so that repeated views do not add a second column named "EDIT".
            dgList.Columns.Clear()
            dgList.DataSource = Nothing
            If dsLoad.Tables("Customer").Rows.Count > 0 Then
                ' Binding to the DefaultView means cell values written by the other handlers go
                ' straight into the rows of the "Customer" table.
                dgList.DataSource = dsLoad.Tables("Customer").DefaultView

                dgList.Columns("LOC_ID").ReadOnly = True
                dgList.Columns("LOC_ID").HeaderText = "LOC CODE"
                dgList.Columns("LOC_NAME").ReadOnly = True
                dgList.Columns("LOC_NAME").HeaderText = "LOC NAME"

                dgList.Columns("ACC_CODE").ReadOnly = True
                dgList.Columns("ACC_CODE").HeaderText = "CODE"

                dgList.Columns("ACC_NAME").ReadOnly = True
                dgList.Columns("ACC_NAME").HeaderText = "NAME"

                dgList.Columns("MKTH_ANAL_ID").ReadOnly = True
                dgList.Columns("MKTH_ANAL_ID").HeaderText = "TERRITORY_ID"


                dgList.Columns("MKTH_ANAL_NAME").ReadOnly = True
                dgList.Columns("MKTH_ANAL_NAME").HeaderText = "TERRITORY"

                ' ISEDIT is the only bound column left editable; it holds the per-row unlock flag
                ' that the EDIT button sets to 1.
                dgList.Columns("ISEDIT").HeaderText = "EDIT"
                btncol = New DataGridViewButtonColumn()
                btncol.Name = "EDIT"
                btncol.HeaderText = "EDIT"
                btncol.Text = "EDIT"
                btncol.UseColumnTextForButtonValue = True
                ' Added after binding, so the button column comes after all the bound columns.
                dgList.Columns.Add(btncol)


                dgList.AllowUserToAddRows = False
            End If
            gblnview = False
        Catch ex As Exception
            gblnview = False
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Shows the territory dropdown over the territory-name cell, but only on rows whose isedit
    ''' flag is 1; entering any other cell hides it.
    ''' </summary>
    Private Sub dgList_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellEnter
        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = dgList.Columns("MKTH_ANAL_NAME").Index Then

                    If dgList.CurrentRow.Cells("isedit").Value = 1 Then
                        ' The cell rectangle is relative to the grid, while the dropdown is a
                        ' child of the form, so the grid's offset is added; for a grid at (12, 44)
                        ' and a cell rectangle at left 300, top 22, the dropdown lands at (312,
                        ' 66).
                        cmbTerritory.Top = dgList.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Top + dgList.Top
                        cmbTerritory.Left = dgList.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Left + dgList.Left
                        cmbTerritory.Size = dgList.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Size
                        cmbTerritory.Visible = True
                        ' When the cell holds DBNull, the dropdown keeps whatever text it already
                        ' had.
                        If Not IsDBNull(dgList.CurrentRow.Cells("MKTH_ANAL_NAME").Value) Then
                            cmbTerritory.Text = dgList.CurrentRow.Cells("MKTH_ANAL_NAME").Value
                        Else
                        End If
                    Else
                        cmbTerritory.Visible = False
                    End If
                Else
                    cmbTerritory.Visible = False
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A click on the EDIT button marks the current row as unlocked by writing 1 into its isedit
    ''' cell; a click on any other cell but the territory name, which CellEnter handles, hides the
    ''' dropdown.
    ''' </summary>
    Private Sub dgList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellClick
        Try
            If e.ColumnIndex = dgList.Columns("EDIT").Index And e.RowIndex <> -1 Then
                Dim TerrId As String
                Dim TerrName As String
                Dim objTerritory As New WsCustomerHierarchy.WsCustomerHierarchy
                Dim dsLoad As DataSet = New DataSet
                dgList.CurrentRow.Cells("isedit").Value = 1
            ElseIf e.ColumnIndex <> dgList.Columns("MKTH_ANAL_NAME").Index Then
                cmbTerritory.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The friendly messages depend on the exception's exact message text; any other text is shown
    ''' as raised.
    ''' </summary>
    Private Sub dgList_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgList.DataError
        Try

            If e.Exception.Message = "String was not recognized as a valid DateTime." Then
                MsgBox("Please enter valid date")
                e.Cancel = True

            ElseIf e.Exception.Message = "Input string was not in a correct format." Then
                MsgBox("Please enter valid Decimal")
                e.Cancel = True

            Else
                MsgBox(e.Exception.Message)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the chosen territory's name and id into the current grid row, and so into the bound
    ''' DataTable row; the id is stored as its string form.
    ''' </summary>
    Private Sub cmbTerritory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerritory.SelectedIndexChanged
        Try
            If gblnview = False Then
                ' Index -1 occurs when the selection is cleared, and nothing is written then.
                If cmbTerritory.SelectedIndex <> -1 Then
                    dgList.CurrentRow.Cells("MKTH_ANAL_NAME").Value = cmbTerritory.Text
                    dgList.CurrentRow.Cells("MKTH_ANAL_ID").Value = cmbTerritory.SelectedValue.ToString
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a "Hierarchy" table of LOC_ID, ACC_CODE and MKTH_ANAL_ID with one row for every grid
    ''' row, edited or not, so a save always sends the whole list.
    ''' </summary>
    Private Function AddgridtoDataset() As DataSet
        Dim dsReturn As DataSet
        Dim dsAdd As DataSet
        Dim dtHierarchy As DataTable
        Dim drAdd As DataRow
        Try
            dsAdd = New DataSet
            dtHierarchy = dsAdd.Tables.Add("Hierarchy")
            dtHierarchy.Columns.Add("LOC_ID", System.Type.GetType("System.String"))
            dtHierarchy.Columns.Add("ACC_CODE", System.Type.GetType("System.String"))
            dtHierarchy.Columns.Add("MKTH_ANAL_ID", System.Type.GetType("System.String"))
            For i As Integer = 0 To dgList.Rows.Count - 1 Step 1
                Dim row As DataGridViewRow = dgList.Rows(i)
                drAdd = dsAdd.Tables("Hierarchy").NewRow
                drAdd("LOC_ID") = row.Cells("LOC_ID").Value
                drAdd("ACC_CODE") = row.Cells("ACC_CODE").Value
                drAdd("MKTH_ANAL_ID") = row.Cells("MKTH_ANAL_ID").Value
                dsAdd.Tables("Hierarchy").Rows.Add(drAdd)
                row = Nothing
            Next
            dsReturn = dsAdd
        Catch ex As Exception

        End Try
        ' Returns Nothing if building the table fails partway.
        Return dsReturn

    End Function
    ''' <summary>
    ''' Yes builds and sends the grid, No only resets the cursor, and Cancel leaves without doing
    ''' anything.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim objTerrWS As WsCustomerHierarchy.WsCustomerHierarchy
        Dim dsToSave As DataSet
        Dim msg As String
        Try

            objTerrWS = New WsCustomerHierarchy.WsCustomerHierarchy
            Select Case MsgBox("Save ? ", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Me.Cursor = Cursors.Default
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    msg = ""
                    dsToSave = New DataSet
                    dsToSave = AddgridtoDataset()
                    ' An empty grid gives a "No Data Found" message and nothing is sent.
                    If dsToSave Is Nothing OrElse dsToSave.Tables(0).Rows.Count = 0 Then
                        MsgBox("No Data Found", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    ' Team, year and month are read from the combos at save time, so changing them
                    ' after viewing sends the rows under the new selection; the returned msg is
                    ' not shown.
                    msg = objTerrWS.CmdSave(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, dsToSave)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region
End Class
