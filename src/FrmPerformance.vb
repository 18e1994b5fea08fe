Imports VB = Microsoft.VisualBasic
''' <summary>
''' Shows each employee's achieved and target sales for one division, year, month, zone and
''' headquarters, and lets a user with rights edit them. The filter combos cascade: the division
''' loads zones, division plus year loads months, and a zone loads headquarters. Any filter change
''' empties the grid, so the rows shown always match the current filters. View loads the grid as
''' read-only, Edit unlocks the two figure columns, and Save sends the edited rows to the
''' performance service.
''' </summary>
Public Class FrmPerformance
    ''' <summary>
    ''' Menu key that Load passes to SetRightsAndlabels1, so the caller must set it before the form
    ''' is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Rights flags filled in Load. Only Add, Edit and Find are read later: Find enables View, Edit
    ''' enables the Edit button, and Add enables Save once editing starts.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    Private Sub FrmPerformance_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub
    Private Sub FrmPerformance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The flag variables are handed over here, and the button states set below depend on
            ' their values after this call.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Dim ObjLoginInfo As New BusServices.WsLoginData.WsLoginData
            Dim ObjWsTarget As New BusServices.WsTarget.WsTarget
            Dim ObjUtil As New Utilities.Utilities
            Dim dsLOB, dsYear As DataSet
            Dim strComboArray() As String
            ' Fills the division combo from the login service's division list and the year combo
            ' from the target service. Months, zones and headquarters stay empty until a division
            ' or year is picked.
            dsLOB = ObjLoginInfo.GetLOBInfo(gStrCompCode, "%")
            dsYear = ObjWsTarget.GetYear(gStrCompCode)

            strComboArray = New String() {"Lob_name", "Lob_ID", "", ""}
            ObjUtil.Fill_IBISCombo(cmbLOB, dsLOB.Tables("LOB"), strComboArray)
            ' With no year rows the year combo is left unfilled, so the month cascade can never
            ' start and View will stop at "Select Year".
            If dsYear.Tables(0).Rows.Count > 0 Then
                strComboArray = New String() {"YEAR_NAME", "YEAR_ID"}
                ObjUtil.Fill_IBISCombo(cmbYear, dsYear, strComboArray)
            End If
            btnView.Enabled = mblnCanFind
            ' Save stays disabled until Edit is pressed, so nothing can be saved straight after a
            ' View.
            CmdSave.Enabled = False
            dsLOB = Nothing
            ObjWsTarget = Nothing
            ObjLoginInfo = Nothing
            ObjUtil = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Months depend on both division and year: the list is emptied, then loaded only when both
    ''' combos have a selection; a division change runs this too. The division's col2 and the year's
    ''' col2 are the keys sent to GetMonth.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged
        Try
            Dim objPerformance As New BusServices.WsPerformance.WsPerformance
            Dim objUtility As New Utilities.Utilities
            Dim dsMonth As DataSet
            Dim strComboArray() As String
            cmbMonth.Items.Clear()
            If cmbLOB.SelectedItem IsNot Nothing And cmbYear.SelectedItem IsNot Nothing Then
                dsMonth = objPerformance.GetMonth(gStrCompCode, cmbLOB.SelectedItem.col2, "HDOF", cmbYear.SelectedItem.col2)
                If dsMonth.Tables(0).Rows.Count > 0 Then
                    ' Order matters: btnView and CmdSave read col3 and col4 of the month item as
                    ' the period's from and upto dates, so FROM_DATE and UPTO_DATE must stay third
                    ' and fourth.
                    strComboArray = New String() {"PERIOD_NAME", "PERIOD_ID", "FROM_DATE", "UPTO_DATE"}
                    objUtility.Fill_IBISCombo(cmbMonth, dsMonth, strComboArray)
                End If
            End If
            ' Clearing the grid here, as in every filter handler, keeps stale rows from being
            ' edited or saved under new filters.
            dgDetails.DataSource = Nothing
            dsMonth = Nothing
            objPerformance = Nothing
            objUtility = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Changing division clears the zone and HQ selections first, so a zone from the old division
    ''' is never paired with the new one. Zones are then reloaded from the division's col2, and the
    ''' months for the new division.
    ''' </summary>
    Private Sub cmbLOB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLOB.SelectedIndexChanged
        Try
            Dim objPerformance As New BusServices.WsPerformance.WsPerformance
            Dim objUtility As New Utilities.Utilities
            Dim dsZone As DataSet
            Dim strComboArray(), strComboArray1() As String
            cmbZoneCode.SelectedIndex = -1
            cmbZoneName.SelectedIndex = -1
            cmbHQCode.SelectedIndex = -1
            cmbHQName.SelectedIndex = -1
            If cmbLOB.SelectedItem IsNot Nothing Then
                dsZone = objPerformance.GetZone(gStrCompCode, cmbLOB.SelectedItem.col2)
                If dsZone.Tables(0).Rows.Count > 0 Then
                    ' Both zone combos are filled from the same table in different column orders.
                    ' Each combo therefore shows its own field first and holds its partner's field
                    ' as col2, plus MKTH_ANAL_ID as col3.
                    strComboArray = New String() {"MKTH_ANAL_CODE", "MKTH_ANAL_NAME", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbZoneCode, dsZone, strComboArray)
                    strComboArray1 = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbZoneName, dsZone, strComboArray1)
                End If
            End If
            cmbYear_SelectedIndexChanged(sender, e)
            dgDetails.DataSource = Nothing
            dsZone = Nothing
            objPerformance = Nothing
            objUtility = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the zone name in step with the chosen code, then loads that zone's headquarters. The
    ''' zone's col3 (MKTH_ANAL_ID) and the division's col2 are the keys sent to GetHQ.
    ''' </summary>
    Private Sub cmbZoneCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZoneCode.SelectedIndexChanged
        Try
            Dim objPerformance As BusServices.WsPerformance.WsPerformance
            Dim objUtility As Utilities.Utilities
            Dim dsHQ As DataSet
            Dim strComboArray(), strComboArray1() As String
            If cmbZoneCode.SelectedItem IsNot Nothing Then
                cmbZoneName.Text = cmbZoneCode.SelectedItem.col2
            Else
                cmbZoneName.SelectedIndex = -1
                cmbZoneName.Text = ""
            End If
            If cmbZoneCode.SelectedItem IsNot Nothing Then
                objPerformance = New BusServices.WsPerformance.WsPerformance
                objUtility = New Utilities.Utilities
                dsHQ = objPerformance.GetHQ(gStrCompCode, cmbLOB.SelectedItem.col2, cmbZoneCode.SelectedItem.col3)
                If dsHQ.Tables(0).Rows.Count > 0 Then
                    strComboArray = New String() {"MKTH_ANAL_CODE", "MKTH_ANAL_NAME", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbHQCode, dsHQ, strComboArray)
                    strComboArray1 = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbHQName, dsHQ, strComboArray1)
                Else
                    cmbHQCode.Items.Clear() : cmbHQName.Items.Clear()
                End If
                dsHQ = Nothing
                objPerformance = Nothing
                objUtility = Nothing
            End If
            dgDetails.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the zone code handler. It copies the name item's col2 into the code combo and
    ''' loads headquarters using the same col3 key.
    ''' </summary>
    Private Sub cmbZoneName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZoneName.SelectedIndexChanged
        Try
            Dim objPerformance As BusServices.WsPerformance.WsPerformance
            Dim objUtility As Utilities.Utilities
            Dim dsHQ As DataSet
            Dim strComboArray(), strComboArray1() As String
            If cmbZoneName.SelectedItem IsNot Nothing Then
                cmbZoneCode.Text = cmbZoneName.SelectedItem.col2
            Else
                cmbZoneCode.SelectedIndex = -1
                cmbZoneCode.Text = ""
            End If

            objPerformance = New BusServices.WsPerformance.WsPerformance
            objUtility = New Utilities.Utilities

            If cmbZoneName.SelectedItem IsNot Nothing Then
                dsHQ = objPerformance.GetHQ(gStrCompCode, cmbLOB.SelectedItem.col2, cmbZoneName.SelectedItem.col3)
                If dsHQ.Tables(0).Rows.Count > 0 Then
                    strComboArray = New String() {"MKTH_ANAL_CODE", "MKTH_ANAL_NAME", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbHQCode, dsHQ, strComboArray)
                    strComboArray1 = New String() {"MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_ID"}
                    objUtility.Fill_IBISCombo(cmbHQName, dsHQ, strComboArray1)
                Else
                    cmbHQCode.Items.Clear() : cmbHQName.Items.Clear()
                End If
            End If
            dgDetails.DataSource = Nothing
            dsHQ = Nothing
            objPerformance = Nothing
            objUtility = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Only syncs the HQ name with the code. Nothing further cascades from the headquarters choice,
    ''' so no service call is made here.
    ''' </summary>
    Private Sub cmbHQCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHQCode.SelectedIndexChanged
        Try
            If cmbHQCode.SelectedItem IsNot Nothing Then
                cmbHQName.Text = cmbHQCode.SelectedItem.col2
            Else
                cmbHQName.SelectedIndex = -1
                cmbHQName.Text = ""
            End If
            dgDetails.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the HQ code handler for the name combo.
    ''' </summary>
    Private Sub cmbHQName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHQName.SelectedIndexChanged
        Try
            If cmbHQName.SelectedItem IsNot Nothing Then
                cmbHQCode.Text = cmbHQName.SelectedItem.col2
            Else
                cmbHQCode.SelectedIndex = -1
                cmbHQCode.Text = ""
            End If
            dgDetails.DataSource = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Checks each filter in screen order and stops at the first one missing, resetting the cursor
    ''' before the message. Only when all are set does it request sales.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            Dim objPerformance As New BusServices.WsPerformance.WsPerformance
            Dim dsPerformance As DataSet
            Me.Cursor = Cursors.AppStarting
            If cmbLOB.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select Division!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbYear.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select Year!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbMonth.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select Month!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbZoneCode.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select Zone Code!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbZoneName.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select Zone Name!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbHQCode.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select HQ Code!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            If cmbHQName.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.Default
                MsgBox("Select HQ Name!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            ' Sends the HQ name item's col2, which is its second listed field MKTH_ANAL_CODE. The
            ' month's col3 and col4 are converted with CDate into the period's start and end, so
            ' text CDate cannot parse throws and ends in the catch.
            dsPerformance = objPerformance.GetSales(gStrCompCode, cmbLOB.SelectedItem.col2, cmbHQName.SelectedItem.col2, cmbYear.SelectedItem.col2, CDate(cmbMonth.SelectedItem.col3), CDate(cmbMonth.SelectedItem.col4))
            CmdSave.Enabled = False
            ' An empty result clears the grid, leaving the Edit button as it was.
            If dsPerformance.Tables(0).Rows.Count > 0 Then
                dgDetails.DataSource = dsPerformance.Tables(0)
                CmdEdit.Enabled = mblnCanEdit
                ' Hides the key and repeated columns. The column names below must match what
                ' GetSales returns, or the lookup by name throws.
                dgDetails.Columns("COM_ID").Visible = False
                dgDetails.Columns("LOB_ID").Visible = False
                dgDetails.Columns("LOB_NAME").Visible = False
                dgDetails.Columns("EMPLOYEE_ID").Visible = False
                dgDetails.Columns("ZONE_ID").Visible = False
                dgDetails.Columns("ZONE_NAME").Visible = False
                dgDetails.Columns("HQ_ID").Visible = False

                dgDetails.Columns("EMPLOYEE_CODE").HeaderText = "Employee Code"
                dgDetails.Columns("EMPLOYEE_NAME").HeaderText = "Employee Name"
                dgDetails.Columns("HQ_CODE").HeaderText = "HQ Code"
                dgDetails.Columns("HQ_NAME").HeaderText = "HQ Name"
                ' NET_VALUE is shown as the achieved figure and ACH as the percentage derived from
                ' it and TARGET_VALUE.
                dgDetails.Columns("NET_VALUE").HeaderText = "ACH"
                dgDetails.Columns("TARGET_VALUE").HeaderText = "TARGET"
                dgDetails.Columns("ACH").HeaderText = "ACH %"

                dgDetails.Columns("EMPLOYEE_CODE").Width = 80
                dgDetails.Columns("EMPLOYEE_NAME").Width = 200
                dgDetails.Columns("HQ_CODE").Width = 80
                dgDetails.Columns("HQ_NAME").Width = 150
                dgDetails.Columns("NET_VALUE").Width = 60
                dgDetails.Columns("TARGET_VALUE").Width = 60
                dgDetails.Columns("ACH").Width = 65


                dgDetails.Columns("NET_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDetails.Columns("TARGET_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDetails.Columns("ACH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDetails.Columns("NET_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDetails.Columns("TARGET_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDetails.Columns("ACH").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


                ' The whole grid is read-only after loading; only CmdEdit_Click reopens the two
                ' figure columns.
                dgDetails.ReadOnly = True
            Else
                dgDetails.DataSource = Nothing
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the first two slash-separated parts and wraps the result in single quotes. For
    ''' example, "aa/bb/cccc" gives "'bb/aa/cccc'". Blank input, or either empty mask pattern,
    ''' returns the unquoted text " NULL ". Any other text with fewer than two slashes makes the
    ''' array index step throw.
    ''' </summary>
    Function DateInFormatFromMMDDYYYY(ByVal strDateinDDMMYYYY As String) As String
        Dim strDateArr() As String
        If VB.Trim(strDateinDDMMYYYY) = "" Or Trim(strDateinDDMMYYYY) = "__/__/____" Or VB.Trim(strDateinDDMMYYYY) = "/  /" Then
            DateInFormatFromMMDDYYYY = " NULL "
            Exit Function
        Else
            strDateArr = Split(strDateinDDMMYYYY.ToString, "/")
            strDateinDDMMYYYY = strDateArr(1) & "/" & strDateArr(0) & "/" & strDateArr(2)
            DateInFormatFromMMDDYYYY = "'" & strDateinDDMMYYYY & "'"
        End If
    End Function

    ''' <summary>
    ''' A new month means different figures, so the grid is emptied until View is pressed again.
    ''' </summary>
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged
        dgDetails.DataSource = Nothing
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ClearForm()
    End Sub
    ''' <summary>
    ''' Resetting each combo fires its SelectedIndexChanged handler. With no division or zone
    ''' selected, those handlers skip their service calls and only clear their partners and the
    ''' grid. Save is disabled and Edit is restored to the user's edit right.
    ''' </summary>
    Private Sub ClearForm()
        Try
            cmbLOB.SelectedIndex = -1 : cmbLOB.Text = "" : cmbYear.SelectedIndex = -1 : cmbYear.Text = "" : cmbMonth.SelectedIndex = -1 : cmbMonth.Text = "" : cmbZoneCode.SelectedIndex = -1 : cmbZoneCode.Text = "" : cmbZoneName.SelectedIndex = -1 : cmbZoneName.Text = "" : cmbHQCode.SelectedIndex = -1 : cmbHQCode.Text = "" : cmbHQName.SelectedIndex = -1 : cmbHQName.Text = "" : dgDetails.DataSource = Nothing
            CmdSave.Enabled = False : CmdEdit.Enabled = mblnCanEdit
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    'Allow only numeric and backspace 
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character 8 is backspace. Digits and every '.' pass, so a value such as "1.2.3" can
        ' still be typed; Val later reads only its leading number.
        If "0123456789.".IndexOf(e.KeyChar) = -1 And Not Asc(e.KeyChar) = 8 Then
            'Ignore key press if it's not in our white list
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlocks only NET_VALUE and TARGET_VALUE. ACH and the identifying columns stay locked, so the
    ''' percentage changes only through the recalculation in CellValidated.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            CmdEdit.Enabled = False : CmdSave.Enabled = mblnCanAdd : dgDetails.ReadOnly = False : dgDetails.Columns("NET_VALUE").ReadOnly = False : dgDetails.Columns("TARGET_VALUE").ReadOnly = False : dgDetails.Columns("ACH").ReadOnly = True : dgDetails.Columns("EMPLOYEE_CODE").ReadOnly = True : dgDetails.Columns("EMPLOYEE_NAME").ReadOnly = True : dgDetails.Columns("HQ_CODE").ReadOnly = True : dgDetails.Columns("HQ_NAME").ReadOnly = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever a cell loses focus, not only after an edit. When the current cell is the
    ''' achieved or target column and the target is above zero, ACH is recomputed from both values.
    ''' For example, 450 over 600 gives 75.00. With a zero or blank target, ACH is left as it was,
    ''' so division by zero never happens. Mono raises CellValidated before it commits the edited
    ''' value, so CellEndEdit works ACH out again from the committed one.
    ''' </summary>
    Private Sub dgDetails_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellValidated, dgDetails.CellEndEdit
        Try
            Dim ach As Double = 0
            If e.ColumnIndex = dgDetails.Columns("NET_VALUE").Index Then
                If Val(dgDetails.Rows(e.RowIndex).Cells("TARGET_VALUE").Value) > 0 Then
                    ach = (Val(dgDetails.Rows(e.RowIndex).Cells("NET_VALUE").Value) / Val(dgDetails.Rows(e.RowIndex).Cells("TARGET_VALUE").Value)) * 100
                    ' The "#.00" format drops a leading zero: 3 over 600 is 0.5 and is stored as
                    ' ".50".
                    dgDetails.Rows(e.RowIndex).Cells("ACH").Value = Format(ach, "#.00")
                End If
            ElseIf e.ColumnIndex = dgDetails.Columns("TARGET_VALUE").Index Then
                If Val(dgDetails.Rows(e.RowIndex).Cells("TARGET_VALUE").Value) > 0 Then
                    ach = (Val(dgDetails.Rows(e.RowIndex).Cells("NET_VALUE").Value) / Val(dgDetails.Rows(e.RowIndex).Cells("TARGET_VALUE").Value)) * 100
                    dgDetails.Rows(e.RowIndex).Cells("ACH").Value = Format(ach, "#.00")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    Private Sub dgDetails_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgDetails.CellValidating
    End Sub
    ''' <summary>
    ''' Hooks the numeric key filter onto the grid's text editor each time editing starts. The CType
    ''' cast assumes the editor is a TextBox; any other editor control would make it throw.
    ''' </summary>
    Private Sub dgDetails_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgDetails.EditingControlShowing
        Dim tb As TextBox = CType(e.Control, TextBox)
        RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
        AddHandler tb.KeyPress, AddressOf TextBox_KeyPress
    End Sub
    ''' <summary>
    ''' Copies each grid row with a non-empty EMPLOYEE_ID into a "Details" table of four string
    ''' columns. The table goes to InsertData with the company, the division, year and period keys,
    ''' the HQ key, and the period's from and upto dates.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            If dgDetails.Rows.Count = 0 Then MsgBox("No Data to Save", MsgBoxStyle.Information, "Message") : Exit Sub
            Dim ds As New DataSet
            Dim dt As DataTable = ds.Tables.Add("Details")
            Dim dr As DataRow
            With dt
                ' Every column is a string with an empty default, so the values are sent as text
                ' and not as numbers.
                .Columns.Add("EMPLOYEE_ID", Type.GetType("System.String")) : .Columns("EMPLOYEE_ID").DefaultValue = ""
                .Columns.Add("NET_VALUE", Type.GetType("System.String")) : .Columns("NET_VALUE").DefaultValue = ""
                .Columns.Add("TARGET_VALUE", Type.GetType("System.String")) : .Columns("TARGET_VALUE").DefaultValue = ""
                .Columns.Add("ACH", Type.GetType("System.String")) : .Columns("ACH").DefaultValue = ""
            End With
            For i As Integer = 0 To dgDetails.RowCount - 1
                If dgDetails.Rows(i).Cells("EMPLOYEE_ID").Value <> "" Then
                    dr = ds.Tables(0).NewRow
                    dr("EMPLOYEE_ID") = dgDetails.Rows(i).Cells("EMPLOYEE_ID").Value
                    dr("NET_VALUE") = dgDetails.Rows(i).Cells("NET_VALUE").Value
                    dr("TARGET_VALUE") = dgDetails.Rows(i).Cells("TARGET_VALUE").Value
                    dr("ACH") = dgDetails.Rows(i).Cells("ACH").Value
                    ds.Tables(0).Rows.Add(dr)
                End If
            Next
            Dim ObjInstitute As New BusServices.WsPerformance.WsPerformance
            ' Uses the same combo columns as btnView, plus the month's col2 (PERIOD_ID) as the
            ' period key.
            Dim strerrmsg As String = ObjInstitute.InsertData(ds, gStrCompCode, cmbLOB.SelectedItem.col2, cmbYear.SelectedItem.col2, cmbMonth.SelectedItem.col2, cmbHQName.SelectedItem.col2, CDate(cmbMonth.SelectedItem.col3), CDate(cmbMonth.SelectedItem.col4))
            ' Whatever text the service returns is shown as information, and the form is then
            ' cleared even if that text reports a problem.
            MsgBox(strerrmsg, MsgBoxStyle.Information, "Message")
            ' Mono's grid counts the hidden columns when it scrolls to a cell and keeps that
            ' scroll when unbound, then throws while painting: the first cell, shown, made
            ' current scrolls it back.
            dgDetails.Columns(0).Visible = True : dgDetails.CurrentCell = dgDetails(0, 0)
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

End Class
