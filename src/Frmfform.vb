Imports BusServices
''' <summary>
''' Lets staff pick a date range and either All or Pending, fetch matching documents from the
''' WsFForm business service into a grid, type form numbers into one editable column and send them
''' back. Loading runs through ValidateEntry and then getDatasetVal. Saving runs through
''' cmdSave_Click, which gathers rows with CreateDataSet. strFormType is a public field this class
''' never assigns: "F_Form" selects the GRN layout, any other value the invoice layout, and it is
''' passed to both service calls. Both paths depend on a grid column named X_FORM_NO, which
''' getDatasetVal creates by renaming and CreateDataSet reads, so a grid must be loaded before Save
''' has anything to send.
''' </summary>
Public Class FrmFForm

    ''' <summary>
    ''' Permission flags handed to SetRightsAndlabels1 on load. Nothing else in this class assigns
    ''' them, so they stay False unless that call sets them. ClearForm and getDatasetVal read them
    ''' to enable View and Save.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 on load. This class never assigns it, so its value comes from
    ''' whoever opens the form.
    ''' </summary>
    Public strMnuItem As String
    Public strFormType As String

    Private Sub FrmFForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so the form sees these keys before the focused control. A Ctrl+letter
    ''' press arrives as the control character at that letter's alphabet position: 19 is Ctrl+S
    ''' (Save), 6 is Ctrl+F (View) and 18 is Ctrl+R (Cancel).
    ''' </summary>
    Private Sub FrmFForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 19 AndAlso cmdSave.Enabled Then
            Call cmdSave_Click(sender, e)

        ElseIf Asc(e.KeyChar) = 6 AndAlso cmdView.Enabled Then
            Call cmdView_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            Call cmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmFForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ClearForm, called just below, recomputes View's Enabled state from mblnCanEdit, so the
        ' mblnCanFind value set on the next line lasts only until then.
        Call SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Me.cmdView.Enabled = mblnCanFind
        ' Save stays off until getDatasetVal has loaded rows and created the X_FORM_NO column that
        ' CreateDataSet needs.
        Me.cmdSave.Enabled = False
        Call ClearForm()
    End Sub

    ''' <summary>
    ''' Builds an explicit column set bound to the GRNDtls table, with DOC_ID hidden and only
    ''' F_FORM_NO and C_FORM_NO editable. AutoGenerateColumns is turned off first so the table's own
    ''' columns do not appear beside these. Later code indexes each column by its Name, while
    ''' DataPropertyName ties it to a table column, so GRN_DATE and RECEIVED_DATE both show
    ''' DOC_DATE.
    ''' </summary>
    Private Function GridClmn(ByVal dsData As DataSet)
        Try
            dgvFform.AutoGenerateColumns = False
            dgvFform.Columns.Clear()

            dgvFform.AllowUserToAddRows = False

            dgvFform.AllowUserToDeleteRows = False

            dgvFform.AllowUserToOrderColumns = False

            dgvFform.AllowUserToResizeRows = False

            dgvFform.RowHeadersWidth = 30

            dgvFform.DataSource = dsData.Tables("GRNDtls")
            Dim dgvCol As DataGridViewColumn
            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "DOC_ID"
            dgvCol.DataPropertyName = "DOC_ID"
            dgvCol.HeaderText = "DOC_ID"
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "GRN_NO"
            dgvCol.DataPropertyName = "DOC_NO"
            dgvCol.HeaderText = "Grn No"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "GRN_DATE"
            dgvCol.DataPropertyName = "DOC_DATE"
            dgvCol.HeaderText = "Grn Date"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "STN_NO"
            dgvCol.DataPropertyName = "REF_NO"
            dgvCol.HeaderText = "STN No"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "STN_DATE"
            dgvCol.DataPropertyName = "REF_DATE"
            dgvCol.HeaderText = "STN Date"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "RECEIVED_FROM"
            dgvCol.DataPropertyName = "ACC_NAME"
            dgvCol.HeaderText = "Received From"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "STN_VALUE"
            dgvCol.DataPropertyName = "GRA_VALUE"
            dgvCol.HeaderText = "STN Value"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "LR_NO"
            dgvCol.DataPropertyName = "LR_NO"
            dgvCol.HeaderText = "LR No"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "LR_DATE"
            dgvCol.DataPropertyName = "LR_DATE"
            dgvCol.HeaderText = "LR Date"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "RECEIVED_DATE"
            dgvCol.DataPropertyName = "DOC_DATE"
            dgvCol.HeaderText = "Received Date"
            dgvCol.Visible = True
            dgvCol.ReadOnly = True

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "F_FORM_NO"
            dgvCol.DataPropertyName = "F_FORM_NO"
            dgvCol.HeaderText = "F Form No"
            dgvCol.Visible = True
            dgvCol.ReadOnly = False

            dgvFform.Columns.Add(dgvCol)

            dgvCol = New DataGridViewTextBoxColumn
            dgvCol.Name = "C_FORM_NO"
            dgvCol.DataPropertyName = "C_FORM_NO"
            dgvCol.HeaderText = "C Form No"
            dgvCol.Visible = True
            dgvCol.ReadOnly = False

            dgvFform.Columns.Add(dgvCol)

            dgvFform.Columns("STN_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvFform.Columns("STN_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvFform.Columns("STN_VALUE").SortMode = DataGridViewColumnSortMode.NotSortable

            dgvFform.Columns("STN_VALUE").Width = 80

            dgvFform.Columns("DOC_ID").Visible = False
            dgvFform.Columns("GRN_NO").Width = 50
            dgvFform.Columns("GRN_DATE").Width = 70
            dgvFform.Columns("STN_NO").Width = 65
            dgvFform.Columns("STN_DATE").Width = 70
            dgvFform.Columns("RECEIVED_FROM").Width = 260
            dgvFform.Columns("LR_NO").Width = 65
            dgvFform.Columns("LR_DATE").Width = 70
            dgvFform.Columns("RECEIVED_DATE").Width = 70
            dgvFform.Columns("F_FORM_NO").Width = 100
            dgvFform.Columns("C_FORM_NO").Width = 100
        Catch ex As Exception
            ' Rewraps any failure with the form's type name and the failing method's name, so the
            ' message shows where it came from.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Returns the screen to its opening state. From is set to 1 April 2013 and To to the login
    ''' date, and both checkboxes are cleared so ValidateEntry refuses View until the user ticks
    ''' both. The grid's columns are removed.
    ''' </summary>
    Private Function ClearForm()
        Dim blnEnable As Boolean = True
        dtpFrom.Value = New Date(2013, 4, 1)
        dtpTo.Value = gStrLoginDate
        dtpFrom.Checked = False
        dtpTo.Checked = False

        ' blnEnable is always True here, so View's state depends only on mblnCanEdit.
        cmdView.Enabled = blnEnable And mblnCanEdit
        ' With the columns cleared there is no X_FORM_NO column to save from, so Save stays off
        ' until the next View.
        cmdSave.Enabled = False

        dgvFform.Columns.Clear()
        Dim dsInsert As New DataSet
    End Function

    ''' <summary>
    ''' Validates the dates, asks the service for documents, binds the first-named GRNDtls table and
    ''' relabels its columns for the form type. It enables Save only when rows came back.
    ''' </summary>
    Private Sub getDatasetVal()
        Try
            'Add Validation.
            If Me.ValidateEntry() = False Then
                Exit Sub
            End If

            Dim objExports As New BusServices.WsFForm.WsFForm
            Dim dsFform As New DataSet
            ' Detaches the previous result first, so an empty fetch leaves an empty grid rather
            ' than stale rows.
            dgvFform.DataSource = Nothing
            ' The IIf yields True when Pending is selected and False for All.
            dsFform = objExports.OpenFformData(gStrCompCode, gStrLocCode, gStrLOBCode, Me.dtpFrom.Value, Me.dtpTo.Value, IIf(optPendingFform.Checked = True, True, False), strFormType)

            If dsFform.Tables(0).Rows.Count > 0 Then
                ' Columns are generated from the table here, so the code below addresses them by
                ' their data column names, such as USER_DOC_NO and GRA_VALUE.
                dgvFform.DataSource = dsFform.Tables("GRNDtls")
                dgvFform.AllowUserToAddRows = False
                dgvFform.Columns("DOC_ID").Visible = False
                If strFormType = "F_Form" Then
                    dgvFform.Columns("USER_DOC_NO").HeaderText = "Grn No"
                    dgvFform.Columns("USER_DOC_NO").ReadOnly = True

                    dgvFform.Columns("DOC_DATE").HeaderText = "Grn Date"
                    dgvFform.Columns("DOC_DATE").ReadOnly = True

                    dgvFform.Columns("LR_NO").HeaderText = "Lr No"
                    dgvFform.Columns("LR_NO").ReadOnly = True

                    dgvFform.Columns("LR_DATE").HeaderText = "Lr Date"
                    dgvFform.Columns("LR_DATE").ReadOnly = True

                    dgvFform.Columns("REF_NO").HeaderText = "STN No"
                    dgvFform.Columns("REF_NO").ReadOnly = True

                    dgvFform.Columns("REF_DATE").HeaderText = "STN Date"
                    dgvFform.Columns("REF_DATE").ReadOnly = True

                    dgvFform.Columns("ACC_NAME").HeaderText = "Received From"
                    dgvFform.Columns("ACC_NAME").ReadOnly = True

                    dgvFform.Columns("GRA_VALUE").HeaderText = "STN Value"
                    dgvFform.Columns("GRA_VALUE").ReadOnly = True

                    dgvFform.Columns("F_FORM_NO").HeaderText = "F Form No"

                    dgvFform.Columns("ACC_NAME").HeaderText = "Received From"
                    dgvFform.Columns("ACC_NAME").ReadOnly = True

                    dgvFform.Columns("RECEIVED_DATE").HeaderText = "Received Date"
                    dgvFform.Columns("RECEIVED_DATE").ReadOnly = True

                    ' Only the grid column's Name changes. Its DataPropertyName still points at
                    ' F_FORM_NO, so edits land in the table while CreateDataSet reads the one name
                    ' X_FORM_NO for either form type.
                    dgvFform.Columns("F_FORM_NO").Name = "X_FORM_NO"

                    dgvFform.Columns("GRA_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvFform.Columns("GRA_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvFform.Columns("GRA_VALUE").SortMode = DataGridViewColumnSortMode.NotSortable

                    dgvFform.Columns("ACC_NAME").Width = 260
                    dgvFform.Columns("LR_NO").Width = 60
                    dgvFform.Columns("REF_NO").Width = 60
                    dgvFform.Columns("USER_DOC_NO").Width = 60
                    dgvFform.Columns("LR_DATE").Width = 75
                    dgvFform.Columns("REF_DATE").Width = 75
                    dgvFform.Columns("DOC_DATE").Width = 75
                    dgvFform.Columns("RECEIVED_DATE").Width = 75
                Else
                    dgvFform.Columns("LR_NO").HeaderText = "Lr No"
                    dgvFform.Columns("LR_NO").ReadOnly = True

                    dgvFform.Columns("LR_DT").HeaderText = "Lr Date"
                    dgvFform.Columns("LR_DT").ReadOnly = True

                    dgvFform.Columns("USER_DOC_NO").HeaderText = "Inv No"
                    dgvFform.Columns("USER_DOC_NO").ReadOnly = True

                    dgvFform.Columns("INV_VALUE").HeaderText = "Inv Value"
                    dgvFform.Columns("INV_VALUE").ReadOnly = True

                    dgvFform.Columns("C_FORM_NO").HeaderText = "C Form No"
                    dgvFform.Columns("DOC_DATE").HeaderText = "Date"
                    dgvFform.Columns("DOC_DATE").ReadOnly = True

                    dgvFform.Columns("ACC_NAME").HeaderText = "Party Name"
                    dgvFform.Columns("ACC_NAME").ReadOnly = True
                    dgvFform.Columns("ACC_NAME").Width = 260

                    ' Same renaming as in the GRN branch, giving the invoice layout's C_FORM_NO
                    ' column the shared name X_FORM_NO.
                    dgvFform.Columns("C_FORM_NO").Name = "X_FORM_NO"

                    dgvFform.Columns("INV_VALUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvFform.Columns("INV_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvFform.Columns("INV_VALUE").SortMode = DataGridViewColumnSortMode.NotSortable
                End If

                ' This is the only column explicitly opened for editing after the layout-specific
                ' ReadOnly settings above.
                dgvFform.Columns("X_FORM_NO").ReadOnly = False

                dgvFform.Enabled = True
                ' Newest documents come first, and DOC_ID descending orders documents that share a
                ' date.
                dsFform.Tables(0).DefaultView.Sort = " DOC_DATE desc,DOC_ID DESC"
                ' Save becomes available only after a non-empty load, and then only if mblnCanSave
                ' allows it.
                cmdSave.Enabled = mblnCanSave
            Else
                MsgBox("Record Not Found", MsgBoxStyle.Information, "Message")
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click

        Try

            Call getDatasetVal()

            ' Resets the cursor after the load, whether or not rows were found.
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            ' Yes saves, No only restores the cursor, and Cancel leaves without change.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes
                    Me.Cursor = Cursors.AppStarting
                    Dim strStatus As String = ""
                    Dim objExports As New BusServices.WsFForm.WsFForm
                    Dim dsFform As New DataSet
                    dsFform = Me.CreateDataSet
                    ' Stops before calling the service when no row has a form number typed in.
                    If dsFform Is Nothing Or dsFform.Tables(0).Rows.Count = 0 Then
                        MsgBox("No Data For F Form", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    ' The service's returned status text is shown to the user unchanged.
                    strStatus = objExports.InsertFformDtls(dsFform, strFormType)
                    MsgBox(strStatus, MsgBoxStyle.Information, "Message")

                    Me.dgvFform.CurrentCell = Me.dgvFform.Rows(0).Cells(1)

                Case MsgBoxResult.No

                    Me.Cursor = Cursors.Default

                Case MsgBoxResult.Cancel
                    Exit Sub

            End Select
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-column "Xform" table of DOC_ID and X_FORM_NO from the grid, keeping only rows
    ''' whose form number is non-blank. Every such row is sent, whether or not it was edited since
    ''' loading.
    ''' </summary>
    Private Function CreateDataSet() As DataSet
        Dim objDS As New DataSet
        Dim loTable As DataTable
        Dim loRow As DataRow
        loTable = objDS.Tables.Add("Xform")

        Try

            loTable.Columns.Add("DOC_ID", Type.GetType("System.String"))
            loTable.Columns("DOC_ID").DefaultValue = ""

            loTable.Columns.Add("X_FORM_NO", Type.GetType("System.String"))
            loTable.Columns("X_FORM_NO").DefaultValue = ""

            ' AllowUserToAddRows was turned off when the grid was loaded, so every row visited
            ' here is a data row.
            For i As Integer = 0 To dgvFform.Rows.Count - 1

                Dim rowscollection As DataGridViewRow
                rowscollection = dgvFform.Rows(i)

                ' A DBNull cell gives an empty string from ToString, and Trim reduces spaces to
                ' empty, so both are skipped. For example, "  " is skipped, while "AB12" adds the
                ' row's DOC_ID with "AB12".
                If String.IsNullOrEmpty(Trim(rowscollection.Cells("X_FORM_NO").Value.ToString)) = False Then
                    loRow = objDS.Tables(0).NewRow
                    ' The untrimmed cell value is stored, so " AB12 " is sent with its spaces.
                    loRow("X_FORM_NO") = rowscollection.Cells("X_FORM_NO").Value
                    loRow("DOC_ID") = rowscollection.Cells("DOC_ID").Value

                    objDS.Tables(0).Rows.Add(loRow)
                End If

                rowscollection = Nothing
            Next
            Return objDS

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call ClearForm()
    End Sub

    ''' <summary>
    ''' Returns True only when both date checkboxes are ticked and From is not after To. Otherwise
    ''' it shows one message for the first failing rule and returns False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim blnFlag As Boolean

        Try
            blnFlag = False

            If Me.dtpFrom.Checked = True And Me.dtpTo.Checked = False Then
                MsgBox("Please Select To Date", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            If Me.dtpFrom.Checked = False And Me.dtpTo.Checked = True Then
                MsgBox("Please Select From Date", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            If Me.dtpFrom.Checked = False And Me.dtpTo.Checked = False Then
                MsgBox("Please Select Date", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            ' Equal dates pass. For example, From 5 April with To 4 April fails with this message.
            If Me.dtpFrom.Value > Me.dtpTo.Value Then
                MsgBox("To Date cannot be less than From Date.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            blnFlag = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

        ' blnFlag is still False on every early exit, so any message above means View does nothing
        ' further.
        Return blnFlag
    End Function

End Class
