''' <summary>
''' Loads the territory, year and sales-type lists from the WSMISTarget service when the form opens.
''' The View button then fetches the targets for the chosen territory, year and type into dgList,
''' sorted by product name and read-only. Edit unlocks the grid if rights allow. Save rebuilds the
''' grid into a "Details" table and sends it through InsertTarget. Changing any selector clears the
''' grid, so Save never pairs targets with a territory, year or type they were not fetched for. The
''' rights flags are passed to SetRightsAndlabels1 at load and later decide whether CmdEdit and
''' CmdSave are enabled.
''' </summary>
Public Class FrmMISTarget
    ''' <summary>
    ''' These flags are passed to SetRightsAndlabels1 at load; of them, only mblnCanEdit and
    ''' mblnCanSave are read in this class.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 in the Load handler, so it must be assigned before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Set to "EDIT" by CmdEdit and to "" by CmdCancel and View, and read only by dgList_KeyDown;
    ''' until Edit is pressed it is Nothing, so the Delete key does nothing.
    ''' </summary>
    Dim strMode As String

    Private Sub FrmTarget_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmTarget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim objWSTarget As New BusServices.WSMISTarget.WSMISTarget
            Dim dstTerritory As New DataSet
            Dim dstYear As New DataSet
            Dim dstSaleType As New DataSet
            Dim objutil As New Utilities.Utilities
            ' Runs before the service calls, so the rights flags are in place before any button
            ' state is set below.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' If any of these three calls throws, the catch shows the message and nothing after it
            ' runs, including the button disabling at the end.
            dstTerritory = objWSTarget.GetTerritory(gStrCompCode, gStrLOBCode)
            dstYear = objWSTarget.GetYear(gStrCompCode)
            dstSaleType = objWSTarget.GetSalesType()
            If dstTerritory.Tables(0).Rows.Count > 0 Then
                ' Both territory combos are filled from the same rows with the first two columns
                ' swapped. In the code combo col2 is the name, in the name combo col2 is the code,
                ' and col3 is MKTH_ANAL_ID in both; the two SelectedIndexChanged handlers rely on
                ' this to sync.
                Dim strFieldsComboCodeview() As String = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                Dim strFieldsComboNameview() As String = New String() {"MKTH_ANAL_CODE", "MKTH_ANAL_NAME", "MKTH_ANAL_ID"}
                objutil.Fill_IBISCombo(icmbTerritoryCode, dstTerritory, strFieldsComboNameview)
                objutil.Fill_IBISCombo(icmbTerritoryName, dstTerritory, strFieldsComboCodeview)
            End If
            If dstYear.Tables(0).Rows.Count > 0 Then
                Dim strFieldsComboCodeview() As String = New String() {"YEAR_NAME", "YEAR_ID"}
                objutil.Fill_IBISCombo(icmbYear, dstYear, strFieldsComboCodeview)
            End If
            If dstSaleType.Tables(0).Rows.Count > 0 Then
                ' The sort is applied to the table named "SType", while the row check above uses
                ' Tables(0), so both are expected to be the same table.
                dstSaleType.Tables("SType").DefaultView.Sort = "SaleType"
                Dim strFieldsComboCodeview() As String = New String() {"SaleType", "TYPE_ID"}
                objutil.Fill_IBISCombo(icmbType, dstSaleType, strFieldsComboCodeview)

            End If
            ' Edit and Save stay off until a View has loaded a grid and rights allow them.
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            ' Checks run in screen order; the first empty combo gets the message and focus, and
            ' the method returns before any service call.
            If icmbTerritoryCode.SelectedItem Is Nothing Or icmbTerritoryCode.Text = "" Then
                MsgBox("Select Territory", MsgBoxStyle.Information, "Message")
                icmbTerritoryCode.Focus()
                Exit Sub
            ElseIf icmbTerritoryName.SelectedItem Is Nothing Or icmbTerritoryName.Text = "" Then
                MsgBox("Select Territory", MsgBoxStyle.Information, "Message")
                icmbTerritoryName.Focus()
                Exit Sub
            ElseIf icmbYear.SelectedItem Is Nothing Or icmbYear.Text = "" Then
                MsgBox("Select Year", MsgBoxStyle.Information, "Message")
                icmbYear.Focus()
                Exit Sub
            ElseIf icmbType.SelectedItem Is Nothing Or icmbType.Text = "" Then
                MsgBox("Select Type", MsgBoxStyle.Information, "Message")
                icmbType.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            ' Clearing first means a failed or empty fetch leaves no stale rows behind.
            dgList.DataSource = Nothing
            Dim objDrugService As New BusServices.WSMISTarget.WSMISTarget
            Dim dstSales As New DataSet
            ' The year and type are sent by their col2 IDs (YEAR_ID, TYPE_ID) and the territory by
            ' col3 of the name combo (MKTH_ANAL_ID).
            dstSales = objDrugService.GetSalesTarget(gStrCompCode, gStrLOBCode, icmbYear.SelectedItem.col2, icmbType.SelectedItem.col2, icmbTerritoryName.SelectedItem.col3)
            ' The grid binds to this sorted view, so rows appear in product-name order; if no rows
            ' come back, the grid stays unbound.
            dstSales.Tables("TARGET").DefaultView.Sort = "PROD_NAME"
            If dstSales.Tables("TARGET").Rows.Count > 0 Then
                dgList.DataSource = dstSales.Tables("TARGET").DefaultView

                ' PROD_ID is hidden but still read by Save. The name is frozen so it stays visible
                ' while scrolling the month columns, and name and code are locked so only target
                ' values can be edited.
                dgList.Columns("PROD_ID").Visible = False
                dgList.Columns("PROD_NAME").Frozen = True
                dgList.Columns("PROD_NAME").ReadOnly = True
                dgList.Columns("PROD_NAME").HeaderText = "Product Name"
                dgList.Columns("PROD_CODE").ReadOnly = True
                dgList.Columns("PROD_CODE").HeaderText = "Product Code"

            End If
            ' Every column from index 3 on is treated as a numeric target column; this assumes the
            ' service returns three leading product columns. When the grid is unbound, Count is 0
            ' and the loop does nothing.
            For ColIndex As Integer = 3 To dgList.Columns.Count - 1
                dgList.Columns(ColIndex).Width = 60
                dgList.Columns(ColIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            Me.Cursor = Cursors.Default
            ' The grid opens read-only, and Edit is offered by rights alone, even when no rows
            ' were returned.
            dgList.ReadOnly = True
            strMode = ""
            CmdSave.Enabled = False
            CmdEdit.Enabled = mblnCanEdit
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub icmbTerritoryCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbTerritoryCode.SelectedIndexChanged
        Try
            If icmbTerritoryCode.SelectedItem IsNot Nothing Then
                ' Copies col2 of the chosen code row, which is the territory name, into the name
                ' combo, so both combos show the same territory.
                icmbTerritoryName.Text = icmbTerritoryCode.SelectedItem.col2
            Else
                icmbTerritoryName.SelectedIndex = -1
                icmbTerritoryName.Text = ""
            End If
            ' The grid is cleared because its rows belong to the previous territory and Save would
            ' otherwise send them under the new one.
            dgList.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub icmbTerritoryName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbTerritoryName.SelectedIndexChanged
        Try
            If icmbTerritoryName.SelectedItem IsNot Nothing Then
                ' Mirror of the code handler: col2 of a name row is the territory code.
                icmbTerritoryCode.Text = icmbTerritoryName.SelectedItem.col2
            Else
                icmbTerritoryCode.SelectedIndex = -1
                icmbTerritoryCode.Text = ""
            End If
            dgList.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub dgList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellClick

    End Sub

    Private Sub dgList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgList.EditingControlShowing
        ' The cast assumes every editable column uses a text box editor; any other editing control
        ' would raise an InvalidCastException here.
        Dim tb As TextBox = CType(e.Control, TextBox)
        'Add an event handler to the control.
        RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
        AddHandler tb.KeyPress, AddressOf TextBox_KeyPress

    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, _
   ByVal e As KeyPressEventArgs)
        ' Only digits, "." and Backspace get through; every other key is swallowed. For example,
        ' "12.5" can be typed but "-" or a letter cannot.
        If "0123456789.".IndexOf(e.KeyChar) = -1 And Asc(e.KeyChar) <> Keys.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub icmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbYear.SelectedIndexChanged
        ' A year change invalidates the loaded targets, for the same reason as a territory change.
        dgList.DataSource = Nothing
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        dgList.ReadOnly = False
        CmdSave.Enabled = mblnCanSave
        CmdEdit.Enabled = False
        ' Turns on the Delete-key shortcut in dgList_KeyDown.
        strMode = "EDIT"
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try

            Dim objTarget As New BusServices.WSMISTarget.WSMISTarget
            Dim dstTarget As New DataSet
            Dim dtTarget As DataTable
            ' Every column is a string, so grid values travel as text and the service is left to
            ' interpret them.
            dtTarget = dstTarget.Tables.Add("Details")
            dtTarget.Columns.Add("TERRITORY_ID", Type.GetType("System.String"))
            dtTarget.Columns("TERRITORY_ID").DefaultValue = ""
            dtTarget.Columns.Add("YEAR_ID", Type.GetType("System.String"))
            dtTarget.Columns("YEAR_ID").DefaultValue = ""
            dtTarget.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtTarget.Columns("PROD_ID").DefaultValue = ""
            dtTarget.Columns.Add("RATE", Type.GetType("System.String"))
            dtTarget.Columns("RATE").DefaultValue = ""
            dtTarget.Columns.Add("M1", Type.GetType("System.String"))
            dtTarget.Columns("M1").DefaultValue = ""
            dtTarget.Columns.Add("M2", Type.GetType("System.String"))
            dtTarget.Columns("M2").DefaultValue = ""
            dtTarget.Columns.Add("M3", Type.GetType("System.String"))
            dtTarget.Columns("M3").DefaultValue = ""
            dtTarget.Columns.Add("M4", Type.GetType("System.String"))
            dtTarget.Columns("M4").DefaultValue = ""
            dtTarget.Columns.Add("M5", Type.GetType("System.String"))
            dtTarget.Columns("M5").DefaultValue = ""
            dtTarget.Columns.Add("M6", Type.GetType("System.String"))
            dtTarget.Columns("M6").DefaultValue = ""
            dtTarget.Columns.Add("M7", Type.GetType("System.String"))
            dtTarget.Columns("M7").DefaultValue = ""
            dtTarget.Columns.Add("M8", Type.GetType("System.String"))
            dtTarget.Columns("M8").DefaultValue = ""
            dtTarget.Columns.Add("M9", Type.GetType("System.String"))
            dtTarget.Columns("M9").DefaultValue = ""
            dtTarget.Columns.Add("M10", Type.GetType("System.String"))
            dtTarget.Columns("M10").DefaultValue = ""
            dtTarget.Columns.Add("M11", Type.GetType("System.String"))
            dtTarget.Columns("M11").DefaultValue = ""
            dtTarget.Columns.Add("M12", Type.GetType("System.String"))
            dtTarget.Columns("M12").DefaultValue = ""
            Dim drTarget As DataRow
            ' The first row carries the territory and year with an empty PROD_ID and RATE, and the
            ' letters A to L in M1 to M12. It is added before any product row, so it is always row
            ' 0.
            drTarget = dstTarget.Tables(0).NewRow
            drTarget("TERRITORY_ID") = icmbTerritoryCode.SelectedItem.col3
            drTarget("YEAR_ID") = icmbYear.SelectedItem.col2
            drTarget("PROD_ID") = ""
            drTarget("RATE") = ""
            drTarget("M1") = "A"
            drTarget("M2") = "B"
            drTarget("M3") = "C"
            drTarget("M4") = "D"
            drTarget("M5") = "E"
            drTarget("M6") = "F"
            drTarget("M7") = "G"
            drTarget("M8") = "H"
            drTarget("M9") = "I"
            drTarget("M10") = "J"
            drTarget("M11") = "K"
            drTarget("M12") = "L"

            dstTarget.Tables(0).Rows.Add(drTarget)


            ' Grid rows with an empty PROD_ID are skipped. Month columns map in April-to-March
            ' order: APR goes to M1 and MAR to M12, so an APR value of 100 is sent as M1 = "100".
            For intProductRow As Integer = 0 To dgList.RowCount - 1
                If dgList.Rows(intProductRow).Cells("PROD_ID").Value <> "" Then
                    Dim drProduct As DataRow
                    drProduct = dstTarget.Tables(0).NewRow
                    drProduct("TERRITORY_ID") = icmbTerritoryCode.SelectedItem.col3
                    drProduct("YEAR_ID") = icmbYear.SelectedItem.col2
                    drProduct("PROD_ID") = dgList.Rows(intProductRow).Cells("PROD_ID").Value
                    drProduct("RATE") = dgList.Rows(intProductRow).Cells("RATE").Value
                    drProduct("M1") = dgList.Rows(intProductRow).Cells("APR").Value
                    drProduct("M2") = dgList.Rows(intProductRow).Cells("MAY").Value
                    drProduct("M3") = dgList.Rows(intProductRow).Cells("JUN").Value
                    drProduct("M4") = dgList.Rows(intProductRow).Cells("JUL").Value
                    drProduct("M5") = dgList.Rows(intProductRow).Cells("AUG").Value
                    drProduct("M6") = dgList.Rows(intProductRow).Cells("SEP").Value
                    drProduct("M7") = dgList.Rows(intProductRow).Cells("OCT").Value
                    drProduct("M8") = dgList.Rows(intProductRow).Cells("NOV").Value
                    drProduct("M9") = dgList.Rows(intProductRow).Cells("DEC").Value
                    drProduct("M10") = dgList.Rows(intProductRow).Cells("JAN").Value
                    drProduct("M11") = dgList.Rows(intProductRow).Cells("FEB").Value
                    drProduct("M12") = dgList.Rows(intProductRow).Cells("MAR").Value

                    dstTarget.Tables(0).Rows.Add(drProduct)
                End If
            Next

            ' A Timeout of -1 makes the SOAP proxy wait indefinitely, so a large save is never cut
            ' off on the client side.
            objTarget.Timeout = -1
            ' The territory ID comes from col3 of the code combo, which holds the same
            ' MKTH_ANAL_ID that View sent from the name combo. The type is sent twice, as its
            ' display text and as its col2 ID. The service's reply string is shown to the user as
            ' is.
            Dim strFromReturn As String = objTarget.InsertTarget(dstTarget, gStrCompCode, gStrLOBCode, icmbYear.SelectedItem.col2, icmbType.Text, icmbTerritoryCode.SelectedItem.col3, icmbType.SelectedItem.col2)

            MsgBox(strFromReturn, MsgBoxStyle.Information, "Message")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub dgList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgList.KeyDown
        ' Delete does not remove the row, since AllowUserToDeleteRows is off; instead it sets
        ' every target cell of the current row, from index 3 on, to "0.00".
        If e.KeyCode = Keys.Delete And strMode = "EDIT" Then
            For colIndex As Integer = 3 To dgList.Columns.Count - 1
                dgList.Rows(dgList.CurrentRow.Index).Cells(colIndex).Value = "0.00"
            Next
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Resets the mode and all four selectors, locks Save and the grid and unbinds it; Edit is
        ' left as it is.
        strMode = ""
        CmdSave.Enabled = False
        dgList.ReadOnly = True
        dgList.DataSource = Nothing
        icmbTerritoryName.SelectedIndex = -1
        icmbTerritoryCode.SelectedIndex = -1
        icmbYear.SelectedIndex = -1
        icmbType.SelectedIndex = -1

    End Sub

    Private Sub icmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbType.SelectedIndexChanged
        ' A type change clears the grid so the targets shown always match the selected sales type.
        dgList.DataSource = Nothing
    End Sub
End Class
