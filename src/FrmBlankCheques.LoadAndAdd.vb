Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BusServices.bsEnquiry
Imports BusServices.bsMiscelleanous
Imports BusServices.bsBlankCheques
Imports Utilities.Utilities
Imports System.Math
Imports BusServices.bsFileTransfer
Imports DosPrinting
Imports System.Xml

Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

    Private Sub FrmBlankCheques_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Runs once when the form opens. Rights are applied first, then the parameter file is read,
    ''' because MainFgColName below depends on gstrIntransitCheques and on strChequeType, which the
    ''' caller must set before the form loads. Any exception, including one rethrown by FillCombo,
    ''' ends here in a critical message box.
    ''' </summary>
    Private Sub FrmBlankCheques_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objBlank As New BusServices.bsMiscelleanous
            ' The parameter file is looked up in the folder held in gstrFilePath_IbisParameter,
            ' keyed by the current company, LOB and location codes.
            Dim strFilename As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Fills the mblnCan* flags for strMnuItem; CmdAdd_Click and the save button state read
            ' them later.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, _
               mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            gstrChequeNoLength = CInt(Val(objBlank.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChequeNoLength", strFilename, "")))
            gstrIntransitCheques = objBlank.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIntransitCheques", strFilename, "")
            ' A stored length of 0 falls back to a 10-character limit on the cheque number box; a
            ' value such as 8 limits entry to 8 characters.
            If Val(gstrChequeNoLength) = 0 Then
                txtChqNo.MaxLength = 10
            Else
                txtChqNo.MaxLength = gstrChequeNoLength
            End If
            ' Combos are filled before the grid is laid out, so a data failure stops loading
            ' before any grid work.
            FillCombo()
            MainFgColName()
            ' Editors start hidden and are shown only by the add and enter-cell paths.
            SetControlsVisible(False)
            ' Keeps flxChequeDetails_EnterCell inert until an add begins.
            blnEnter_Cell = False
            StartupSate = 0
            ' With StartupSate set to 0 just above, BrowseState is the path taken; state 1 would
            ' open straight into add mode.
            If StartupSate = 0 Then
                BrowseState()
            End If
            If StartupSate = 1 Then
                CmdAdd_Click(sender, e)
            End If
            ' Seeds the pickers with the login date, and the expected date with two days after it.
            DtpChequeDate.Value = gStrLoginDate
            DtpExpDate.Value = DateAdd(DateInterval.Day, 2, gStrLoginDate)

            CmdCancel_Click(sender, e)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides every in-grid editor together. TxtRemarks is hidden even when BlnValue is
    ''' True; only CmdAdd_Click and flxChequeDetails_EnterCell show it.
    ''' </summary>
    Private Sub SetControlsVisible(ByVal BlnValue As Boolean)
        txtChqNo.Visible = BlnValue
        cmbBankName.Visible = BlnValue
        txtBankName.Visible = BlnValue
        txtBranchName.Visible = BlnValue
        txtAccountNo.Visible = BlnValue
        DtpChequeDate.Visible = BlnValue
        txtChequeAmount.Visible = BlnValue
        TxtRemarks.Visible = False
        DtpExpDate.Visible = BlnValue
        cmbLob.Visible = BlnValue
    End Sub
    ''' <summary>
    ''' Loads four combos from two datasets returned by bsBlankCheques. On failure it reports in
    ''' txtInformation and rethrows an ApplicationException carrying the message, the form's type
    ''' name and the failing method name, which the Load handler then shows.
    ''' </summary>
    Private Sub FillCombo()
        Dim strColumnName1() As String
        Dim strColumnName2() As String
        Dim strColumnName3() As String
        Dim strColumnName4() As String
        Try
            Dim objBlank As New BusServices.bsBlankCheques
            Dim DsCustomer As New DataSet
            Dim DsPayInSlip As New DataSet
            Dim objUtil As New Utilities.Utilities

            cmbAccountName.Text = ""
            cmbAccountName.Items.Clear()

            ' One customer dataset feeds both the name combo and the code combo, each with its own
            ' column order.
            DsCustomer = objBlank.GetCustomer(gStrLocCode, gStrCompCode)
            strColumnName2 = New String() {"ACC_NAME_CITY", "Acc_id", "ACC_CODE", "TAX_BASE"}
            objUtil.Fill_IBISCombo(cmbAccountName, DsCustomer, strColumnName2)

            strColumnName1 = New String() {"ACC_CODE", "Acc_id", "ACC_NAME_CITY", "TAX_BASE"}
            ' Sorting the default view and copying it with ToTable gives the code combo a table
            ' ordered by ACC_CODE, without touching the order used by the name combo.
            DsCustomer.Tables(0).DefaultView.Sort = "ACC_CODE"
            objUtil.Fill_IBISCombo(cmbAccountCode, DsCustomer.Tables(0).DefaultView.ToTable, strColumnName1)

            DsPayInSlip = objBlank.GetPayInSlip()
            ' Unused column slots are passed as empty strings so every call supplies a
            ' four-element array.
            strColumnName3 = New String() {"SlipName", "PayInSlipID", "", ""}
            objUtil.Fill_IBISCombo(cmbPayinslip, DsPayInSlip, strColumnName3)

            ' The second table of the pay-in slip dataset holds the division list; it is
            ' restricted to the current company and sorted by LOB_NAME before filling cmbLob,
            ' which sits over the Division column.
            DsPayInSlip.Tables(1).DefaultView.RowFilter = "COM_ID='" & gStrCompCode & "'"
            DsPayInSlip.Tables(1).DefaultView.Sort = "LOB_NAME"
            strColumnName4 = New String() {"LOB_NAME", "LOB_ID", "", ""}
            objUtil.Fill_IBISCombo(cmbLob, DsPayInSlip.Tables(1).DefaultView.ToTable, strColumnName4)

            objBlank = Nothing
            DsCustomer = Nothing
            DsPayInSlip = Nothing
            objUtil = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message

            Dim strMessage() As String
            strMessage = New String() {ex.Message, vbCrLf, TypeName(Me), ":", ex.TargetSite.Name}
            Throw New System.ApplicationException(String.Concat(strMessage))
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the 15 grid columns. A width of 0 hides a column, and the enter-cell and key
    ''' handlers test these widths to decide which editors to show, so this must run before any
    ''' editing. Layout: 1 Division, 2 Cheque No, 3 Cheque Date, 4 Expected Date, 5 Bank, 6 Branch,
    ''' 7 Amount, 12 PayInslip, 14 Status; 0, 8 to 11 and 13 are zero width.
    ''' </summary>
    Private Sub MainFgColName()
        With flxChequeDetails
            .Cols = 15
            .ColWidth(0) = 250
            .ColWidth(2) = 1200
            ' Cheque date and amount columns are visible only when strChequeType is P or T; any
            ' other value, including an unset one, hides them.
            If strChequeType = "P" Or strChequeType = "T" Then
                .ColWidth(3) = 1300
            ElseIf strChequeType = "D" Then
                .ColWidth(3) = 0
            Else
                .ColWidth(3) = 0
            End If

            .ColWidth(5) = 2500
            .ColWidth(6) = 2000
            If strChequeType = "P" Or strChequeType = "T" Then
                .ColWidth(7) = 1000
            ElseIf strChequeType = "D" Then
                .ColWidth(7) = 0
            Else
                .ColWidth(7) = 0
            End If

            .ColWidth(9) = 0
            .ColWidth(10) = 0
            .ColWidth(11) = 0
            .ColWidth(12) = 1200
            .ColWidth(8) = 0
            .ColWidth(13) = 0
            .ColWidth(14) = 500
            ' Column 0 ends at width 0, overriding the 250 set at the start.
            .ColWidth(0) = 0

            ' The gstrIntransitCheques parameter must be exactly the text TRUE, and the type must
            ' be P or T, for the Expected Date and Division columns to show; CmdAdd_Click uses the
            ' same test for their editors.
            If gstrIntransitCheques = "TRUE" And (strChequeType = "T" Or strChequeType = "P") Then
                .ColWidth(4) = 1300
                .ColWidth(1) = 1500
            Else
                .ColWidth(4) = 0
                .ColWidth(1) = 0
            End If

            ' In the MSFlexGrid alignment settings, 7 is right-centre, 1 is left-centre and 3 is
            ' centre-top, so cheque number and amount line up on the right.
            .ColAlignment(2) = 7
            .ColAlignment(3) = 1
            .ColAlignment(5) = 1
            .ColAlignment(6) = 1
            .ColAlignment(7) = 7
            .ColAlignment(8) = 1
            .ColAlignment(9) = 1
            .ColAlignment(10) = 1
            .ColAlignment(11) = 1
            .ColAlignment(12) = 1
            .ColAlignment(13) = 1
            .ColAlignment(14) = 3
            .ColAlignment(4) = 1

            ' Row 0 carries the headings, which is why row counts of 2 below mean one entry row.
            .TextMatrix(0, 3) = "Cheque Date"
            .TextMatrix(0, 2) = "Cheque No"
            .TextMatrix(0, 5) = "Bank Name"
            .TextMatrix(0, 6) = "Branch Name"
            .TextMatrix(0, 7) = "Chq Amount"
            .TextMatrix(0, 9) = "Used"
            .TextMatrix(0, 10) = "Doc Id"
            .TextMatrix(0, 11) = "PayInslip Id"
            .TextMatrix(0, 12) = "PayInslip"
            .TextMatrix(0, 8) = "Account No"
            .TextMatrix(0, 13) = "Remarks"
            .TextMatrix(0, 14) = "Status"
            .TextMatrix(0, 4) = "Expected Date"
            .TextMatrix(0, 1) = "Division"
        End With
    End Sub
   ''' <summary>
   ''' Resets entry fields and cuts the grid back to the heading row plus one empty row. Amount and
   ''' dates are reset only for types P and T, the types whose columns are visible.
   ''' </summary>
   Private Sub ClearControls()
        txtInformation.Text = ""
        cmbAccountName.Text = ""
        cmbPayinslip.Text = ""
        cmbLob.Text = ""
        txtAccountNo.Text = ""
        cmbBankName.Text = ""
        txtBranchName.Text = ""
        txtChqNo.Text = ""
        txtBankName.Text = ""
        If strChequeType = "P" Or strChequeType = "T" Then
            txtChequeAmount.Text = ""
            DtpChequeDate.Value = gStrLoginDate
            DtpExpDate.Value = DateAdd(DateInterval.Day, 2, gStrLoginDate)
        End If
        flxChequeDetails.Rows = 2
    End Sub
    ''' <summary>
    ''' Moves the editors onto the newly entered row. It does nothing unless blnEnter_Cell is True,
    ''' so it is idle before add and while the key handlers change rows. In UPDATE mode it only
    ''' hides the editors.
    ''' </summary>
    Private Sub flxChequeDetails_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxChequeDetails.EnterCell
        Try
            If _StrMode = "UPDATE" Then
                SetControlsVisible(False)
                Exit Sub
            End If
            If blnEnter_Cell Then
                With flxChequeDetails
                    ' Each editor is shown only where its column has a non-zero width from
                    ' MainFgColName.
                    If .ColWidth(3) > 0 Then
                        VerticallyAlignControlOnGrid(flxChequeDetails, 3, DtpChequeDate)
                        HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                        DtpChequeDate.Visible = True
                    End If

                    If .ColWidth(2) > 0 Then
                        VerticallyAlignControlOnGrid(flxChequeDetails, 2, txtChqNo)
                        HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                        txtChqNo.Visible = True
                    End If

                    ' chkNewBank chooses between picking an existing bank from cmbBankName and
                    ' typing a new one into txtBankName; both occupy column 5, so exactly one is
                    ' shown.
                    If chkNewBank.Checked = 0 Then
                        HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)
                        cmbBankName.Visible = True
                        txtBankName.Visible = False
                    Else
                        HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)
                        txtBankName.Visible = True
                        cmbBankName.Visible = False
                    End If


                    HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 6, txtBranchName)
                    txtBranchName.Visible = True
                    If .ColWidth(7) > 0 Then
                        HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 7, txtChequeAmount)
                        txtChequeAmount.Visible = True
                    End If
                    If .ColWidth(4) > 0 Then
                        VerticallyAlignControlOnGrid(flxChequeDetails, 4, DtpExpDate)
                        HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                        DtpExpDate.Visible = True
                    End If

                    If .ColWidth(1) > 0 Then
                        VerticallyAlignControlOnGrid(flxChequeDetails, 1, cmbLob)
                        HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                        cmbLob.Visible = True
                    End If

                    ' Remarks is always placed at column 13, whatever its width.
                    HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 13, TxtRemarks)
                    TxtRemarks.Visible = True
                    blnEnter_Cell = True
                End With
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry batch. It returns at once without the add right or when the button is
    ''' already disabled, so a repeated call from Load is ignored.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim Browse As Boolean = True
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ' The cursor is restored on both the success and the error path.
            Cursor = Cursors.AppStarting
            _StrMode = "ADD"
            ' The pay-in slip panel is shown, and the grid is moved and resized to make room for
            ' it.
            fraPayinSlip.Visible = True
            flxChequeDetails.Top = 80
            flxChequeDetails.Height = 442
            flxChequeDetails.Rows = 2
            VerticallyAlignControlOnGrid(flxChequeDetails, 2, txtChqNo)
            HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
            txtChqNo.Visible = True
            VerticallyAlignControlOnGrid(flxChequeDetails, 13, TxtRemarks)
            HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
            TxtRemarks.Visible = True

            HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
            VerticallyAlignControlOnGrid(flxChequeDetails, 7, txtChequeAmount)
            txtChequeAmount.Visible = flxChequeDetails.ColWidth(7) > 0

            HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
            VerticallyAlignControlOnGrid(flxChequeDetails, 6, txtBranchName)
            txtBranchName.Visible = True

            ' Both bank editors are placed on column 5 so that switching chkNewBank later only
            ' needs to flip visibility.
            HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
            VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)
            VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)
            HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)

            If chkNewBank.Checked = True Then
                txtBankName.Visible = True
            Else
                cmbBankName.Visible = True
            End If
            HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
            VerticallyAlignControlOnGrid(flxChequeDetails, 3, DtpChequeDate)
            ' Expected date and division editors follow the same rule as the widths of columns 4
            ' and 1 in MainFgColName.
            If gstrIntransitCheques = "TRUE" And (strChequeType = "T" Or strChequeType = "P") Then
                HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 4, DtpExpDate)
                DtpExpDate.Visible = True
                VerticallyAlignControlOnGrid(flxChequeDetails, 1, cmbLob)
                HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                cmbLob.Visible = True
            End If
            DtpChequeDate.Visible = flxChequeDetails.ColWidth(3) > 0
            ' Hides the PayInslip column while adding.
            flxChequeDetails.ColWidth(12) = 0
            ' ClearControls runs after the editors are placed and resets the grid to one entry
            ' row.
            ClearControls()
            ' Only after the rows are reset is enter-cell repositioning switched on.
            blnEnter_Cell = True
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            ' Browse is always True here, so Save depends only on the save right.
            CmdSave.Enabled = Browse And mblnCanSave
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            Cursor = Cursors.Default
            cmbAccountCode.Focus()
        Catch ex As Exception
            Cursor = Cursors.Default
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Swaps the bank editor when chkNewBank changes. In ADD mode both editors are first realigned
    ''' to the current row; in ADD or UPDATE the visible one is chosen; in any other mode nothing
    ''' changes.
    ''' </summary>
    Private Sub chkNewBank_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _StrMode = "ADD" Then
                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)
                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)
            End If
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                If chkNewBank.Checked = False Then
                    cmbBankName.Visible = True
                    txtBankName.Visible = False
                Else
                    cmbBankName.Visible = False
                    txtBankName.Visible = True
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves on to the cheque date if it is shown, otherwise to whichever bank editor is
    ''' visible.
    ''' </summary>
    Private Sub txtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtChqNo.KeyDown
        If e.KeyCode = Keys.Return Then
            If DtpChequeDate.Visible = True Then
                DtpChequeDate.Focus()
            ElseIf txtBankName.Visible = True Then
                txtBankName.Focus()
            Else
                cmbBankName.Focus()
            End If
        End If
    End Sub

    Private Sub DtpChequeDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChequeDate.KeyDown
        If e.KeyCode = Keys.Return Then
            If txtBankName.Visible = True Then
                txtBankName.Focus()
            Else
                cmbBankName.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on a typed bank name moves on to the branch box, which a new bank does not fill, and
    ''' the branch box's own Enter ends the row. The row-ending steps below (a new row appended when
    ''' the current row is the last, every editor realigned, focus on txtChqNo) are not reached.
    ''' </summary>
    Private Sub txtBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBankName.KeyDown
        Try
            If e.KeyCode = Keys.Return Then
                txtBranchName.Focus()
                Exit Sub
            End If
            If e.KeyCode = Keys.Return Then
                ' Switched off so that any enter-cell event raised by the row change below does
                ' not reposition the editors halfway through.
                blnEnter_Cell = False
                ' Only the last row grows the grid; with Rows 2 and Row 1 it becomes Rows 3 and
                ' Row 2. On an earlier row the editors stay on that row.
                If flxChequeDetails.Rows - 1 = flxChequeDetails.Row Then
                    flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                    flxChequeDetails.Row = flxChequeDetails.Rows - 1
                End If
                HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 2, txtChqNo)
                txtChqNo.Visible = True

                ' Each optional editor is shown or hidden by its column width, matching what the
                ' enter-cell handler would do.
                If flxChequeDetails.ColWidth(3) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 3, DtpChequeDate)
                    DtpChequeDate.Visible = True
                Else
                    DtpChequeDate.Visible = False
                End If
                If flxChequeDetails.ColWidth(4) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 4, DtpExpDate)
                    DtpExpDate.Visible = True
                Else
                    DtpExpDate.Visible = False
                End If
                If flxChequeDetails.ColWidth(1) > 0 Then
                    HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 1, cmbLob)
                    cmbLob.Visible = True
                Else
                    cmbLob.Visible = False
                End If
                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)

                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)

                If chkNewBank.Checked = True Then
                    txtBankName.Visible = True
                    cmbBankName.Visible = False
                Else
                    txtBankName.Visible = False
                    cmbBankName.Visible = True
                End If

                HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 6, txtBranchName)
                txtBranchName.Visible = True

                If flxChequeDetails.ColWidth(7) <> 0 Then
                    HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 7, txtChequeAmount)
                    txtChequeAmount.Visible = True
                Else
                    txtChequeAmount.Visible = False
                End If

                ' Remarks is realigned here but its visibility is left as it was.
                HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 13, TxtRemarks)

                ' Re-enabled once the editors are in place, so later cell entries move them again.
                blnEnter_Cell = True
                txtChqNo.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter in remarks goes to the amount box when that column is shown. Otherwise it ends the row
    ''' the same way as txtBranchName_KeyDown: add a row if on the last one, realign the editors, and
    ''' return to txtChqNo.
    ''' </summary>
    Private Sub txtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        Try
            If e.KeyCode = Keys.Return Then
                If txtChequeAmount.Visible = True Then
                    txtChequeAmount.Focus()
                Else
                    blnEnter_Cell = False
                    ' Same last-row test as in txtBankName_KeyDown: with Rows 3 and Row 2 the grid
                    ' grows to 4 rows and Row becomes 3.
                    If flxChequeDetails.Rows - 1 = flxChequeDetails.Row Then
                        flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                        flxChequeDetails.Row = flxChequeDetails.Rows - 1
                    End If
                    HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 2, txtChqNo)
                    txtChqNo.Visible = True

                    ' Unlike txtBankName_KeyDown, this path leaves cmbLob where it was.
                    If flxChequeDetails.ColWidth(3) <> 0 Then
                        HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 3, DtpChequeDate)
                        DtpChequeDate.Visible = True
                    Else
                        DtpChequeDate.Visible = False
                    End If
                    If flxChequeDetails.ColWidth(4) <> 0 Then
                        HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 4, DtpExpDate)
                        DtpExpDate.Visible = True
                    Else
                        DtpExpDate.Visible = False
                    End If
                    HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)
                    HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)

                    If chkNewBank.Checked = True Then
                        txtBankName.Visible = True
                        cmbBankName.Visible = False
                    Else
                        txtBankName.Visible = False
                        cmbBankName.Visible = True
                    End If

                    HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 6, txtBranchName)
                    txtBranchName.Visible = True


                    If flxChequeDetails.ColWidth(7) <> 0 Then
                        HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                        VerticallyAlignControlOnGrid(flxChequeDetails, 7, txtChequeAmount)
                        txtChequeAmount.Visible = True
                    Else
                        txtChequeAmount.Visible = False
                    End If
                    HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 13, TxtRemarks)

                    blnEnter_Cell = True
                    txtChqNo.Focus()
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


End Class
