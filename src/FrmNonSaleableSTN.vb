' Windows form that records non-saleable stock transfer notes in two modes picked through TranType
' before the form loads: "L" works against a To Location, and "R" works against a From Location
' and an existing STN number. Load reads the user's rights, fills the reason and location combos,
' builds the detail grid columns and clears the form. Add unlocks entry, View pulls candidate
' lines from the WsNonSaleableSTN service into dgDetails, and Save validates, packs the marked
' grid rows into a two-table DataSet and sends it to Insert or InsertSTNs. Find turns the header
' fields into a filter, lists matches in dgView, and a double-click there reloads that document
' into the header and grid. In "R" mode, confirming a location loads its STN numbers, and picking
' an STN sets the reason text and empties the grid.
Option Explicit On

Imports BusServices
Imports Utilities
Imports IBISComboBox


''' <summary>
''' Form state lives in the permission flags, the mode string and TranType; every service call also
''' passes the global gStrCompCode, gStrLOBCode and gStrLocCode values.
''' </summary>
Public Class FrmNonSaleableSTN
    Inherits System.Windows.Forms.Form
#Region "Variable"

    ''' <summary>
    ''' Permission flags passed to Main.SetRightsAndlabels1 at load; the Add, Save and Find handlers
    ''' exit early when their flag is False, and the enable rules in Load and ClearForm AND each
    ''' button with its flag.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Mode code held for TranType: "L" uses a To Location, "R" a From Location plus an STN number;
    ''' FillCombo, flxSettingLoad and the layout code in Load all branch on it, so it must be set
    ''' before the form loads.
    ''' </summary>
    Private _strTranType As String
    ''' <summary>
    ''' Entry state: "ADD" after cmdAdd starts an entry, "FIND" while cmdFind runs, and empty after
    ''' any ClearForm.
    ''' </summary>
    Private _strMode As String
    'Public Type of Entry
    Public strMnuItem As String
    ''' <summary>
    ''' Read at load from IbisParameters.xml under gstrFilePath_IbisParameter through
    ''' returnParamValue, keyed by the global codes.
    ''' </summary>
    Private gstrPrintingCompCode As String

#End Region

#Region "Grid Variable"
    ''' <summary>
    ''' Column positions counted from firstColumn = 0, so DOCID is 1 and LastColumn is 11; the grid
    ''' itself is addressed by column name throughout this form.
    ''' </summary>
    Private Enum EnFlxDet
        firstColumn = 0
        DOCID
        DOCNO
        DOCDATE
        ProdID
        ProdCode
        ProdName
        BatchID
        AvlQty
        ScrapQty
        ReasonId
        LastColumn
    End Enum

#End Region

#Region "Set Property"
    Public Property TranType() As String
        Get
            TranType = _strTranType
        End Get
        Set(ByVal Value As String)
            _strTranType = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Turns the main menus back on through Main.EnableMenus once this form closes.
    ''' </summary>
    Private Sub FrmNonSaleableSTN_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Ctrl+letter shortcuts: a control key press delivers the letter's code minus 64, for example
    ''' Ctrl+S gives Keys.S (83) - 64 = 19, so Ctrl+A adds, Ctrl+S saves, Ctrl+F finds and Ctrl+R
    ''' clears through the Cancel handler.
    ''' </summary>
    Private Sub FrmNonSaleableSTN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.A - 64 Then
            cmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.S - 64 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.F - 64 Then
            cmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = System.Windows.Forms.Keys.R - 64 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Prepares the form for the current TranType; blnAddVisible and blnSaveVisible are fixed local
    ''' switches combined with the rights flags at the end.
    ''' </summary>
    Private Sub FrmNonSaleableSTN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnAddVisible As Boolean = True
        Dim blnSaveVisible As Boolean = False
        Try
            Dim objMiscelleanous As New BusServices.bsMiscelleanous
            Dim strXMLFilePath As String
            strXMLFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Rights are fetched first because the enable lines at the end of this block and
            ' ClearForm (via BrowseState) both read the flags.
            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            gstrPrintingCompCode = objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strXMLFilePath, "")
            ' Order matters: the combos and grid columns depend on TranType, and BrowseState
            ' clears them only after they exist.
            FillCombo()
            flxSettingLoad()
            BrowseState()
            ' Layout for "L": the reason combo moves into the product slot, the View button takes
            ' the reference date's position, and the STN controls are hidden.
            If TranType = "L" Then
                lblReason.Left = lblProduct.Left
                cmbReason.Left = cmbProduct.Left
                lblToLocation.Visible = True
                cmbToLoc.Visible = True

                cmdView.Left = dtpRefDate.Left
                lblSTNNo.Visible = False
                cmbSTNno.Visible = False
            ElseIf TranType = "R" Then
                lblReason.Left = dtpRefDate.Left
                cmbReason.Left = dtpRefDate.Left + lblReason.Width - 15
                lblToLocation.Visible = True
                cmbToLoc.Visible = True
                cmdView.Left = cmbReason.Left + cmbReason.Width + 5
                cmdView.Width = 50
                lblSTNNo.Visible = True
                cmbSTNno.Visible = True
                lblToLocation.Text = "From Location:"
                cmbReason.Enabled = False
            End If
            ' Add, Find and Print follow the user's rights; Save stays disabled because
            ' blnSaveVisible is False, and only cmdAdd turns it on.
            cmdAdd.Enabled = blnAddVisible And mblnCanAdd
            CmdSave.Enabled = blnSaveVisible And mblnCanSave
            cmdFind.Enabled = blnAddVisible And mblnCanFind
            CmdPrint.Enabled = blnAddVisible And mblnCanPrint

        Catch ex As Exception
            ' Errors from any step, including FillCombo's rethrow, only go to the information box,
            ' so the form still opens in whatever state it reached.
            txtInformation.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' One service call feeds both combos: table 0 supplies reasons in "R" mode, and the table
    ''' named SndHoLocation supplies locations in both modes.
    ''' </summary>
    Private Sub FillCombo()
        Dim strTempField() As String
        Dim drow As DataRow
        Dim ws As New BusServices.wsIssueToScrap.wsIssueToScrap
        Dim util As New Utilities.Utilities
        Dim dsTemp As New DataSet
        Dim ds As New DataSet
        Try
            ds = ws.FillCombo(gStrLocCode, gStrLOBCode, gStrCompCode)
            ' Two columns with the second at width 0, so only the reason name shows in the list.
            cmbReason.ColumnNum = 2
            cmbReason.ColumnWidth = "200;0"
            cmbReason.DropDownWidth = "200"

            ' In "L" mode the service reasons are ignored and a local one-row table holding "Non
            ' Saleable" with id "NS" is built, so that is the only choice offered.
            If TranType = "L" Then
                With dsTemp

                    With .Tables.Add("DocSubType1")
                        .Columns.Add("Reason_id", System.Type.GetType("System.String"))
                        .Columns("Reason_id").DefaultValue = ""
                        .Columns.Add("Reason_Name", System.Type.GetType("System.String"))
                        .Columns("Reason_Name").DefaultValue = ""
                    End With
                    drow = .Tables.Item("DocSubType1").NewRow
                    drow.Item("Reason_Name") = "Non Saleable"
                    drow.Item("Reason_id") = "NS"
                    .Tables("docSubType1").Rows.Add(drow)

                End With
                If dsTemp.Tables("docSubType1").Rows.Count > 0 Then
                    strTempField = {"Reason_Name", "Reason_id"}
                    util.Fill_IBISCombo(cmbReason, dsTemp.Tables("docSubType1"), strTempField)
                    cmbReason.SelectedIndex = 0
                End If
            ElseIf TranType = "R" Then
                ' In "R" mode the "Non Saleable" row is appended to the service reasons, but only
                ' when the service returned at least one; an empty table leaves the combo
                ' unfilled.
                If ds.Tables(0).Rows.Count > 0 Then

                    drow = ds.Tables(0).NewRow
                    drow.Item("Reason_Name") = "Non Saleable"
                    drow.Item("Reason_id") = "NS"
                    ds.Tables(0).Rows.Add(drow)
                    strTempField = {"Reason_Name", "Reason_ID"}
                    util.Fill_IBISCombo(cmbReason, ds.Tables(0), strTempField)
                End If
            End If

            cmbToLoc.ColumnWidth = "270;80"
            cmbToLoc.DropDownWidth = "350"

            ' Items are cleared before filling so a repeated call does not duplicate locations; if
            ' SndHoLocation is empty the combo stays empty and ValidateData later rejects Save.
            cmbToLoc.Items.Clear()
            If ds.Tables("SndHoLocation").Rows.Count > 0 Then

                strTempField = {"LOC_Name", "LOC_ID", "LOC_ACC_ID"}
                util.Fill_IBISCombo(cmbToLoc, ds.Tables("SndHoLocation"), strTempField)
            End If

        Catch ex As Exception
            ' Rethrown with the form type and failing method name appended; Load catches it and
            ' shows the message.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its idle state by running ClearForm and rethrowing any error with
    ''' context.
    ''' </summary>
    Public Sub BrowseState()
        Try
            Call ClearForm()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets every header field, empties both grids and reapplies the idle button states: Add and
    ''' Find per rights, Save and View off.
    ''' </summary>
    Public Sub ClearForm()
        Dim blnEnabled As Boolean = True
        Try

            ' Dates go back to the login date but unchecked, so BuildString adds no date filter
            ' until the user ticks them.
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = False
            dtpRefDate.Value = gStrLoginDate
            dtpRefDate.Checked = False

            txtDocNo.Clear()
            txtRefNo.Clear()
            txtRemark.Clear()

            ' STN items are removed entirely because they belong to the previously chosen
            ' location; the other combos keep their items and only lose the selection.
            cmbSTNno.Items.Clear()
            cmbProduct.SelectedIndex = -1
            cmbReason.SelectedIndex = -1
            cmbToLoc.SelectedIndex = -1
            cmbToLoc.Text = ""
            cmbReason.Text = ""
            cmbSTNno.SelectedIndex = -1
            cmbSTNno.Text = ""

            txtInformation.Clear()
            dgDetails.Rows.Clear()
            dgView.DataSource = Nothing

            cmdAdd.Enabled = blnEnabled And mblnCanAdd
            cmdFind.Enabled = blnEnabled And mblnCanFind
            CmdSave.Enabled = False
            cmdFind.Enabled = blnEnabled And mblnCanFind
            cmdView.Enabled = False
            ' Reason is re-enabled only in "L"; in "R" it stays disabled as Load left it.
            If (TranType = "L") Then
                cmbReason.Enabled = True
            End If
            _strMode = ""

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the detail grid columns by name; every other method reads and writes cells by these
    ''' names, so renaming one here means renaming it in cmdView_Click, dgView_DoubleClick and
    ''' AddGrdToDataset. The hidden columns carry DOC_ID, PROD_ID, CN_ID, DOC_NO, ACC_ID and
    ''' REASON_ID back to the service.
    ''' </summary>
    Private Sub flxSettingLoad()

        With dgDetails
            .Columns.Add("DOC_ID", "DOC_ID")
            ' Hidden key columns are also shrunk to their minimum width.
            .Columns("DOC_ID").Width = .Columns("DOC_ID").MinimumWidth
            .Columns("DOC_ID").Visible = False
            .Columns("DOC_ID").ReadOnly = True

            .Columns.Add("USER_DOC_NO", "Document No.")
            .Columns("USER_DOC_NO").Width = 70
            .Columns("USER_DOC_NO").ReadOnly = True

            .Columns.Add("DOC_DATE", "Document Date")
            .Columns("DOC_DATE").Width = 80
            .Columns("DOC_DATE").ReadOnly = True

            .Columns.Add("ACC_CODE", "Customer Code")
            .Columns("ACC_CODE").Width = 80
            .Columns("ACC_CODE").ReadOnly = True

            .Columns.Add("ACC_NAME", "Customer Name")
            .Columns("ACC_NAME").Width = 150
            .Columns("ACC_NAME").ReadOnly = True


            .Columns.Add("PROD_ID", "PROD_ID")
            .Columns("PROD_ID").Width = .Columns("PROD_ID").MinimumWidth
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_ID").ReadOnly = True


            .Columns.Add("PROD_CODE", "Product Code")
            .Columns("PROD_CODE").Width = 100
            .Columns("PROD_CODE").ReadOnly = True

            .Columns.Add("PROD_NAME", "Product Name")
            .Columns("PROD_NAME").Width = 200
            .Columns("PROD_NAME").ReadOnly = True

            .Columns.Add("BATCH_ID", "Batch Id")
            .Columns("BATCH_ID").Width = 80
            .Columns("BATCH_ID").ReadOnly = True

            .Columns.Add("AVL_QTY", "STN Qty")
            .Columns("AVL_QTY").Width = 60
            .Columns("AVL_QTY").ReadOnly = True

            .Columns("AVL_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("AVL_QTY").HeaderText = "STN Qty"

            .Columns.Add("CN_ID", "CN_ID")
            .Columns("CN_ID").Width = .Columns("CN_ID").MinimumWidth
            .Columns("CN_ID").Visible = False
            .Columns("CN_ID").ReadOnly = True

            .Columns.Add("DOC_NO", "Doc. no.")
            .Columns("DOC_NO").Width = .Columns("DOC_NO").MinimumWidth
            .Columns("DOC_NO").Visible = False
            .Columns("DOC_NO").ReadOnly = True

            .Columns.Add("ACC_ID", "ACC_ID")
            .Columns("ACC_ID").Width = .Columns("ACC_ID").MinimumWidth
            .Columns("ACC_ID").Visible = False
            .Columns("ACC_ID").ReadOnly = True

            ' REC_QTY is the one column not set read-only here; it is visible only in "R", where
            ' cmdView_Click also explicitly unlocks it for editing.
            Dim txtCol As New DataGridViewTextBoxColumn()
            Const strNewCol As String = "REC_QTY"
            .Columns.Add(txtCol)
            txtCol.Name = strNewCol
            .Columns("REC_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            txtCol.HeaderText = "Rec Qty"
            txtCol.Width = 60
            If TranType = "R" Then
                .Columns(strNewCol).Visible = True
            Else
                .Columns(strNewCol).Visible = False
            End If


            .Columns.Add("REASON_ID", "REASON_ID")
            .Columns("REASON_ID").Width = .Columns("REASON_ID").MinimumWidth
            .Columns("REASON_ID").Visible = False
            .Columns("REASON_ID").ReadOnly = True

        End With

    End Sub

    ''' <summary>
    ''' Loads candidate lines from the service into dgDetails: in "L" by the reason's col2 with a
    ''' "%" argument, in "R" by the reason's col2 and the chosen STN's col3.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim ds As DataSet
        Dim WIssue As WsNonSaleableSTN.WsNonSaleableSTN
        Try
            If TranType = "R" Then
                If cmbSTNno.SelectedItem Is Nothing Then
                    MsgBox("Please select STN Number", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If

            ' A reason is demanded only in "L"; in "R" the STN check above is the only guard here.
            If cmbReason.SelectedItem Is Nothing And TranType = "L" Then
                MsgBox("Please select Issue From", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If


            ' The grid is emptied before the call, so a failed or empty result leaves no stale
            ' lines behind.
            dgDetails.Rows.Clear()

            WIssue = New WsNonSaleableSTN.WsNonSaleableSTN
            ds = New DataSet
            Me.Cursor = Cursors.AppStarting
            If TranType = "L" Then
                ds = WIssue.cmdView_Click(gStrLocCode _
                                            , gStrCompCode _
                                            , gStrLOBCode _
                                            , "%" _
                                            , cmbReason.SelectedItem.col2)
            ElseIf TranType = "R" Then
                ds = WIssue.GetSTNDetails(gStrLOBCode, gStrCompCode, gStrLocCode, cmbReason.SelectedItem.col2, cmbSTNno.SelectedItem.col3)
            End If
            If ds.Tables(0).Rows.Count > 0 Then
                For I As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    dgDetails.Rows.Add()
                    dgDetails.Rows(I).Cells("DOC_ID").Value = ds.Tables(0).Rows(I).Item("DOC_ID")
                    dgDetails.Rows(I).Cells("PROD_ID").Value = ds.Tables(0).Rows(I).Item("PROD_ID")
                    dgDetails.Rows(I).Cells("PROD_CODE").Value = ds.Tables(0).Rows(I).Item("PROD_CODE")
                    dgDetails.Rows(I).Cells("PROD_NAME").Value = ds.Tables(0).Rows(I).Item("PROD_NAME")
                    dgDetails.Rows(I).Cells("BATCH_ID").Value = ds.Tables(0).Rows(I).Item("BATCH_ID")
                    dgDetails.Rows(I).Cells("AVL_QTY").Value = ds.Tables(0).Rows(I).Item("AVLQTY")
                    dgDetails.Rows(I).Cells("ACC_CODE").Value = ds.Tables(0).Rows(I).Item("ACC_CODE")
                    dgDetails.Rows(I).Cells("ACC_NAME").Value = ds.Tables(0).Rows(I).Item("ACC_NAME")
                    dgDetails.Rows(I).Cells("CN_ID").Value = ds.Tables(0).Rows(I).Item("CN_ID")
                    ' DOC_DATE is stored in the grid as dd/MM/yyyy text, not as a date value.
                    dgDetails.Rows(I).Cells("DOC_DATE").Value = Format((ds.Tables(0).Rows(I).Item("DOC_DATE")), "dd/MM/yyyy")
                    dgDetails.Rows(I).Cells("DOC_NO").Value = ds.Tables(0).Rows(I).Item("DOC_NO")
                    dgDetails.Rows(I).Cells("USER_DOC_NO").Value = ds.Tables(0).Rows(I).Item("USER_DOC_NO")
                    dgDetails.Rows(I).Cells("ACC_ID").Value = ds.Tables(0).Rows(I).Item("ACC_ID")
                    ' Received quantity starts equal to the sent AVLQTY, so an untouched line is
                    ' saved as fully received.
                    dgDetails.Rows(I).Cells("REC_QTY").Value = ds.Tables(0).Rows(I).Item("AVLQTY")
                    dgDetails.Rows(I).Cells("REASON_ID").Value = ds.Tables(0).Rows(I).Item("REASON_ID")
                    ' In "R" every line is marked by putting True in the first cell, which is the
                    ' test ValidateData and AddGrdToDataset use to pick the rows to save.
                    If TranType = "R" Then
                        dgDetails.Rows(I).Cells(0).Value = True
                    End If

                Next
            Else
                dgDetails.Rows.Clear()
            End If

            ' In "R" the received quantity becomes editable while the first column is locked, so
            ' the user cannot unmark loaded lines.
            If TranType = "R" Then
                dgDetails.Columns("REC_QTY").ReadOnly = False
                dgDetails.Columns(0).ReadOnly = True

            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset here too, because the normal reset above is skipped when an
            ' exception is thrown.
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Starts a new entry after checking rights, the HDOF location block and the service's
    ''' document-date check.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim blnEnabled As Boolean = True
        Dim DocDate As DateTime
        Dim objMiscelleanous As New BusServices.bsMiscelleanous
        Dim Util As New Utilities.Utilities

        ' The button's enabled state is checked as well because the Ctrl+A shortcut reaches this
        ' handler even while the button is disabled.
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub
        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If

        Dim strTemp As String
        Try
            Me.Cursor = Cursors.WaitCursor
            ' CheckDocDate returns an empty string when the login date is acceptable; any other
            ' text is shown followed by DocDate in UI format, and no entry is started.
            strTemp = objMiscelleanous.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, DocDate, gStrLOBCode)
            If strTemp <> "" Then
                Me.Cursor = Cursors.Arrow
                MsgBox(strTemp + "" + Util.DateInUIFormat(DocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If

            ' ClearForm runs first and the new-entry state is applied after it, otherwise its
            ' Save-off rule would undo the enabling below.
            ClearForm()
            txtDocNo.Text = "New"
            dtpDocDate.Value = gStrLoginDate
            dtpRefDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            CmdSave.Enabled = blnEnabled And mblnCanSave
            cmdView.Enabled = True
            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            ' Selects the first reason; in "L" that is the only entry, "Non Saleable".
            cmbReason.SelectedIndex = 0
            txtRefNo.Focus()
            _strMode = "ADD"

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub dgDetails_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellClick

    End Sub

    Private Sub dgDetails_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellEndEdit

    End Sub

    Private Sub dgDetails_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellValueChanged
        Try

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' The grid reuses its editing control, so the digit filter is removed before it is added
    ''' again, keeping it attached once; only the REC_QTY editor gets the filter.
    ''' </summary>
    Private Sub dgDetails_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgDetails.EditingControlShowing
        Dim tb As TextBox

        Dim intQtyCol As Integer
        Try

            intQtyCol = dgDetails.Columns.Item("REC_QTY").Index
            If dgDetails.CurrentCell.ColumnIndex = intQtyCol Then
                tb = CType(e.Control, TextBox)
                'Add a keypress handler to it.
                RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
                AddHandler tb.KeyPress, AddressOf TextBox_KeyPress
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Decimal points and minus signs are blocked too, so typed received quantities are whole
    ''' non-negative numbers.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Here, check that the character pressed is a digit.
        'Backspace is let through so the control can delete the character;
        'everything else is ignored.
        If ("0123456789".IndexOf(e.KeyChar) = -1) And (Asc(e.KeyChar) <> System.Windows.Forms.Keys.Back) Then
            e.Handled = True    'swallow the keypress

        End If
    End Sub

    Private Sub dgDetails_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgDetails.KeyPress
        Try

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved input without confirmation; the Ctrl+R shortcut also lands here.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearForm()
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Confirms, validates, packs the marked lines and posts them through Insert for "L" or
    ''' InsertSTNs for "R", then clears the form only when the reply reports success.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            ' Both the rights flag and the enabled state are checked because Ctrl+S calls this
            ' handler directly.
            If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub

            ' Save is refused silently whenever Main.isSystemDateFormatDDMMYYYY reports False.
            If Main.isSystemDateFormatDDMMYYYY(False) = False Then Exit Sub

            Dim ws As New WsNonSaleableSTN.WsNonSaleableSTN
            Dim strMessage As String
            Try
                Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                    Case MsgBoxResult.No
                        Exit Sub
                    Case MsgBoxResult.Yes
                        Me.Cursor = Cursors.WaitCursor

                        ' Validation runs only after the user says Yes; a failure restores the
                        ' cursor and leaves all input in place.
                        If Not ValidateData() Then
                            Me.Cursor = Cursors.Arrow
                            Exit Sub
                        End If
                        Dim ds As New DataSet
                        Dim strXCN, strReason As String
                        ' For TranType "I" the literal text "NULL" is sent as the location; every
                        ' other mode sends the selected location's col2.
                        If TranType = "I" Then
                            strXCN = "NULL"
                        Else
                            strXCN = cmbToLoc.SelectedItem.col2
                        End If

                        ' Builds the two-table DataSet from the marked grid rows; see
                        ' AddGrdToDataset for what each table holds.
                        ds = AddGrdToDataset()
                        strReason = cmbReason.SelectedItem.col2

                        If TranType = "L" Then
                            ' The reference number is sent trimmed, or empty; an unchecked
                            ' reference date sends the fixed date 01/01/1899.
                            strMessage = ws.Insert(gStrCompCode, gStrLOBCode, gStrLocCode, gStrLOBYear, gStrLoginDate, _
                            txtRemark.Text.Trim, gstrUserId, 0, IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), _
                            IIf(dtpRefDate.Checked, dtpRefDate.Value, CDate("01/01/1899")), ds, strReason, strXCN)
                        ElseIf TranType = "R" Then
                            ' Same arguments as Insert, plus the chosen STN's col3 at the end.
                            strMessage = ws.InsertSTNs(gStrCompCode, gStrLOBCode, gStrLocCode, gStrLOBYear, gStrLoginDate, _
                            txtRemark.Text.Trim, gstrUserId, 0, IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), _
                            IIf(dtpRefDate.Checked, dtpRefDate.Value, CDate("01/01/1899")), ds, strReason, strXCN, cmbSTNno.SelectedItem.col3)
                        End If

                        MsgBox(strMessage)
                        ' Success is recognised only by the literal, case-sensitive substring
                        ' "Sucessfully" in the reply; any other reply shows a failure box and
                        ' keeps the input for correction.
                        If strMessage.Contains("Sucessfully") Then
                            Call ClearForm()
                        Else
                            MsgBox("Fail to Save Records", MsgBoxStyle.Information, "Message")
                            txtInformation.Text = strMessage
                        End If
                        ds = Nothing

                End Select
                Me.Cursor = Cursors.Arrow
            Catch ex As Exception
                Me.Cursor = Cursors.Arrow
                txtInformation.Text = ex.Message
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            End Try
            ws = Nothing

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every check for the current mode passes; each failing check shows a
    ''' message, focuses the field where one applies and exits with the default False. Order:
    ''' reason, location, then for "R" the STN, reference number and reference date, then at least
    ''' one marked row, then remarks.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim ws As New WsNonSaleableSTN.WsNonSaleableSTN
        Dim dsTemp As New DataSet
        Dim ueRateCheck As System.Windows.Forms.DataGridViewCheckBoxCell
        Dim blnDataReturn, blnvalid As Boolean

        blnvalid = False
        If cmbReason.SelectedItem Is Nothing Then
            MsgBox("Please Select Issue From", MsgBoxStyle.Information, "Message")
            Exit Function
        End If
        If TranType = "L" Then
            If cmbToLoc.SelectedItem Is Nothing Then
                MsgBox("Please Select To Location", MsgBoxStyle.Information, "Message")
                cmbToLoc.Focus()
                Exit Function
            End If
            Dim introw As Integer

            If TranType = "L" Then
                For introw = 0 To dgDetails.Rows.Count - 1
                    ' A row counts as marked when its first cell equals True; the loop stops at
                    ' the first such row.
                    If dgDetails.Rows(introw).Cells(0).Value = CBool(True) Then
                        blnDataReturn = True
                        Exit For
                    End If
                Next
                If Not blnDataReturn Then
                    MsgBox("Please enter scrap qty for atleast one product", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If
        ElseIf TranType = "R" Then
            If cmbToLoc.SelectedItem Is Nothing Then
                MsgBox("Please Select From Location", MsgBoxStyle.Information, "Message")
                cmbToLoc.Focus()
                Exit Function
            End If
            If cmbSTNno.SelectedItem Is Nothing Then
                MsgBox("Please Select STN Number", MsgBoxStyle.Information, "Message")
                cmbSTNno.Focus()
                Exit Function
            End If
            ' Only "R" requires the reference number and reference date.
            If Trim(txtRefNo.Text) = "" Then
                MsgBox("Please Enter Reference Number", MsgBoxStyle.Information, "Message")
                txtRefNo.Focus()
                Exit Function
            End If
            If Not (dtpRefDate.Checked) Then
                MsgBox("Please Enter Reference Date", MsgBoxStyle.Information, "Message")
                dtpRefDate.Focus()
                Exit Function
            End If
            Dim introw As Integer
            For introw = 0 To dgDetails.Rows.Count - 1
                If dgDetails.Rows(introw).Cells(0).Value = CBool(True) Then
                    blnDataReturn = True
                    Exit For
                End If
            Next
            If Not blnDataReturn Then
                MsgBox("Please enter Received qty for atleast one product", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If


        ' Remarks must be non-empty; text made only of spaces passes here and is then trimmed to
        ' empty when saved.
        If txtRemark.Text = "" Then
            MsgBox("Please enter remarks", MsgBoxStyle.Information, "Message")
            txtRemark.Focus()
            Exit Function
        End If


        blnvalid = True

        Return blnvalid
    End Function

    ''' <summary>
    ''' Builds table 0, one row per product and batch with quantities summed, and table 1, one row
    ''' per grid line; both take only rows whose first cell is True and whose AVL_QTY is non-zero.
    ''' All columns are strings, so summed values are written back as text.
    ''' </summary>
    Public Function AddGrdToDataset() As DataSet
        Dim dtbHdr As New DataTable
        Dim dtbDetail As New DataTable
        Dim dsTemp As New DataSet

        Try

            With dtbDetail.Columns
                .Add("DOC_ID", System.Type.GetType("System.String"))
                .Add("Prod_ID", System.Type.GetType("System.String"))
                .Add("Batch_ID", System.Type.GetType("System.String"))
                .Add("ScrapQty", System.Type.GetType("System.String"))
                .Add("RecQty", System.Type.GetType("System.String"))
                .Add("CN_ID", System.Type.GetType("System.String"))
                .Add("REASON_ID", System.Type.GetType("System.String"))
            End With

            With dtbHdr.Columns
                .Add("Prod_ID", System.Type.GetType("System.String"))
                .Add("Batch_ID", System.Type.GetType("System.String"))
                .Add("ScrapQty", System.Type.GetType("System.String"))
                .Add("RecQty", System.Type.GetType("System.String"))
                .Add("REASON_ID", System.Type.GetType("System.String"))
            End With

            dsTemp.Tables.Add(dtbHdr)
            dsTemp.Tables.Add(dtbDetail)
            Dim dRow, drHdr As DataRow
            Dim ueRateCheck As System.Windows.Forms.DataGridViewCheckBoxCell
            Dim blnDataReturn As Boolean
            ' Example: two marked lines for product P and batch B with AVL_QTY 5 and 3 and REC_QTY
            ' 5 and 2 give one table 0 row with ScrapQty 8 and RecQty 7.
            For intNoOfEntries As Integer = 0 To dgDetails.RowCount - 1
                With dgDetails
                    ueRateCheck = dgDetails.Rows(intNoOfEntries).Cells(0)
                    blnDataReturn = False
                    If Val(.Rows(intNoOfEntries).Cells("AVL_QTY").Value) <> 0 And ueRateCheck.Value = CBool(True) Then
                        If dsTemp.Tables(0).Rows.Count > 0 Then
                            ' Scans every summary row: a matching product and batch adds this
                            ' line's quantities, and no match appends a new row, so each pair
                            ' appears only once.
                            For FindStock As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1
                                If dsTemp.Tables(0).Rows(FindStock).Item("PROD_ID") = .Rows(intNoOfEntries).Cells("PROD_ID").Value And _
                                dsTemp.Tables(0).Rows(FindStock).Item("BATCH_ID") = .Rows(intNoOfEntries).Cells("BATCH_ID").Value Then
                                    ' The stored text is turned into a number by adding it to Val
                                    ' of the cell, and the sum is stored back as text, so "5" plus
                                    ' 2 becomes "7".
                                    dsTemp.Tables(0).Rows(FindStock).Item("RecQty") = dsTemp.Tables(0).Rows(FindStock).Item("RecQty") + Val(.Rows(intNoOfEntries).Cells("Rec_Qty").Value)
                                    dsTemp.Tables(0).Rows(FindStock).Item("ScrapQty") = dsTemp.Tables(0).Rows(FindStock).Item("ScrapQty") + Val(.Rows(intNoOfEntries).Cells("AVL_QTY").Value)
                                    blnDataReturn = True
                                Else

                                End If
                            Next
                            If blnDataReturn = False Then
                                drHdr = dsTemp.Tables(0).NewRow
                                drHdr.Item("Prod_Id") = .Rows(intNoOfEntries).Cells("PROD_ID").Value
                                drHdr.Item("Batch_ID") = .Rows(intNoOfEntries).Cells("BATCH_ID").Value
                                drHdr.Item("ScrapQty") = .Rows(intNoOfEntries).Cells("AVL_QTY").Value
                                drHdr.Item("RecQty") = .Rows(intNoOfEntries).Cells("Rec_Qty").Value
                                drHdr.Item("REASON_ID") = .Rows(intNoOfEntries).Cells("REASON_ID").Value
                                dsTemp.Tables(0).Rows.Add(drHdr)
                            End If
                        Else
                            ' First qualifying line: table 0 is still empty, so the row is added
                            ' without searching.
                            drHdr = dsTemp.Tables(0).NewRow
                            drHdr.Item("Prod_Id") = .Rows(intNoOfEntries).Cells("PROD_ID").Value
                            drHdr.Item("Batch_ID") = .Rows(intNoOfEntries).Cells("BATCH_ID").Value
                            drHdr.Item("ScrapQty") = .Rows(intNoOfEntries).Cells("AVL_QTY").Value
                            drHdr.Item("RecQty") = .Rows(intNoOfEntries).Cells("Rec_Qty").Value
                            drHdr.Item("REASON_ID") = .Rows(intNoOfEntries).Cells("REASON_ID").Value
                            dsTemp.Tables(0).Rows.Add(drHdr)
                        End If

                    End If
                End With
            Next

            ' Second pass keeps each line separately with its DOC_ID and CN_ID, using the same
            ' selection test as the first pass.
            For intNoOfEntries As Integer = 0 To dgDetails.RowCount - 1
                With dgDetails
                    ueRateCheck = dgDetails.Rows(intNoOfEntries).Cells(0)
                    If Val(.Rows(intNoOfEntries).Cells("AVL_QTY").Value) <> 0 And ueRateCheck.Value = CBool(True) Then
                        dRow = dsTemp.Tables(1).NewRow
                        dRow.Item("DOC_ID") = .Rows(intNoOfEntries).Cells("DOC_ID").Value
                        dRow.Item("CN_ID") = .Rows(intNoOfEntries).Cells("CN_ID").Value
                        dRow.Item("Prod_Id") = .Rows(intNoOfEntries).Cells("PROD_ID").Value
                        dRow.Item("Batch_ID") = .Rows(intNoOfEntries).Cells("BATCH_ID").Value
                        dRow.Item("ScrapQty") = .Rows(intNoOfEntries).Cells("AVL_QTY").Value
                        dRow.Item("RecQty") = .Rows(intNoOfEntries).Cells("REC_QTY").Value
                        dRow.Item("REASON_ID") = .Rows(intNoOfEntries).Cells("REASON_ID").Value
                        dsTemp.Tables(1).Rows.Add(dRow)
                    End If
                End With

            Next

            Return dsTemp

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Returns zero or more " AND ..." clauses for the find query, one per filled header field, and
    ''' an empty string when none are filled. Text values have single quotes doubled and dates are
    ''' written MM/dd/yyyy; for example, a doc no of O'B yields " AND   [USER_DOC_NO]= 'O''B'".
    ''' </summary>
    Private Function BuildString() As String
        Dim WhrStr As String = ""
        Dim util As New Utilities.Utilities
        If txtDocNo.Text <> "" Then
            WhrStr = WhrStr + " AND   [USER_DOC_NO]= " + "'" + Trim(txtDocNo.Text).Replace("'", "''") + "'"
        End If
        If dtpDocDate.Checked Then
            WhrStr = WhrStr + " AND   SndDocument.[DOC_DATE]= " + "'" + dtpDocDate.Value.ToString("MM/dd/yyyy") + "'"
        End If

        If txtRefNo.Text <> "" Then
            WhrStr = WhrStr + " AND   [REF_NO]= " + "'" + Trim(txtRefNo.Text).Replace("'", "''") + "'"
        End If
        If dtpRefDate.Checked Then
            WhrStr = WhrStr + " AND   [REF_DATE]= " + "'" + dtpRefDate.Value.ToString("MM/dd/yyyy") + "'"
        End If

        ' The selected reason's col2 is matched against Storage_id.
        If Not cmbReason.SelectedItem Is Nothing Then
            WhrStr = WhrStr + " AND Storage_id=" + "'" + cmbReason.SelectedItem.col2 + "'"
        End If
        Return WhrStr
    End Function

    ''' <summary>
    ''' Runs the find with the header fields as filter, then shows the matches on the view tab.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        If Not mblnCanFind Or Not cmdFind.Enabled Then Exit Sub
        Dim ds As New DataSet
        Dim ws As New WsNonSaleableSTN.WsNonSaleableSTN

        Try
            _strMode = "FIND"
            Dim strWhr As String = ""
            ' BuildString runs before the ClearForm below, so the filter uses the values the user
            ' typed before they are wiped.
            ds = ws.cmdFind_Click(gStrLOBCode, gStrCompCode, gStrLocCode, strWhr, BuildString(), TranType)

            Call ClearForm()
            If ds.Tables(0).Rows.Count > 0 Then
                ' Results are bound to dgView and the view tab is shown; the key columns are
                ' hidden but stay readable by dgView_DoubleClick.
                dgView.DataSource = ds
                dgView.DataMember = ds.Tables(0).TableName
                tbMain.SelectedTab = tbView
                dgView.Columns("DOC_ID").Visible = False
                dgView.Columns("STORAGE_ID").Visible = False
                dgView.Columns("TO_LOC_ID").Visible = False

                dgView.Columns("LOC_NAME").Width = 250
                dgView.Columns("USER_DOC_NO").HeaderText = "Doc. No."
                dgView.Columns("DOC_DATE").HeaderText = "Doc. Date"
                dgView.Columns("REF_NO").HeaderText = "Ref. No."
                dgView.Columns("REF_DATE").HeaderText = "Ref. Date"
                dgView.Columns("REMARKS").HeaderText = "Remarks"
                dgView.Columns("LOC_NAME").HeaderText = "Send To Location"
                dgView.Columns("TO_LOC_ID").HeaderText = "Loc Id"
                dgView.Columns("REASON_NAME").HeaderText = "Issue From"
                ' In "R" the location column is relabelled and the STN columns are set, so the "R"
                ' result must contain STN_NO and STN_DATE.
                If (TranType = "R") Then
                    dgView.Columns("LOC_NAME").HeaderText = "From Location"
                    dgView.Columns("STN_NO").HeaderText = "STN No."
                    dgView.Columns("STN_DATE").HeaderText = "STN Date"
                    dgView.Columns("STN_DATE").Visible = False
                End If
            Else
                ' An empty result leaves the cleared form with a notice in the information box.
                txtInformation.Text = "No record present"
                dgView.DataSource = Nothing
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the chosen saved document: header fields come from the dgView row, lines from
    ''' GetDetails using its DOC_ID and STORAGE_ID, taken from table 0 when it has rows and
    ''' otherwise from table 1.
    ''' </summary>
    Private Sub dgView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.DoubleClick
        Dim ds As New DataSet
        Dim ws As New WsNonSaleableSTN.WsNonSaleableSTN
        Dim strDocId, strStorageId As String

        Try

            strDocId = dgView.Rows(dgView.CurrentRow.Index).Cells("DOC_ID").Value
            strStorageId = dgView.Rows(dgView.CurrentRow.Index).Cells("STORAGE_ID").Value
            ds = ws.GetDetails(gStrCompCode, gStrLOBCode, gStrLocCode, strDocId, strStorageId, TranType)
            txtDocNo.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("USER_DOC_NO").Value
            txtDocNo.Tag = strDocId
            dtpDocDate.Value = dgView.Rows(dgView.CurrentRow.Index).Cells("DOC_DATE").Value
            txtRefNo.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("REF_NO").Value
            If IsDBNull(dgView.Rows(dgView.CurrentRow.Index).Cells("REF_DATE").Value) Then
                dtpRefDate.Checked = False
            Else
                dtpRefDate.Checked = True
                dtpRefDate.Value = dgView.Rows(dgView.CurrentRow.Index).Cells("REF_DATE").Value
            End If
            txtRemark.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("REMARKS").Value
            ' The location selection is dropped and only its text is set from the row.
            cmbToLoc.SelectedIndex = -1
            cmbToLoc.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("LOC_NAME").Value
            cmbReason.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("REASON_NAME").Value
            If TranType = "R" Then
                cmbSTNno.Text = dgView.Rows(dgView.CurrentRow.Index).Cells("STN_NO").Value
            End If
            dgDetails.Rows.Clear()

            If ds.Tables(0).Rows.Count > 0 Then
                For I As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    dgDetails.Rows.Add()
                    dgDetails.Rows(I).Cells("DOC_ID").Value = ds.Tables(0).Rows(I).Item("DOC_ID")
                    dgDetails.Rows(I).Cells("PROD_ID").Value = ds.Tables(0).Rows(I).Item("PROD_ID")
                    dgDetails.Rows(I).Cells("PROD_CODE").Value = ds.Tables(0).Rows(I).Item("PROD_CODE")
                    dgDetails.Rows(I).Cells("PROD_NAME").Value = ds.Tables(0).Rows(I).Item("PROD_NAME")
                    dgDetails.Rows(I).Cells("BATCH_ID").Value = ds.Tables(0).Rows(I).Item("BATCH_ID")
                    dgDetails.Rows(I).Cells("ACC_CODE").Value = ds.Tables(0).Rows(I).Item("ACC_CODE")
                    dgDetails.Rows(I).Cells("ACC_NAME").Value = ds.Tables(0).Rows(I).Item("ACC_NAME")
                    dgDetails.Rows(I).Cells("CN_ID").Value = ds.Tables(0).Rows(I).Item("CN_ID")
                    dgDetails.Rows(I).Cells("DOC_DATE").Value = Format((ds.Tables(0).Rows(I).Item("DOC_DATE")), "dd/MM/yyyy")
                    dgDetails.Rows(I).Cells("DOC_NO").Value = ds.Tables(0).Rows(I).Item("DOC_NO")
                    dgDetails.Rows(I).Cells("USER_DOC_NO").Value = ds.Tables(0).Rows(I).Item("USER_DOC_NO")
                    dgDetails.Rows(I).Cells("ACC_ID").Value = ds.Tables(0).Rows(I).Item("ACC_ID")
                    ' Quantity columns depend on mode: "L" shows OUT_QTY, while "R" shows REF_QTY
                    ' as the sent quantity and IN_QTY as the received one.
                    If TranType = "L" Then
                        dgDetails.Rows(I).Cells("AVL_QTY").Value = ds.Tables(0).Rows(I).Item("OUT_QTY")
                    ElseIf TranType = "R" Then
                        dgDetails.Rows(I).Cells("AVL_QTY").Value = ds.Tables(0).Rows(I).Item("REF_QTY")
                        dgDetails.Rows(I).Cells("REC_QTY").Value = ds.Tables(0).Rows(I).Item("IN_QTY")
                    End If


                Next
            ElseIf ds.Tables(1).Rows.Count > 0 Then

                For I As Integer = 0 To ds.Tables(1).Rows.Count - 1
                    dgDetails.Rows.Add()
                    dgDetails.Rows(I).Cells("DOC_ID").Value = ds.Tables(1).Rows(I).Item("DOC_ID")
                    dgDetails.Rows(I).Cells("PROD_ID").Value = ds.Tables(1).Rows(I).Item("PROD_ID")
                    dgDetails.Rows(I).Cells("PROD_CODE").Value = ds.Tables(1).Rows(I).Item("PROD_CODE")
                    dgDetails.Rows(I).Cells("PROD_NAME").Value = ds.Tables(1).Rows(I).Item("PROD_NAME")
                    dgDetails.Rows(I).Cells("BATCH_ID").Value = ds.Tables(1).Rows(I).Item("BATCH_ID")
                    If TranType = "L" Then
                        dgDetails.Rows(I).Cells("AVL_QTY").Value = ds.Tables(1).Rows(I).Item("OUT_QTY")

                    ElseIf TranType = "R" Then
                        dgDetails.Rows(I).Cells("AVL_QTY").Value = ds.Tables(1).Rows(I).Item("REF_QTY")
                        dgDetails.Rows(I).Cells("REC_QTY").Value = ds.Tables(1).Rows(I).Item("IN_QTY")
                    End If
                    dgDetails.Rows(I).Cells("ACC_CODE").Value = ds.Tables(1).Rows(I).Item("ACC_CODE")
                    dgDetails.Rows(I).Cells("ACC_NAME").Value = ds.Tables(1).Rows(I).Item("ACC_NAME")
                    dgDetails.Rows(I).Cells("CN_ID").Value = ds.Tables(1).Rows(I).Item("CN_ID")
                    ' Table 1 lines carry no DOC_DATE, so that cell is left blank.
                    dgDetails.Rows(I).Cells("DOC_DATE").Value = ""
                    dgDetails.Rows(I).Cells("DOC_NO").Value = ds.Tables(1).Rows(I).Item("DOC_NO")
                    dgDetails.Rows(I).Cells("USER_DOC_NO").Value = ds.Tables(1).Rows(I).Item("USER_DOC_NO")
                    dgDetails.Rows(I).Cells("ACC_ID").Value = ds.Tables(1).Rows(I).Item("ACC_ID")


                Next
            Else
                dgDetails.Rows.Clear()
            End If
            tbMain.SelectedTab = tbDetails
            ' The document date is ticked, so a following Find would filter on it; Save stays
            ' disabled from the earlier Find.
            dtpDocDate.Checked = True

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' In "R" a new location makes the STN list, grid and reason stale, so all are reset;
    ''' cmbToLoc_Validated then reloads the STN list. Errors here are ignored.
    ''' </summary>
    Private Sub cmbToLoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbToLoc.SelectedIndexChanged
        Try
            If TranType = "R" Then
                cmbSTNno.Items.Clear()
                dgDetails.Rows.Clear()
                cmbSTNno.Text = ""
                cmbReason.SelectedIndex = -1
                cmbReason.Text = ""
            End If

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Once a location is confirmed in "R", loads its STN documents into cmbSTNno with four fields;
    ''' cmbSTNno_SelectedIndexChanged reads col2, while View and Save read col3.
    ''' </summary>
    Private Sub cmbToLoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbToLoc.Validated
        Dim ws As WsNonSaleableSTN.WsNonSaleableSTN
        Dim ds As DataSet
        Dim U As Utilities.Utilities
        Dim strTempField() As String

        Try
            If TranType = "R" Then
                If Not cmbToLoc.SelectedItem Is Nothing Then
                    ws = New WsNonSaleableSTN.WsNonSaleableSTN
                    ds = New DataSet
                    U = New Utilities.Utilities
                    ds = ws.GetSTNDocuments(gStrLOBCode, gStrCompCode, gStrLocCode, "", cmbToLoc.SelectedItem.col2, TranType)
                    cmbSTNno.ColumnNum = 4
                    cmbSTNno.ColumnWidth = "200;10;10;10"
                    cmbSTNno.DropDownWidth = "200"

                    If ds.Tables(0).Rows.Count > 0 Then
                        strTempField = {"USER_DOC_NO", "REASON_NAME", "DOC_ID", "REASON_ID"}
                        ' The whole DataSet is passed here, unlike the other fills in this form,
                        ' which pass a single table.
                        U.Fill_IBISCombo(cmbSTNno, ds, strTempField)

                    Else
                        cmbSTNno.Items.Clear()
                    End If

                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " + ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Choosing an STN shows its col2 as the reason text and empties the grid, so View must be
    ''' pressed again for that STN. Errors are ignored.
    ''' </summary>
    Private Sub cmbSTNno_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSTNno.SelectedIndexChanged
        Try
            If Not cmbSTNno.SelectedItem Is Nothing Then
                cmbReason.SelectedIndex = -1
                cmbReason.Text = cmbSTNno.SelectedItem.col2
            Else
                cmbReason.Text = ""
            End If
            dgDetails.Rows.Clear()

        Catch ex As Exception

        End Try
    End Sub
End Class
