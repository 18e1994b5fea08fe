' Resets the Issue To Scrap form, fills its combos from the wsIssueToScrap service, and runs the
' find search whose filter comes from BuildString. ClearForm fetches the transporter list and
' calls GridClmn, so every reset rebuilds dgvFind's columns from scratch. cmdFind_Click calls
' BuildString before it calls ClearForm, because ClearForm empties the filter fields. TranType
' shapes both grids: "R" adds STN columns and renames the quantity headings, and "L" adds the LR,
' transporter and cases columns. The alignment helpers keep txtQty over the scrap-quantity cell of
' FlxDet. The vertical helper stores the column index in the control's Tag, and the horizontal
' helper then reads that Tag to copy the cell text.
Imports System.Windows.Forms
Imports BusServices
Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defines dgvFind's columns by hand with AutoGenerateColumns off, so a bound table fills only
    ''' the columns whose DataPropertyName matches one of its fields. The only caller, ClearForm,
    ''' ignores the function's result.
    ''' </summary>
    Private Function GridClmn(ByVal dsTrans As DataSet)
        dgvFind.AutoGenerateColumns = False
        ' Clearing first means each call starts from an empty column set, whatever columns an
        ' earlier call or binding left behind.
        dgvFind.Columns.Clear()
        dgvFind.AllowUserToAddRows = False
        dgvFind.AllowUserToDeleteRows = False
        dgvFind.AllowUserToOrderColumns = False
        dgvFind.AllowUserToResizeRows = False
        dgvFind.RowHeadersWidth = 30
        Dim cmb As DataGridViewComboBoxColumn

        'Doc Id
        Dim txt As New DataGridViewTextBoxColumn
        txt.Name = "DOC_ID"
        txt.DataPropertyName = "DOC_ID"
        txt.HeaderText = "DOC_ID"
        txt.ReadOnly = True
        txt.Visible = False
        dgvFind.Columns.Add(txt)

        'User Doc No
        txt = New DataGridViewTextBoxColumn
        txt.Name = "USER_DOC_NO"
        txt.DataPropertyName = "USER_DOC_NO"
        txt.HeaderText = "DOC NO"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 80
        dgvFind.Columns.Add(txt)

        'DOC Date
        txt = New DataGridViewTextBoxColumn
        txt.Name = "DOC_DATE"
        txt.DataPropertyName = "DOC_DATE"
        txt.HeaderText = "DOC DATE"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 80
        dgvFind.Columns.Add(txt)

        'REF_NO
        txt = New DataGridViewTextBoxColumn
        txt.Name = "REF_NO"
        txt.DataPropertyName = "REF_NO"
        txt.HeaderText = "REF No"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 80
        dgvFind.Columns.Add(txt)

        'REf_DATE
        txt = New DataGridViewTextBoxColumn
        txt.Name = "REF_DATE"
        txt.DataPropertyName = "REF_DATE"
        txt.HeaderText = "REF Date"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 80
        dgvFind.Columns.Add(txt)

        'Reason
        txt = New DataGridViewTextBoxColumn
        txt.Name = "REASON_NAME"
        txt.DataPropertyName = "REASON_NAME"
        txt.HeaderText = "Reason"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 90
        dgvFind.Columns.Add(txt)

        'Remarks
        txt = New DataGridViewTextBoxColumn
        txt.Name = "REMARKS"
        txt.DataPropertyName = "REMARKS"
        txt.HeaderText = "Remarks"
        txt.Visible = True
        txt.ReadOnly = True
        txt.Width = 100
        dgvFind.Columns.Add(txt)

        'Storage_ID
        txt = New DataGridViewTextBoxColumn
        txt.Name = "STORAGE_ID"
        txt.DataPropertyName = "STORAGE_ID"
        txt.HeaderText = "STORAGE_ID"
        txt.Visible = False
        txt.ReadOnly = True
        dgvFind.Columns.Add(txt)

        'Loc_name
        txt = New DataGridViewTextBoxColumn
        txt.Name = "LOC_NAME"
        txt.DataPropertyName = "LOC_NAME"
        txt.HeaderText = "LOC_NAME"
        txt.Visible = False
        txt.ReadOnly = True
        dgvFind.Columns.Add(txt)

        'TO_LOC_ID
        txt = New DataGridViewTextBoxColumn
        txt.Name = "TO_LOC_ID"
        txt.DataPropertyName = "TO_LOC_ID"
        txt.HeaderText = "TO_LOC_ID"
        txt.Visible = False
        txt.ReadOnly = True
        dgvFind.Columns.Add(txt)

        ' Only the "R" type gets the hidden REF_ID column and the visible STN No column.
        If TranType = "R" Then
            'REf_ID
            txt = New DataGridViewTextBoxColumn
            txt.Name = "REF_ID"
            txt.DataPropertyName = "REF_ID"
            txt.HeaderText = "STN ID"
            txt.Visible = False
            txt.ReadOnly = True
            txt.Width = 0
            dgvFind.Columns.Add(txt)
            'STN No
            txt = New DataGridViewTextBoxColumn
            txt.Name = "REF_USER_NO"
            txt.DataPropertyName = "REF_USER_NO"
            txt.HeaderText = "STN No"
            txt.Visible = True
            txt.ReadOnly = True
            txt.Width = 80
            dgvFind.Columns.Add(txt)
        End If
        ' Only the "L" type gets the LR columns. These are the columns that dgvFind_CellValidated
        ' and cmdFind_Click look up by name, and with any other TranType those lookups would find
        ' no column.
        If TranType = "L" Then
            'LR No
            txt = New DataGridViewTextBoxColumn
            txt.Name = "LR_NO"
            txt.DataPropertyName = "LR_NO"
            txt.HeaderText = "LR No"
            txt.Visible = True
            txt.ReadOnly = True
            txt.Width = 80
            dgvFind.Columns.Add(txt)

            'LR Date
            txt = New DataGridViewTextBoxColumn
            txt.Name = "LR_DATE"
            txt.DataPropertyName = "LR_DATE"
            txt.HeaderText = "LR Date"
            txt.Visible = True
            txt.ReadOnly = True
            txt.Width = 80
            dgvFind.Columns.Add(txt)

            'Transpoter Name
            cmb = New DataGridViewComboBoxColumn
            ' dsTrans must contain a table named "dsTrns". Each cell stores a TRANSPORTER_ID and
            ' shows the matching TRANSPORTER_NAME. An id missing from that table raises the grid's
            ' DataError event, which dgvFind_DataError handles.
            cmb.DataSource = dsTrans.Tables("dsTrns")
            cmb.Name = "TRANSPORTER_NAME"
            cmb.DisplayMember = "TRANSPORTER_NAME"
            cmb.ValueMember = "TRANSPORTER_ID"
            cmb.DataPropertyName = "TRANSPORTER_ID"
            cmb.HeaderText = "Transpoter Name"
            cmb.Visible = True
            cmb.ReadOnly = False
            cmb.Width = 80
            dgvFind.Columns.Add(cmb)

            'Cases
            txt = New DataGridViewTextBoxColumn
            txt.Name = "CASES"
            txt.DataPropertyName = "CASES"
            txt.HeaderText = "Cases"
            txt.Visible = True
            txt.ReadOnly = True
            txt.Width = 80
            dgvFind.Columns.Add(txt)
        End If

        ' DOC_ID stays hidden, even though the double-click and print handlers read it from every
        ' row.
        dgvFind.Columns("DOC_ID").Visible = False
    End Function

    ''' <summary>
    ''' FlxDet has eight columns, and column 1 is hidden by a width of zero. Widths are in the
    ''' grid's twip units, which the alignment helpers divide by 15 to get form pixels.
    ''' </summary>
    Private Sub flxSettingLoad()
        FlxDet.Cols = 8
        FlxDet.ColWidth(0) = 250
        FlxDet.ColWidth(1) = 0
        FlxDet.ColWidth(2) = 1500
        FlxDet.ColWidth(3) = 4000
        FlxDet.ColWidth(4) = 1600
        FlxDet.ColWidth(5) = 1600
        FlxDet.ColWidth(6) = 1500
        FlxDet.ColWidth(7) = 1500
        FlxDet.ColAlignment(0) = 1
        FlxDet.ColAlignment(1) = 1
        FlxDet.ColAlignment(2) = 1
        FlxDet.ColAlignment(3) = 1
        FlxDet.ColAlignment(4) = 1
        FlxDet.ColAlignment(5) = 1
        FlxDet.ColAlignment(6) = 7
        FlxDet.ColAlignment(7) = 7
        FlxDet.TextMatrix(0, 0) = ""
        FlxDet.TextMatrix(0, 1) = ""
        FlxDet.TextMatrix(0, 2) = "Prod Code"
        FlxDet.TextMatrix(0, 3) = "Prod Name"
        FlxDet.TextMatrix(0, 4) = "Batch"
        FlxDet.TextMatrix(0, 5) = "Expiry Date"
        FlxDet.TextMatrix(0, 6) = "Avl Qty"
        FlxDet.TextMatrix(0, 7) = "Scrap Qty"
        ' For "R" the last two headings are renamed, while column 7 is still the column where
        ' txtQty is placed.
        If TranType = "R" Then
            FlxDet.TextMatrix(0, 6) = "STN Qty"
            FlxDet.TextMatrix(0, 7) = "Rec. Qty"
        End If
        ' Must run after the widths above are set, because it reads CellWidth and CellLeft of the
        ' scrap-quantity column.
        VerticallyAlignAllControlsonGrid()
    End Sub

    Public Sub BrowseState()
        Try
            ClearForm()
        Catch ex As Exception
            ' Every helper in this file uses the same pattern: the error is rethrown as an
            ' ApplicationException that adds the form's type name and the name of the failing
            ' method to the message.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Public Sub ClearForm()
        ' Enab is always True, so the Add and Find buttons follow mblnCanAdd and mblnCanFind
        ' alone.
        Dim Enab As Boolean = True
        Try
            dtpDocDate.Checked = False
            dtpDocDate.Value = gStrLoginDate
            dtpRefDate.Checked = False
            dtpRefDate.Value = gStrLoginDate
            dtpLrDate.Value = gStrLoginDate
            txtDocNo.Clear()
            txtRefNo.Clear()
            txtRemark.Clear()
            cmbSTNno.Items.Clear()
            cmbProduct.SelectedIndex = -1
            cmbReason.SelectedIndex = -1
            cmbToLoc.SelectedIndex = -1
            cmbToLoc.Text = ""
            cmbSTNno.SelectedIndex = -1
            cmbSTNno.Text = ""
            txtLrNo.Clear()
            dtpLrDate.Checked = False
            dtpLrDate.Value = gStrLoginDate
            cmbTransName.SelectedIndex = -1
            cmbTransName.Text = ""
            txtCaseNo.Text = ""
            ' Setting Rows to 1 drops every data row, and setting it to 2 then leaves one empty
            ' row under the heading row.
            FlxDet.Rows = 1
            FlxDet.Rows = 2
            tbIssueToScrap.SelectedTab = tbDetails
            txtInformation.Clear()
            cmdAdd.Enabled = Enab And mblnCanAdd
            cmdFind.Enabled = Enab And mblnCanFind
            CmdSave.Enabled = False
            cmdFind.Enabled = Enab And mblnCanFind
            CmdEdit.Enabled = False
            cmdView.Enabled = False
            cmbReason.Enabled = True
            txtQty.Visible = False
            txtQty.Text = ""
            FlxDet.ColWidth(6) = 1500
            ' Clearing the mode takes the form out of EDIT, so dgvFind_DoubleClick opens documents
            ' again.
            _StrMode = ""
            dgvFind.Columns.Clear()
            dtpRefDate.Checked = False


            dgvFind.Columns.Clear()
            Dim dsTrans As New DataSet
            ' Fetches the transporter list on every reset, so the grid's combo column reflects the
            ' service's current data for gStrLocCode.
            Dim strServiceSTN As New wsIssueToScrap.wsIssueToScrap
            dsTrans = strServiceSTN.getTransName(gStrLocCode)
            GridClmn(dsTrans)
            ' Unbinding leaves only the empty columns that GridClmn just defined.
            dgvFind.DataSource = Nothing
            txtDocNo.Select()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the reason, location and transporter lists from service data filtered by the global
    ''' location, line-of-business and company codes.
    ''' </summary>
    Public Sub FillCombo()
        Dim strServiceDocNo As New wsIssueToScrap.wsIssueToScrap
        Dim SndUtilities As New Utilities.Utilities
        Dim dsCombo As DataSet = New DataSet
        Dim dsTrans As New DataSet

        Try
            dsCombo = strServiceDocNo.FillCombo(gStrLocCode, gStrLOBCode, gStrCompCode)
            cmbReason.ColumnNum = 2
            ' The width "200;0" hides the second column of the reason list. BuildString later
            ' reads the selected item's col2 to filter on Storage_id.
            cmbReason.ColumnWidth = "200;0"
            cmbReason.DropDownWidth = "200"
            ' cmbReason is not cleared here, so an empty reason table leaves whatever items the
            ' combo already held.
            If dsCombo.Tables(0).Rows.Count > 0 Then
                Dim aryTo() As String = {"Reason_Name", "Reason_ID"}
                SndUtilities.Fill_IBISCombo(cmbReason, dsCombo.Tables(0), aryTo)
            End If
            'Fill Location
            cmbToLoc.ColumnWidth = "270;80"
            cmbToLoc.DropDownWidth = "350"
            cmbToLoc.Items.Clear()
            If dsCombo.Tables("SndHoLocation").Rows.Count > 0 Then
                Dim aryLoc() As String = {"LOC_Name", "LOC_ID", "LOC_ACC_ID", "LOC_STATE"}
                SndUtilities.Fill_IBISCombo(cmbToLoc, dsCombo.Tables("SndHoLocation"), aryLoc)
            End If

            'Get Trasporter
            dsTrans = strServiceDocNo.getTransName(gStrLocCode)
            ' ToTable gives the combo its own copy of the table, built from the table's default
            ' view.
            cmbTransName.DataSource = dsTrans.Tables("dsTrns").DefaultView.ToTable()
            cmbTransName.DisplayMember = "Transporter_name"
            cmbTransName.ValueMember = "transporter_id"

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub HorizontallyAlignAllControlsOnGrid()
        Try
            HorizontallyAlignControlOnGrid(txtQty, FlxDet)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Control is typed Object, so Top, Tag, Text and Value bind late. Control.Tag must already
    ''' hold a column index, which VerticallyAlignControlOnGrid sets, or the TextMatrix reads fail.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the selection instead of setting Text to "", so no list
                ' item is matched by accident.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then Control.SelectedIndex = -1 Else Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    ' Any failure to uncheck the picker is ignored, so an empty date does not stop
                    ' the alignment.
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Assigning flx.Col moves the grid's current column as a side effect. The index is kept in
    ''' cntl.Tag so the horizontal alignment can read the same column.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            flx.Col = EnumValue
            cntl.Tag = EnumValue
            cntl.Width = flx.CellWidth / 15
            cntl.Left = flx.Left + (flx.CellLeft / 15)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub VerticallyAlignAllControlsonGrid()
        Try
            VerticallyAlignControlOnGrid(FlxDet, EnFlxDet.ScrapQty, txtQty)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click

        Dim Enab As Boolean = True
        ' The guard makes the handler do nothing when the user lacks find rights or the button is
        ' disabled, for example while search results are shown.
        If mblnCanFind = False Or cmdFind.Enabled = False Then Exit Sub
        Dim dsDocument As New DataSet
        Dim strDocSrv As New wsIssueToScrap.wsIssueToScrap
        Try

            Dim StrKey As String = ""
            ' BuildString must run before ClearForm on the next line, because ClearForm empties
            ' the text boxes and unchecks the date pickers it reads.
            dsDocument = strDocSrv.cmdFind_Click(gStrLOBCode, gStrCompCode, gStrLocCode, StrKey, BuildString(), TranType)
            ClearForm()
            dgvFind.DataSource = Nothing
            ' The check uses the first table, but the grid is bound to the table named "Header".
            If dsDocument.Tables(0).Rows.Count > 0 Then

                ' Binding fills the columns that ClearForm rebuilt through GridClmn. Fields with
                ' no matching DataPropertyName are not shown.
                dgvFind.DataSource = dsDocument.Tables("Header")

                dgvFind.Columns("DOC_ID").Visible = False

                dgvFind.Columns("USER_DOC_NO").HeaderText = "DOC NO"
                dgvFind.Columns("USER_DOC_NO").Width = 70

                dgvFind.Columns("DOC_DATE").HeaderText = "DOC Date"
                dgvFind.Columns("DOC_DATE").Width = 80

                dgvFind.Columns("REF_NO").HeaderText = "REF No"
                dgvFind.Columns("REF_DATE").HeaderText = "REF Date"

                dgvFind.Columns("REASON_NAME").HeaderText = "Reason"
                dgvFind.Columns("REASON_NAME").Width = 120


                dgvFind.Columns("REMARKS").HeaderText = "Remarks"
                dgvFind.Columns("REMARKS").Width = 130

                If TranType = "L" Then
                    dgvFind.Columns("LR_NO").HeaderText = "LR No"
                    dgvFind.Columns("LR_DATE").HeaderText = "LR Date"
                    dgvFind.Columns("LR_DATE").Width = 80
                End If

                dgvFind.Columns("LOC_NAME").Visible = False
                dgvFind.Columns("TO_LOC_ID").Visible = False
                dgvFind.Columns("STORAGE_ID").Visible = False

                ' The loop starts at index 1 because DOC_ID, at index 0, was already created
                ' read-only.
                For i As Integer = 1 To dgvFind.Columns.Count - 1
                    dgvFind.Columns(i).ReadOnly = True
                Next
                If TranType = "L" Then
                    ' The loop indexes grid rows with the row count of the first table, so the two
                    ' must hold the same number of rows.
                    For ctr As Integer = 0 To dsDocument.Tables(0).Rows.Count - 1
                        dgvFind.Rows(ctr).Cells("TRANSPORTER_NAME").Value = dgvFind.Rows(ctr).Cells("TRANSPORTER_NAME").Value
                        ' Val gives 0 for zero and for non-numeric text alike, and in both cases
                        ' the CASES cell is shown blank.
                        If Val(dgvFind.Rows(ctr).Cells("CASES").Value) = 0 Then dgvFind.Rows(ctr).Cells("CASES").Value = DBNull.Value
                    Next
                End If
                tbIssueToScrap.SelectedTab = tbView
                ' Edit is enabled only for the "L" type. Find and Add stay disabled until a reset
                ' through ClearForm enables them again.
                If TranType = "L" Then CmdEdit.Enabled = Enab And mblnCanEdit
                cmdFind.Enabled = False
                cmdAdd.Enabled = False
                Me.Cursor = Cursors.Arrow
            Else
                ' With no rows the grid keeps its empty columns, and the message appears in
                ' txtInformation.
                txtInformation.Text = "No record present"
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one " AND column= 'value'" clause for each filter that is filled or checked, so the
    ''' result is either empty or starts with AND. Text values are trimmed and have single quotes
    ''' doubled, and dates are written as MM/dd/yyyy. Example: a doc no of O'K1 gives " AND
    ''' SndDocument.[USER_DOC_NO]= 'O''K1'".
    ''' </summary>
    Private Function BuildString() As String

        Dim strTmp As String = ""
        Dim utils As New Utilities.Utilities

        If Trim(txtDocNo.Text) <> "" Then
            strTmp = strTmp & " AND  SndDocument.[USER_DOC_NO]= '" & Replace(Trim(txtDocNo.Text), "'", "''") & "'"
        End If
        If dtpDocDate.Checked Then
            strTmp = strTmp & " AND   SndDocument.[DOC_DATE]= '" & dtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If Trim(txtRefNo.Text) <> "" Then
            strTmp = strTmp & " AND   [REF_NO]= '" & Replace(Trim(txtRefNo.Text), "'", "''") & "'"
        End If
        If dtpRefDate.Checked Then
            strTmp = strTmp & " AND   [REF_DATE]= '" & dtpRefDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If Trim(txtLrNo.Text) <> "" Then
            strTmp = strTmp & " AND   [LR_NO]= '" & Replace(Trim(txtLrNo.Text), "'", "''") & "'"
        End If
        If dtpLrDate.Checked Then
            strTmp = strTmp & " AND   [LR_DATE]= '" & dtpLrDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        ' This clause uses the combo's SelectedValue, which comes from the transporter_id member,
        ' and it does not double quotes as the text filters do.
        If Trim(cmbTransName.SelectedValue) <> "" Then
            strTmp = strTmp & " AND   [TRANSPORTER_NAME]= '" & cmbTransName.SelectedValue & "'"
        End If
        If Trim(txtCaseNo.Text) <> "" Then
            strTmp = strTmp & " AND   [CASES]= '" & Replace(Trim(txtCaseNo.Text), "'", "''") & "'"
        End If

        ' Filters on the selected reason's col2. A reason typed but not chosen from the list adds
        ' no clause.
        If cmbReason.SelectedItem IsNot Nothing Then
            strTmp = strTmp & " AND Storage_id='" & cmbReason.SelectedItem.col2 & "'"
        End If


        BuildString = strTmp
    End Function

    Private Sub flxView_DblClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
