Imports System.Data
Imports System.Type
Imports System.Convert
Imports Utilities.Utilities
Imports System.Data.Odbc

Public Class FrmTarget

#Region "Rights Variables"
    ''' <summary>
    ''' Rights flags filled by SetRightsAndlabels1 when the form loads. Only mblnCanEdit and
    ''' mblnCanSave are read in this class, and they decide whether the Edit and Save buttons become
    ''' enabled.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

#End Region

#Region "Public Variables"
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 in the Load handler, so it needs its value
    ''' before the form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' CmdEdit_Click sets this to "EDIT" and CmdCancel_Click and View clear it. dgList_KeyDown
    ''' acts on Delete only while it is "EDIT".
    ''' </summary>
    Private strMode As String
#End Region

    Private Sub FrmTarget_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Loads the territory and year lists from the web service into the three combos. Edit, Save
    ''' and Find stay disabled until a target grid is viewed. Each combo is filled only when its
    ''' first table has rows, so an empty result leaves that combo empty.
    ''' </summary>
    Private Sub FrmTarget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim obj As New BusServices.WsTarget.WsTarget
            Dim ds As New DataSet
            Dim ds1 As New DataSet
            Dim UtilityObj As New Utilities.Utilities
            Dim strCol() As String
            Dim strCol1() As String
            Dim ColsList() As String

            Call SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ds = obj.GetTerritory(gStrCompCode, gStrLOBCode)
            ds1 = obj.GetYear(gStrCompCode)

            If ds.Tables(0).Rows.Count > 0 Then
                ' The same territory rows fill both combos, with the columns in a different order.
                ' The code combo gets code, name, id and the name combo gets name, code, id. So
                ' col2 of each combo is the display text of the other, and col3 is the id in both;
                ' the selection handlers and the service calls rely on this.
                strCol = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                strCol1 = New String() {"MKTH_ANAL_CODE", "MKTH_ANAL_NAME", "MKTH_ANAL_ID"}

                UtilityObj.Fill_IBISCombo(Me.icmbTerritoryCode, ds, strCol1)
                UtilityObj.Fill_IBISCombo(Me.icmbTerritoryName, ds, strCol)
            End If

            If ds1.Tables(0).Rows.Count > 0 Then
                ColsList = New String() {"YEAR_NAME", "YEAR_ID"}
                UtilityObj.Fill_IBISCombo(Me.icmbYear, ds1, ColsList)
            End If

            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a territory code, a territory name and a year are chosen, focusing the first one
    ''' missing. It then fetches that territory's targets for that year and binds them read-only.
    ''' Edit becomes enabled only if the user has edit rights, and Save waits for Edit.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Dim ds As DataSet
        Dim obj As BusServices.WsTarget.WsTarget
        Try
            If Me.icmbTerritoryCode.SelectedItem Is Nothing Or Me.icmbTerritoryCode.Text = "" Then
                MsgBox("Select Territory", MsgBoxStyle.Information, "Message")
                Me.icmbTerritoryCode.Focus()
                Exit Sub
            End If

            If Me.icmbTerritoryName.SelectedItem Is Nothing Or Me.icmbTerritoryName.Text = "" Then
                MsgBox("Select Territory", MsgBoxStyle.Information, "Message")
                Me.icmbTerritoryName.Focus()
                Exit Sub
            End If

            If Me.icmbYear.SelectedItem Is Nothing Or Me.icmbYear.Text = "" Then
                MsgBox("Select Year", MsgBoxStyle.Information, "Message")
                Me.icmbYear.Focus()
                Exit Sub
            End If

            Me.Cursor = Cursors.AppStarting
            dgList.DataSource = Nothing

            obj = New BusServices.WsTarget.WsTarget
            ds = New DataSet

            ' The territory id comes from col3 of the name combo here, while CmdSave_Click takes
            ' it from col3 of the code combo. The two selection handlers keep both combos on the
            ' same territory.
            ds = obj.GetSalesTarget(gStrCompCode, gStrLOBCode, Me.icmbYear.SelectedItem.col2, "S", Me.icmbTerritoryName.SelectedItem.col3)
            ' Sorting the default view orders the grid by product name, and CmdSave_Click later
            ' walks the grid rows in this displayed order.
            ds.Tables("TARGET").DefaultView.Sort = "PROD_NAME"

            ' With no rows the grid stays unbound, so the column settings below are skipped.
            If ds.Tables("TARGET").Rows.Count > 0 Then
                dgList.DataSource = ds.Tables("TARGET").DefaultView
                dgList.Columns("PROD_ID").Visible = False
                dgList.Columns("PROD_NAME").Frozen = True
                dgList.Columns("PROD_NAME").ReadOnly = True
                dgList.Columns("PROD_NAME").HeaderText = "Product Name"
                dgList.Columns("PROD_CODE").ReadOnly = True
                dgList.Columns("PROD_CODE").HeaderText = "Product Code"
            End If

            ' Columns from index 3 on hold the monthly figures and get a narrow, right-aligned
            ' layout; dgList_KeyDown clears the same range. With nothing bound the column count is
            ' zero and the loop does nothing.
            For i As Integer = 3 To dgList.Columns.Count - 1
                dgList.Columns(i).Width = 60
                dgList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            Me.Cursor = Cursors.Default
            dgList.ReadOnly = True
            strMode = ""
            CmdSave.Enabled = False
            CmdEdit.Enabled = mblnCanEdit
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors a code choice into the name combo by setting its text to col2, which holds the name;
    ''' clearing the code clears the name. Either way the grid is unbound, so it never keeps figures
    ''' from an earlier territory on screen.
    ''' </summary>
    Private Sub icmbTerritoryCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbTerritoryCode.SelectedIndexChanged
        Try
            If Not Me.icmbTerritoryCode.SelectedItem Is Nothing Then
                Me.icmbTerritoryName.Text = Me.icmbTerritoryCode.SelectedItem.col2
            Else
                Me.icmbTerritoryName.SelectedIndex = -1
                Me.icmbTerritoryName.Text = ""
            End If

            dgList.DataSource = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same mirroring the other way: col2 of the name combo holds the code.
    ''' </summary>
    Private Sub icmbTerritoryName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbTerritoryName.SelectedIndexChanged
        Try
            If Not Me.icmbTerritoryName.SelectedItem Is Nothing Then
                Me.icmbTerritoryCode.Text = Me.icmbTerritoryName.SelectedItem.col2
            Else
                Me.icmbTerritoryCode.SelectedIndex = -1
                Me.icmbTerritoryCode.Text = ""
            End If

            dgList.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub dgList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellClick
    End Sub

    ''' <summary>
    ''' Each time a cell editor opens, its text box is given the key filter below.
    ''' </summary>
    Private Sub dgList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgList.EditingControlShowing
        Dim vTextBox As TextBox = e.Control
        RemoveHandler vTextBox.KeyPress, AddressOf TextBox_KeyPress
        AddHandler vTextBox.KeyPress, AddressOf TextBox_KeyPress
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Lets through digits, the decimal point and backspace (character 8). Any other key is
        ' marked handled and never reaches the cell. For example, "12.5" can be typed, but a minus
        ' sign or a letter cannot.
        If Not "0123456789.".IndexOf(e.KeyChar) <> -1 And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A year change unbinds the grid, just as a territory change does.
    ''' </summary>
    Private Sub icmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbYear.SelectedIndexChanged
        dgList.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Makes the grid editable and hands over to Save, which is enabled only with save rights. Edit
    ''' stays disabled until the next View.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        dgList.ReadOnly = False
        CmdSave.Enabled = mblnCanSave
        CmdEdit.Enabled = False
        strMode = "EDIT"
    End Sub

    ''' <summary>
    ''' Builds a "Details" table of string columns with one row per product. It sends the table to
    ''' InsertTarget along with the company, line of business, year and territory, then shows the
    ''' string the service returns.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            Dim obj As BusServices.WsTarget.WsTarget
            obj = New BusServices.WsTarget.WsTarget
            Dim DtSet As DataSet
            DtSet = New DataSet
            Dim DtTab As DataTable
            DtTab = DtSet.Tables.Add("Details")
            Dim DtRow As DataRow
            Dim DrRow As DataRow
            Dim i As Integer
            Dim strResult As String
            DtTab.Columns.Add("TERRITORY_ID", Type.GetType("System.String"))
            DtTab.Columns("TERRITORY_ID").DefaultValue = ""
            DtTab.Columns.Add("YEAR_ID", Type.GetType("System.String"))
            DtTab.Columns("YEAR_ID").DefaultValue = ""
            DtTab.Columns.Add("PROD_ID", Type.GetType("System.String"))
            DtTab.Columns("PROD_ID").DefaultValue = ""
            DtTab.Columns.Add("M1", Type.GetType("System.String"))
            DtTab.Columns("M1").DefaultValue = ""
            DtTab.Columns.Add("M2", Type.GetType("System.String"))
            DtTab.Columns("M2").DefaultValue = ""
            DtTab.Columns.Add("M3", Type.GetType("System.String"))
            DtTab.Columns("M3").DefaultValue = ""
            DtTab.Columns.Add("M4", Type.GetType("System.String"))
            DtTab.Columns("M4").DefaultValue = ""
            DtTab.Columns.Add("M5", Type.GetType("System.String"))
            DtTab.Columns("M5").DefaultValue = ""
            DtTab.Columns.Add("M6", Type.GetType("System.String"))
            DtTab.Columns("M6").DefaultValue = ""
            DtTab.Columns.Add("M7", Type.GetType("System.String"))
            DtTab.Columns("M7").DefaultValue = ""
            DtTab.Columns.Add("M8", Type.GetType("System.String"))
            DtTab.Columns("M8").DefaultValue = ""
            DtTab.Columns.Add("M9", Type.GetType("System.String"))
            DtTab.Columns("M9").DefaultValue = ""
            DtTab.Columns.Add("M10", Type.GetType("System.String"))
            DtTab.Columns("M10").DefaultValue = ""
            DtTab.Columns.Add("M11", Type.GetType("System.String"))
            DtTab.Columns("M11").DefaultValue = ""
            DtTab.Columns.Add("M12", Type.GetType("System.String"))
            DtTab.Columns("M12").DefaultValue = ""
            ' This row is added before any product row, with an empty PROD_ID and the letters A to
            ' L in M1 to M12.
            DrRow = DtSet.Tables(0).NewRow
            DrRow("TERRITORY_ID") = Me.icmbTerritoryCode.SelectedItem.col3
            DrRow("YEAR_ID") = Me.icmbYear.SelectedItem.col2
            DrRow("PROD_ID") = ""
            DrRow("M1") = "A"
            DrRow("M2") = "B"
            DrRow("M3") = "C"
            DrRow("M4") = "D"
            DrRow("M5") = "E"
            DrRow("M6") = "F"
            DrRow("M7") = "G"
            DrRow("M8") = "H"
            DrRow("M9") = "I"
            DrRow("M10") = "J"
            DrRow("M11") = "K"
            DrRow("M12") = "L"
            DtSet.Tables(0).Rows.Add(DrRow)

            ' Rows with an empty PROD_ID are not sent. The month columns are renumbered starting
            ' from April: APR becomes M1, DEC becomes M9, JAN becomes M10 and MAR becomes M12.
            For i = 0 To Me.dgList.RowCount - 1
                If Me.dgList.Rows(i).Cells("PROD_ID").Value <> "" Then
                    DtRow = DtSet.Tables(0).NewRow
                    DtRow("TERRITORY_ID") = Me.icmbTerritoryCode.SelectedItem.col3
                    DtRow("YEAR_ID") = Me.icmbYear.SelectedItem.col2
                    DtRow("PROD_ID") = Me.dgList.Rows(i).Cells("PROD_ID").Value
                    DtRow("M1") = Me.dgList.Rows(i).Cells("APR").Value
                    DtRow("M2") = Me.dgList.Rows(i).Cells("MAY").Value
                    DtRow("M3") = Me.dgList.Rows(i).Cells("JUN").Value
                    DtRow("M4") = Me.dgList.Rows(i).Cells("JUL").Value
                    DtRow("M5") = Me.dgList.Rows(i).Cells("AUG").Value
                    DtRow("M6") = Me.dgList.Rows(i).Cells("SEP").Value
                    DtRow("M7") = Me.dgList.Rows(i).Cells("OCT").Value
                    DtRow("M8") = Me.dgList.Rows(i).Cells("NOV").Value
                    DtRow("M9") = Me.dgList.Rows(i).Cells("DEC").Value
                    DtRow("M10") = Me.dgList.Rows(i).Cells("JAN").Value
                    DtRow("M11") = Me.dgList.Rows(i).Cells("FEB").Value
                    DtRow("M12") = Me.dgList.Rows(i).Cells("MAR").Value

                    DtSet.Tables(0).Rows.Add(DtRow)
                End If
            Next

            ' On an ASMX client proxy, -1 means no timeout, so a slow save keeps waiting instead
            ' of failing.
            obj.Timeout = -1
            strResult = obj.InsertTarget(DtSet, gStrCompCode, gStrLOBCode, Me.icmbYear.SelectedItem.col2, "P", Me.icmbTerritoryCode.SelectedItem.col3)
            MsgBox(strResult, MsgBoxStyle.Information, "Message")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub dgList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgList.CellContentClick
    End Sub

    Private Sub dgList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgList.KeyPress
    End Sub

    ''' <summary>
    ''' In edit mode, Delete sets every figure column of the current row to "0.00" instead of
    ''' removing the row. Outside edit mode the key does nothing here.
    ''' </summary>
    Private Sub dgList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgList.KeyDown
        If e.KeyCode = Keys.Delete And strMode = "EDIT" Then
            For i As Integer = 3 To dgList.Columns.Count - 1
                dgList.Rows(dgList.CurrentRow.Index).Cells(i).Value = "0.00"
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: leaves edit mode, unbinds the grid and clears all
    ''' three selections.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        strMode = ""
        CmdSave.Enabled = False
        dgList.ReadOnly = True
        Me.dgList.DataSource = Nothing
        Me.icmbTerritoryName.SelectedIndex = -1
        Me.icmbTerritoryCode.SelectedIndex = -1
        Me.icmbYear.SelectedIndex = -1
    End Sub

End Class
