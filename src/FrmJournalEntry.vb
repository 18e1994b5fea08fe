Imports System.IO

''' <summary>
''' Runs the journal voucher screen. On the Details tab one voucher is edited in FlxJournal, where
''' floating editors sit over the current row and write straight back into its cells: the team,
''' account name and account code combos, the debit and credit boxes, and an adjustment button. The
''' List tab shows vouchers found by number, date or date range. _strMode carries the screen state
''' between handlers: CmdAdd sets "ADD", CmdFind sets "FIND", and CmdCancel_Click clears it and
''' resets the buttons, the grid and the temporary files. Adjustments picked in the single FrmArap
''' dialog collect in DSArapData, keyed by account and team. On save, ValidateForm checks the
''' voucher, AddGrdToDataSet flattens the grid into line rows, and bsJournalEntry.InsertData stores
''' the voucher with its adjustments.
''' </summary>
Public Class FrmJournalEntry

    ''' <summary>
    ''' Menu item key that the caller sets before showing the form; Load passes it to
    ''' SetRightsAndlabels1 to work out the user's rights on this screen.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Rights flags filled in Load by SetRightsAndlabels1. Keyboard shortcuts call the click
    ''' handlers directly, so each handler tests both its right and its button's Enabled state.
    ''' mblnCanAdd also gates the totals recount in the debit and credit TextChanged handlers.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' gstrActiveCustomerInJV is parameter text; when it is "TRUE", the account combos load per
    ''' team instead of once at startup. _strMode is the screen state: "ADD" while entering, "FIND"
    ''' while browsing, and empty after cancel. EnterCell, OpenArapForm, cmdArap_LostFocus,
    ''' CmdSave_Click and ValidateForm all branch on it.
    ''' </summary>
    Dim gstrActiveCustomerInJV, _strMode As String
    ''' <summary>
    ''' Set True when entry starts and again after the adjustment dialog closes, and False while
    ''' OpenArapForm is running the dialog.
    ''' </summary>
    Dim blnIsInEnterCell As Boolean
    ''' <summary>
    ''' Parameter read in Load. When True, CmdAdd shows "&lt;New&gt;" in a read-only voucher number
    ''' and ValidateForm skips the missing-number and document-date checks. When False, the user
    ''' types the number and may change the date.
    ''' </summary>
    Dim gBlnSystemDocDate As Boolean
    ''' <summary>
    ''' Set to "JV" in Load and never changed; setBsProperties copies it into the JV object sent to
    ''' InsertData.
    ''' </summary>
    Dim gstrCallArapTrasaction As String
    ''' <summary>
    ''' Parameter text. When it is exactly "TRUE", OpenArapForm clears the amounts of a line left
    ''' without adjustments, and ValidateForm demands full credit adjustments on debited accounts
    ''' whose ID starts with "D".
    ''' </summary>
    Dim gstrAdjustmentMandatoryInJV As String

    ''' <summary>
    ''' One dialog instance for the life of the form. Its properties, such as ViewArap,
    ''' ViewTransactID, AccAmount and dstARAP, keep their values between calls. OpenArapForm
    ''' therefore overwrites only what each mode needs, and the account combos reset dstARAP to
    ''' Nothing whenever the account changes.
    ''' </summary>
    Dim FrmArap As New FrmArap
    ''' <summary>
    ''' Adjustment rows for the whole voucher, gathered into one table from each dialog run;
    ''' OpenArapForm replaces one account-and-team group at a time. CmdSave_Click passes it to
    ''' InsertData and then sets it to Nothing, and CmdCancel_Click creates a fresh empty DataSet,
    ''' so a cancel must follow every save.
    ''' </summary>
    Dim DSArapData As New DataSet

    ''' <summary>
    ''' Column numbers of flxJournalList. Column 0 is the fixed selector column, so numbering starts
    ''' at 1, and ListLastColumn only sizes the grid (Cols = 21) and stays hidden. Only DocumentNo
    ''' and DocumentDate get a visible width; the other columns carry data, such as the document ID
    ''' that a double-click reads back.
    ''' </summary>
    Private Enum EnumList
        DocumentNo = 1      'Column Constant for Journal List
        DocumentID          '= 2
        DocumentType        '= 3
        DocumentDate        '= 4
        SourceBookID        '= 5
        SourceBookName      '= 6
        Duedate             '= 7
        ReconciliationDate  '= 8
        CurrencyID          '= 9
        ExchangeRateValue   '= 10
        Remarks             '= 11
        IsRecurring         '= 12
        AbsolutePosition    '= 13
        EmployeeName        '= 14
        Location            '= 15
        Fromdate            '= 16
        Todate              '= 17
        EmployeeId          '= 18
        LocationID          '= 19
        ListLastColumn      '= 20
    End Enum

    ''' <summary>
    ''' Column numbers of FlxJournal, starting at 1 after the fixed column, so Cols becomes
    ''' LastColumn + 1 = 17. Amount is the debit and Deductions the credit. IDs live in zero-width
    ''' columns, and Arap holds the marker ("ARAP" or "Analysis") that decides how the adjustment
    ''' dialog opens. VerticallyAlignAllControlsonGrid uses the literal numbers 1, 4, 5, 8, 9 and
    ''' 13, so renumbering this list means changing those too.
    ''' </summary>
    Private Enum EnumGridColumns
        'Column Constant 
        lobcode = 1                     '= 1
        LOBID                           '= 2
        AccountShortName                '= 3
        AccountCode                     '= 4
        accountname                     '= 5
        AccountId                       '= 6
        Description                     '= 7
        Amount                          '= 8
        Deductions                      '= 9
        FCurrencyAmount                 '= 10
        FCurrencyDeductions             '= 11
        Arap                            '= 12
        ArapButton                      '= 13
        TranTransactID                  '= 14
        TranSeqID                       '= 15
        LastColumn                      '= 16

    End Enum

    Private Sub FrmJournalEntry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' The form has KeyPreview on, so it sees these keys before the focused control does. Character
    ''' codes 1, 19, 6 and 18 are what Windows Forms delivers for Ctrl+A, Ctrl+S, Ctrl+F and Ctrl+R,
    ''' mapped here to Add, Save, Find and Cancel.
    ''' </summary>
    Private Sub FrmJournalEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Startup order matters. Rights come first, then the three parameters, then the grid layout,
    ''' because sizing the editors later reads its column widths. The account and team lists follow,
    ''' and CmdCancel_Click runs last to put the screen in its idle state. Any exception skips the
    ''' rest of the setup and only shows a message.
    ''' </summary>
    Private Sub FrmJournalEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim objBOMiscelleanous As BusServices.bsMiscelleanous
        Dim dsJV As DataSet
        Dim ArrDD() As String
        Dim objUtility As Utilities.Utilities
        Try
            objBOMiscelleanous = New BusServices.bsMiscelleanous
            objBOJournalEntry = New BusServices.bsJournalEntry
            dsJV = New DataSet
            objUtility = New Utilities.Utilities

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanDelete, mblnCanPrint)

            ' Parameters are looked up by company, team and location in IbisParameters.xml under
            ' gstrFilePath_IbisParameter. gBlnSystemDocDate is True only when its text is TRUE in
            ' any case.
            gstrActiveCustomerInJV = objBOMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrActiveCustomerInJV", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            gBlnSystemDocDate = UCase(objBOMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gBlnSystemDocDate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            gstrAdjustmentMandatoryInJV = objBOMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAdjustmentMandatoryInJV", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

            Call MainFgColName()
            gstrCallArapTrasaction = "JV"
            Call GridControls(False)

            ' With the active-customer parameter on, the account combos stay empty here and
            ' CmbLob_SelectedIndexChanged fills them for the chosen team; otherwise all accounts
            ' are loaded once.
            If UCase(gstrActiveCustomerInJV) = "TRUE" Then
                'DO NOTHING 
            Else
                'ONLY GL ACCOUNT 
                Call FillAccounts()
            End If

            ' Team list for the company. The field array puts Lob_Name first and Lob_ID second,
            ' which CmbLob_SelectedIndexChanged reads back as COL1 and COL2 for the row's team
            ' name and LOBID cells.
            dsJV = objBOJournalEntry.GetLob(gStrCompCode, "Y", "N")
            ArrDD = New String() {"Lob_Name", "Lob_ID", "", ""}
            objUtility.Fill_IBISCombo(CmbLob, dsJV, ArrDD)

            ' Reuses the cancel handler to set the buttons from the rights, empty the grids and
            ' set the list dates to the login date.
            Call CmdCancel_Click(sender, e)

            objBOJournalEntry = Nothing
            dsJV = Nothing
            objUtility = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Loads both account combos from one query: the name combo in query order with the name first,
    ''' and the code combo from a copy sorted by ACC_CODE with the code first. The two field arrays
    ''' swap first and fourth place, which is why the name handler reads the code from col4 and the
    ''' code handler reads the name from col4. An empty or missing result leaves the combos empty.
    ''' </summary>
    Private Sub FillAccounts()
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim dsJV As DataSet
        Dim ArrDD() As String
        Dim ArrDc() As String
        Dim objUtility As Utilities.Utilities
        Try
            objBOJournalEntry = New BusServices.bsJournalEntry
            dsJV = New DataSet
            objUtility = New Utilities.Utilities

            cmbAccountName.Items.Clear()
            dsJV = objBOJournalEntry.GetAccounts(gStrCompCode, gStrLocCode, "", "3", "")
            If Not dsJV Is Nothing Then
                If dsJV.Tables(0).Rows.Count > 0 Then
                    ArrDD = New String() {"Acc_name", "Acc_ID", "Tax_Base", "ACC_CODE"}
                    ArrDc = New String() {"ACC_CODE", "Acc_ID", "Tax_Base", "Acc_name"}
                    objUtility.Fill_IBISCombo(cmbAccountName, dsJV, ArrDD)
                    ' Sorting the DefaultView and calling ToTable gives a sorted copy, so the name
                    ' combo keeps the query's own order.
                    dsJV.Tables(0).DefaultView.Sort = "ACC_CODE"
                    objUtility.Fill_IBISCombo(cmbAccountCode, dsJV.Tables(0).DefaultView.ToTable, ArrDc)
                End If
            End If
            objBOJournalEntry = Nothing
            dsJV = Nothing
            objUtility = Nothing
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lays out both grids. Widths are in twips, and a width of 0 hides a column that still stores
    ''' values, so IDs, foreign-currency figures and transaction keys ride along in each row unseen.
    ''' Alignment codes follow MSFlexGrid: 1 is left-center, 7 is right-center for amounts, and 3 is
    ''' center-top for the adjustment column. Header text of a hidden column only shows if its width
    ''' is later raised.
    ''' </summary>
    Private Sub MainFgColName()
        Dim intCtr As Integer
        Try
            With FlxJournal
                ' Column 0 is the 250-twip fixed column; LastColumn 16 plus 1 gives 17 columns,
                ' indices 0 to 16.
                .Cols = EnumGridColumns.LastColumn + 1
                .ColWidth(0) = 250
                .ColWidth(EnumGridColumns.LOBID) = 0
                .ColWidth(EnumGridColumns.lobcode) = 2500
                .ColWidth(EnumGridColumns.AccountCode) = 1600
                .ColWidth(EnumGridColumns.AccountShortName) = 0
                .ColWidth(EnumGridColumns.accountname) = 3500
                .ColWidth(EnumGridColumns.AccountId) = 0
                .ColWidth(EnumGridColumns.Description) = 0
                .ColWidth(EnumGridColumns.Amount) = 1600
                .ColWidth(EnumGridColumns.Deductions) = 1600
                .ColWidth(EnumGridColumns.FCurrencyAmount) = 0
                .ColWidth(EnumGridColumns.FCurrencyDeductions) = 0
                .ColWidth(EnumGridColumns.Arap) = 0
                .ColWidth(EnumGridColumns.ArapButton) = 900
                .ColWidth(EnumGridColumns.TranTransactID) = 0
                .ColWidth(EnumGridColumns.TranSeqID) = 0
                .ColWidth(EnumGridColumns.LastColumn) = 0

                .ColAlignment(EnumGridColumns.LOBID) = 1
                .ColAlignment(EnumGridColumns.lobcode) = 1
                .ColAlignment(EnumGridColumns.AccountCode) = 1
                .ColAlignment(EnumGridColumns.accountname) = 1
                .ColAlignment(EnumGridColumns.AccountShortName) = 1
                .ColAlignment(EnumGridColumns.AccountId) = 1
                .ColAlignment(EnumGridColumns.Description) = 1
                .ColAlignment(EnumGridColumns.Amount) = 7
                .ColAlignment(EnumGridColumns.Deductions) = 7
                .ColAlignment(EnumGridColumns.FCurrencyAmount) = 7
                .ColAlignment(EnumGridColumns.FCurrencyDeductions) = 7
                .ColAlignment(EnumGridColumns.Arap) = 7
                .ColAlignment(EnumGridColumns.ArapButton) = 3

                .TextMatrix(0, EnumGridColumns.LOBID) = "LobID"
                .TextMatrix(0, EnumGridColumns.lobcode) = "Team"
                .TextMatrix(0, EnumGridColumns.AccountCode) = "Account Code"
                .TextMatrix(0, EnumGridColumns.accountname) = "Account Name"
                .TextMatrix(0, EnumGridColumns.AccountShortName) = "Account Code"
                .TextMatrix(0, EnumGridColumns.AccountId) = "AccountID"
                .TextMatrix(0, EnumGridColumns.Description) = "Description"
                .TextMatrix(0, EnumGridColumns.Amount) = "Debit Amt"
                .TextMatrix(0, EnumGridColumns.Deductions) = "Credit Amt"
                .TextMatrix(0, EnumGridColumns.FCurrencyAmount) = "FCurrencyAmount"
                .TextMatrix(0, EnumGridColumns.FCurrencyDeductions) = "FCurrencyDeductions"
                .TextMatrix(0, EnumGridColumns.Arap) = ""
                .TextMatrix(0, EnumGridColumns.ArapButton) = "Adjustment"
            End With


            With flxJournalList
                ' ListLastColumn 20 plus 1 gives 21 columns, indices 0 to 20.
                .Cols = EnumList.ListLastColumn + 1

                .TextMatrix(0, EnumList.DocumentNo) = "V.No"
                .TextMatrix(0, EnumList.DocumentDate) = "Date"
                .TextMatrix(0, EnumList.SourceBookName) = "Journal"
                .TextMatrix(0, EnumList.EmployeeName) = "Employee Name"
                .TextMatrix(0, EnumList.Location) = "Location"
                .TextMatrix(0, EnumList.Fromdate) = "From Date"
                .TextMatrix(0, EnumList.Todate) = "To Date"
                .TextMatrix(0, EnumList.EmployeeId) = "EmployeeId"
                .ColWidth(0) = 250
                .ColWidth(EnumList.DocumentID) = 0
                .ColWidth(EnumList.DocumentNo) = 2000
                .ColWidth(EnumList.Duedate) = 0
                .ColWidth(EnumList.DocumentDate) = 2000
                .ColWidth(EnumList.ExchangeRateValue) = 0
                .ColWidth(EnumList.SourceBookID) = 0
                .ColWidth(EnumList.ReconciliationDate) = 0
                .ColWidth(EnumList.CurrencyID) = 0
                .ColWidth(EnumList.Remarks) = 0
                .ColWidth(EnumList.DocumentType) = 0
                .ColWidth(EnumList.SourceBookName) = 0
                .ColWidth(EnumList.AbsolutePosition) = 0
                .ColWidth(EnumList.IsRecurring) = 0
                .ColWidth(EnumList.ListLastColumn) = 0
                .ColWidth(EnumList.EmployeeName) = 0
                .ColWidth(EnumList.Location) = 0
                .ColWidth(EnumList.Fromdate) = 0
                .ColWidth(EnumList.Todate) = 0
                .ColWidth(EnumList.EmployeeId) = 0
                .ColWidth(EnumList.LocationID) = 0

                .ColAlignment(EnumList.DocumentNo) = 1
                .ColAlignment(EnumList.DocumentDate) = 1
                .ColAlignment(EnumList.SourceBookName) = 1
                .ColAlignment(EnumList.EmployeeName) = 1
                .ColAlignment(EnumList.Location) = 1
                .ColAlignment(EnumList.Fromdate) = 1
                .ColAlignment(EnumList.Todate) = 1

                ' Clears bold on every header cell. Setting Row and Col moves the current cell, so
                ' this leaves the selection on the last header cell.
                For intCtr = 0 To .Cols - 1
                    .Row = 0
                    .Col = intCtr
                    .CellFontBold = False
                Next
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides all six floating editors together. Elsewhere cmdArap alone is also made
    ''' visible, so the adjustments of a loaded voucher can be viewed.
    ''' </summary>
    Private Sub GridControls(ByVal sState As Boolean)
        With Me
            .CmbLob.Visible = sState
            .cmbAccountName.Visible = sState
            .cmbAccountCode.Visible = sState
            .txtAmount.Visible = sState
            .txtDeductions.Visible = sState
            .cmdArap.Visible = sState
        End With
    End Sub

    ''' <summary>
    ''' Empties the voucher header, the totals and both grids down to their header rows, and hides
    ''' the editors. The voucher number's Tag, which holds the loaded document ID, is cleared as
    ''' well. In active-customer mode the account combos are emptied because their contents belong
    ''' to the last chosen team.
    ''' </summary>
    Public Sub ClearForm()
        With Me
            .txtDocumentNumber.ReadOnly = False
            .DtpDocumentDate.Text = ""
            .txtDocumentNumber.Text = ""
            .txtDocumentNumber.Tag = ""
            .txtSubAmount.Text = ""
            .txtSubDeductions.Text = ""
            .txtRemarks.Text = ""
            ' Rows = 1 keeps only the header row; the column layout from MainFgColName is
            ' untouched.
            .FlxJournal.Rows = 1
            .flxJournalList.Rows = 1

            If gstrActiveCustomerInJV = "TRUE" Then
                .cmbAccountName.Items.Clear()
                .cmbAccountCode.Items.Clear()
            End If

        End With
        Call GridControls(False)
    End Sub


    ''' <summary>
    ''' Starts a new voucher. It checks the right and the button state, refuses location code
    ''' "HDOF", and asks bsOrderEntry.ValidateTransactDate whether entries are allowed on the login
    ''' date. A non-empty answer is shown with dtStartDate appended in UI format, and the add is
    ''' abandoned.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim objBOOrderEntry As BusServices.bsOrderEntry
        Dim objUtility As Utilities.Utilities
        Dim strValidate As String
        Dim dtStartDate As Date
        If (Not mblnCanAdd) Or (Not CmdAdd.Enabled) Then Exit Sub
        Try
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            Me.Cursor = Cursors.AppStarting
            _strMode = "ADD"
            objBOOrderEntry = New BusServices.bsOrderEntry
            objUtility = New Utilities.Utilities

            strValidate = objBOOrderEntry.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtStartDate, gStrLOBCode)
            If strValidate <> "" Then
                MsgBox(strValidate & "" & objUtility.DateInUIFormat(dtStartDate), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Error Message")
                Exit Sub
            End If

            objBOOrderEntry = Nothing
            objUtility = Nothing

            ' AddState clears the form and sizes the editors before the header setup below, so
            ' ClearForm undoes nothing set here.
            Call AddState()
            txtInformation.Text = "Adding New JV"
            blnIsInEnterCell = True
            ssTabMain.SelectedTab = ssTabDetails
            Me.Cursor = Cursors.AppStarting
            ' The date is first fixed at the login date; the branch below unlocks it only when
            ' users number their own vouchers.
            DtpDocumentDate.Checked = True
            DtpDocumentDate.Enabled = False
            DtpDocumentDate.Value = gStrLoginDate
            ' gBlnSystemDocDate is a Boolean compared with text through VB conversion. When True,
            ' the real number comes back from InsertData and "<New>" is only for display.
            If gBlnSystemDocDate = "True" Then
                txtDocumentNumber.Text = "<New>"
                txtDocumentNumber.ReadOnly = True
                txtDocumentNumber.TabStop = False
                DtpDocumentDate.Enabled = False
            Else
                txtDocumentNumber.ReadOnly = False
                txtDocumentNumber.TabStop = True
                txtDocumentNumber.BackColor = Color.Bisque
                If txtDocumentNumber.Visible And txtDocumentNumber.Enabled Then txtDocumentNumber.Focus()
                DtpDocumentDate.Enabled = True
            End If

            FlxJournal.Enabled = True
            ' Header plus one row to edit and one spare blank row. Validate_Row and
            ' cmdArap_LostFocus treat the last row as the spare, so the grid should always end
            ' with one.
            FlxJournal.Rows = 3
            Me.Cursor = Cursors.Default
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves an editor onto the current grid row and loads it from that row. CellTop and CellHeight
    ''' are in twips and are divided by 15 to get pixels; the grid's own Top is added because the
    ''' grid and the editors share GroupBox3. The column comes from the Tag set in
    ''' VerticallyAlignControlOnGrid, so that must run first. Loading a text box or combo fires its
    ''' TextChanged or SelectedIndexChanged handler, which writes the same value back into the row.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15
            ' Buttons match none of these branches and are only moved.
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf Control Is System.Windows.Forms.ComboBox Then
                ' A blank cell clears the selection so the previous row's pick does not show. For
                ' the account combos this runs their empty branch, which blanks the row's account
                ' cells.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf Control Is System.Windows.Forms.DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                Else
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                End If
            End If
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the buttons into entry state, with only Save (when allowed) and Cancel enabled.
    ''' ClearForm runs before VerticallyAlignAllControlsonGrid, so the editors are hidden while they
    ''' are resized.
    ''' </summary>
    Private Sub AddState()
        Dim sState As Boolean = True
        Try

            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = sState And mblnCanSave
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            Call ClearForm()
            Call VerticallyAlignAllControlsonGrid()
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs each editor with its grid column by literal number: 1 team, 8 debit, 9 credit, 13
    ''' adjustment, 5 account name and 4 account code, matching EnumGridColumns. The Tag set here is
    ''' what HorizontallyAlignControlOnGrid later reads.
    ''' </summary>
    Private Sub VerticallyAlignAllControlsonGrid()
        Try
            Call VerticallyAlignControlOnGrid(FlxJournal, 1, CmbLob)
            Call VerticallyAlignControlOnGrid(FlxJournal, 8, txtAmount)
            Call VerticallyAlignControlOnGrid(FlxJournal, 9, txtDeductions)
            Call VerticallyAlignControlOnGrid(FlxJournal, 13, cmdArap)
            Call VerticallyAlignControlOnGrid(FlxJournal, 5, cmbAccountName)
            Call VerticallyAlignControlOnGrid(FlxJournal, 4, cmbAccountCode)

        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the editor's Tag to its column and fits its width and left edge to that column,
    ''' dividing twips by 15 to get pixels. A 1600-twip Amount column gives (1600 - 15) / 15 ≈
    ''' 105.7, stored as 106 pixels. The +4 and the grid's Left place the editor over the column
    ''' inside GroupBox3.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try

            ' Skips columns past the grid's last one, for example before MainFgColName has set
            ' Cols.
            If flx.Cols - 1 < EnumValue Then Exit Sub
            cntl.Tag = EnumValue
            cntl.Width = (flx.ColWidth(EnumValue) - 15) / 15
            cntl.Left = 4 + flx.Left + ((flx.ColPos(EnumValue) - 15) / 15)

        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' In ADD mode, moving to any cell hides the editors, moves all of them to the new row, reloads
    ''' them from it and shows them again. In FIND mode only the adjustment button follows the row,
    ''' so a loaded voucher can be looked at but not edited.
    ''' </summary>
    Private Sub FlxJournal_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxJournal.EnterCell
        Dim ex As Exception
        Try
            If _strMode = "ADD" Then
                GridControls(False)
                Call HorizontallyAlignControlOnGrid(CmbLob, FlxJournal) '1
                Call HorizontallyAlignControlOnGrid(txtAmount, FlxJournal)
                Call HorizontallyAlignControlOnGrid(cmdArap, FlxJournal) '13
                Call HorizontallyAlignControlOnGrid(cmbAccountName, FlxJournal) '5
                Call HorizontallyAlignControlOnGrid(cmbAccountCode, FlxJournal) '4
                Call HorizontallyAlignControlOnGrid(txtDeductions, FlxJournal)
                GridControls(True)
            ElseIf _strMode = "FIND" Then
                HorizontallyAlignControlOnGrid(cmdArap, FlxJournal)
                cmdArap.Visible = True

            End If
        Catch ex
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the screen to idle: the mode is cleared, the grid disabled, and Add, Find and Print
    ''' set from the rights. Delete_XmlFile must run before ClearForm because it builds the file
    ''' names from the grid rows and the voucher number that ClearForm wipes. It also recreates
    ''' DSArapData after a save has set it to Nothing.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim sState As Boolean = True
        Try
            Me.Cursor = Cursors.AppStarting
            _strMode = ""

            FlxJournal.Enabled = False
            CmdAdd.Enabled = sState And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = sState And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            CmdPrint.Enabled = mblnCanPrint
            DtpDocumentDate.Enabled = True

            GridControls(False)
            Call Delete_XmlFile()
            Call ClearForm()
            ssTabMain.SelectedTab = ssTabDetails
            ' Leaves the document date unchecked so that a following Find does not filter on it.
            DtpDocumentDate.Checked = False
            ' The list range defaults to the login date at both ends.
            dtpFromDT.Value = gStrLoginDate
            dtpToDT.Value = gStrLoginDate
            txtInformation.Text = ""
            If DSArapData Is Nothing Then
                DSArapData = New DataSet
            End If
            Me.Cursor = Cursors.Default
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the chosen team into the current row and marks the row "ARAP", which OpenArapForm
    ''' reads to set CallArapTrasaction. In active-customer mode it then reloads the account combos
    ''' with that team's accounts, the same way FillAccounts does.
    ''' </summary>
    Private Sub CmbLob_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLob.SelectedIndexChanged
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim dsJV As DataSet
        Dim ArrDc() As String
        Dim ArrDD() As String
        Dim objUtility As Utilities.Utilities
        Try
            If CmbLob.SelectedItem Is Nothing = False Then
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.LOBID) = CmbLob.SelectedItem.COL2
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.lobcode) = CmbLob.SelectedItem.COL1
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "ARAP"
                If UCase(gstrActiveCustomerInJV) = "TRUE" Then
                    objBOJournalEntry = New BusServices.bsJournalEntry
                    dsJV = New DataSet
                    objUtility = New Utilities.Utilities
                    cmbAccountName.Items.Clear()
                    dsJV = objBOJournalEntry.GetActiveAccounts(gStrCompCode, CmbLob.SelectedItem.col2, gStrLocCode, "", "3")
                    If dsJV Is Nothing = False Then
                        If dsJV.Tables(0).Rows.Count > 0 Then
                            ArrDD = New String() {"Acc_name", "Acc_ID", "Tax_Base", "ACC_CODE"}
                            objUtility.Fill_IBISCombo(cmbAccountName, dsJV, ArrDD)
                            ArrDc = New String() {"ACC_CODE", "Acc_ID", "Tax_Base", "Acc_name"}
                            dsJV.Tables(0).DefaultView.Sort = "ACC_CODE"
                            objUtility.Fill_IBISCombo(cmbAccountCode, dsJV.Tables(0).DefaultView.ToTable, ArrDc)
                        End If
                    End If
                    objBOJournalEntry = Nothing
                    dsJV = Nothing
                    objUtility = Nothing
                End If
            End If
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears the combo; SelectedIndexChanged then blanks the row's account cells and the
    ''' paired code combo.
    ''' </summary>
    Private Sub cmbAccountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccountName.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbAccountName.Text = ""
            cmbAccountName.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen account's code (col4), name (col1) and ID (col2) into the current row and
    ''' mirrors the code into cmbAccountCode, so either combo can pick the account. Clearing dstARAP
    ''' drops any adjustments picked in the dialog for a previous account, so OpenArapForm does not
    ''' merge them under the new one.
    ''' </summary>
    Private Sub cmbAccountName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccountName.SelectedIndexChanged
        Try
            If cmbAccountName.SelectedItem Is Nothing = False Then
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountCode) = cmbAccountName.SelectedItem.col4
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.accountname) = cmbAccountName.SelectedItem.col1
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId) = cmbAccountName.SelectedItem.col2
                cmbAccountCode.Text = cmbAccountName.SelectedItem.col4
            Else
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountCode) = ""
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.accountname) = ""
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId) = ""
                cmbAccountCode.Text = ""
                cmbAccountCode.SelectedIndex = -1
            End If
            FrmArap.dstARAP = Nothing
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' AllowNumbersOnly and CheckDecimalPlaces both act on the key event. The second gets the
    ''' position of an earlier copy of the typed character, or -1 when there is none; typing "."
    ''' into "12.5" passes 2.
    ''' </summary>
    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        AllowNumbersOnly(e)
        CheckDecimalPlaces(e, txtAmount.Text.IndexOf(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Mirrors the debit box into the current row, then adds up every row's debit and credit for
    ''' the totals boxes. Blank cells count as 0, and Val reads the leading number. With debits 100
    ''' and 50.5 and a credit of 150.5, both boxes show "150.50", and a zero total shows ".00". Runs
    ''' only with add rights, including when HorizontallyAlignControlOnGrid reloads the box.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        Dim dblSubTotalDebitAmt, dblSubTotalCreditAmt As Double
        Dim inti As Integer
        Try
            If mblnCanAdd Then
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Amount) = Trim(txtAmount.Text)
                For inti = 1 To FlxJournal.Rows - 1
                    dblSubTotalCreditAmt = dblSubTotalCreditAmt + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)))
                    dblSubTotalDebitAmt = dblSubTotalDebitAmt + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)))
                Next

                txtSubDeductions.Text = Format(dblSubTotalCreditAmt, ".00")
                txtSubAmount.Text = Format(dblSubTotalDebitAmt, ".00")
            End If
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same key filtering as the debit box.
    ''' </summary>
    Private Sub txtDeductions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeductions.KeyPress
        AllowNumbersOnly(e)
        CheckDecimalPlaces(e, txtDeductions.Text.IndexOf(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Same as txtAmount_TextChanged but writes the credit cell; either box triggers a full
    ''' recount, so the totals always cover the whole grid.
    ''' </summary>
    Private Sub txtDeductions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeductions.TextChanged
        Dim dblSubTotalDebitAmt, dblSubTotalCreditAmt As Double
        Dim inti As Integer
        Try
            If mblnCanAdd Then
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Deductions) = Trim(txtDeductions.Text)
                For inti = 1 To FlxJournal.Rows - 1
                    dblSubTotalCreditAmt = dblSubTotalCreditAmt + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)))
                    dblSubTotalDebitAmt = dblSubTotalDebitAmt + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)))
                Next

                txtSubDeductions.Text = Format(dblSubTotalCreditAmt, ".00")
                txtSubAmount.Text = Format(dblSubTotalDebitAmt, ".00")
            End If
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Errors from OpenArapForm arrive as ApplicationException and are shown here.
    ''' </summary>
    Private Sub cmdArap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArap.Click
        Try
            If OpenArapForm() = False Then Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the adjustment button ends a row. Once Validate_Row passes, the editors move to the
    ''' next row, and on the last data row a spare row is appended first. The FrmArap.Visible test
    ''' ignores the focus loss caused by opening the dialog itself. With Rows = 3 and Row = 1, Row
    ''' equals Rows - 2, so Rows becomes 4, Row becomes 2, and row 3 is the new spare.
    ''' </summary>
    Private Sub cmdArap_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArap.LostFocus
        Dim ex As Exception
        Try
            If FrmArap.Visible = False And _strMode <> "FIND" Then
                If Validate_Row() = False Then Exit Sub
                If FlxJournal.Row <> FlxJournal.Rows - 2 Then
                    FlxJournal.Row = FlxJournal.Row + 1
                    GridControls(False)
                    Call HorizontallyAlignControlOnGrid(CmbLob, FlxJournal) '1
                    Call HorizontallyAlignControlOnGrid(txtAmount, FlxJournal)
                    Call HorizontallyAlignControlOnGrid(cmdArap, FlxJournal)
                    Call HorizontallyAlignControlOnGrid(cmbAccountName, FlxJournal)
                    Call HorizontallyAlignControlOnGrid(txtDeductions, FlxJournal)
                    GridControls(True)
                Else
                    If mblnCanAdd And Validate_Row() = True Then
                        GridControls(False)
                        FlxJournal.Rows = FlxJournal.Rows + 1
                        FlxJournal.Row = FlxJournal.Row + 1
                        Call HorizontallyAlignControlOnGrid(CmbLob, FlxJournal) '1 
                        Call HorizontallyAlignControlOnGrid(txtAmount, FlxJournal)
                        Call HorizontallyAlignControlOnGrid(cmdArap, FlxJournal)
                        Call HorizontallyAlignControlOnGrid(cmbAccountName, FlxJournal)
                        Call HorizontallyAlignControlOnGrid(txtDeductions, FlxJournal)
                        GridControls(True)
                    End If
                End If
            End If
        Catch ex
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks rows 1 to Rows - 2, leaving out the spare last row. A row fails when its team or
    ''' account code is blank or both amounts are 0. And binds tighter than Or, so the test reads:
    ''' team blank, Or code blank, Or (debit 0 And credit 0). On failure it focuses the account name
    ''' combo when only one team exists, otherwise the team combo, and returns False; it also
    ''' returns False after showing an exception.
    ''' </summary>
    Public Function Validate_Row() As Boolean
        Dim frm As Form
        Dim iCount As Integer
        Try
            Validate_Row = False
            frm = Me.ParentForm
            For iCount = 1 To FlxJournal.Rows - 2
                If Trim(FlxJournal.TextMatrix(iCount, EnumGridColumns.lobcode)) = "" _
                    Or Trim(FlxJournal.TextMatrix(iCount, EnumGridColumns.AccountCode)) = "" _
                        Or Val(FlxJournal.TextMatrix(iCount, EnumGridColumns.Amount)) = 0 And Val(FlxJournal.TextMatrix(iCount, EnumGridColumns.Deductions)) = 0 Then
                    If CmbLob.Items.Count = 1 Then
                        If cmbAccountName.Visible Then cmbAccountName.Focus()
                    Else
                        If CmbLob.Visible Then CmbLob.Focus()
                    End If
                    Exit Function
                ElseIf Trim(FlxJournal.TextMatrix(iCount, EnumGridColumns.AccountCode)) = "" _
                      Or Val(FlxJournal.TextMatrix(iCount, EnumGridColumns.Amount)) = 0 And Val(FlxJournal.TextMatrix(iCount, EnumGridColumns.Deductions)) = 0 Then
                    If Trim(FlxJournal.TextMatrix(iCount, EnumGridColumns.AccountCode)) <> "" Then
                        MsgBox("Incomplete Row in Account Details : Account =  " & Trim(FlxJournal.TextMatrix(iCount, EnumGridColumns.accountname)), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    End If
                    If cmbAccountName.Visible Then cmbAccountName.Focus()
                    Exit Function
                End If
            Next
            frm = Nothing
            Validate_Row = True
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sets up and shows the adjustment dialog for the current row, then merges what the user
    ''' picked into DSArapData. ADD mode opens the dialog for picking. FIND and UPDATE open it to
    ''' view stored adjustments, keyed by the row's transaction and sequence IDs. Returns False when
    ''' a check refuses the row, and rethrows errors with the form and method name.
    ''' </summary>
    Private Function OpenArapForm() As Boolean
        Dim inti As Integer
        Dim dr() As DataRow

        Me.Cursor = Cursors.AppStarting
        Try
            ' DELETE mode leaves without touching the dialog.
            If _strMode = "DELETE" Then Exit Function
            ' Account IDs beginning with "G" are refused, as the message says, as GL accounts.
            If Mid(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId), 1, 1) = "G" Then
                MsgBox("GL Accounts Cannot be Adjusted", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Return False
            End If
            If _strMode = "UPDATE" Then
                If FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "ARAP" Then
                    FrmArap.ViewArap = True
                    FrmArap.ViewTransactID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranTransactID)
                    FrmArap.ViewSeqID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranSeqID)
                    ' The credit amount with thousands separators removed, so "1,250.00" gives
                    ' 1250.
                    FrmArap.mdblFinalARAPAmount = Val(Replace(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Deductions), ",", ""))
                ElseIf FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "Analysis" Then
                    FrmArap.ViewAnalysis = True
                    FrmArap.ViewTransactID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranTransactID)
                End If
                FrmArap.StrMode = _strMode
                FrmArap.docno = Trim(txtDocumentNumber.Text)
            ElseIf _strMode = "ADD" Then
                FrmArap.ViewArap = False
            ElseIf _strMode = "FIND" Then
                ' In find mode the dialog shows the stored adjustments or analysis for the row's
                ' transaction, with its bank details label hidden.
                If FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "ARAP" Then
                    FrmArap.ViewArap = True
                    FrmArap.ViewTransactID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranTransactID)
                    FrmArap.ViewSeqID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranSeqID)
                    FrmArap.docno = Trim(txtDocumentNumber.Text)
                    FrmArap.lblBankDetails.Visible = False
                ElseIf FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "Analysis" Then
                    FrmArap.ViewAnalysis = True
                    FrmArap.ViewTransactID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.TranTransactID)
                    FrmArap.docno = Trim(txtDocumentNumber.Text)
                    FrmArap.lblBankDetails.Visible = False
                End If
            End If
            ' When picking, a row that has an amount must have a team and an account before
            ' adjustments can be chosen.
            If FrmArap.ViewArap = False Then
                If Val(Trim(txtAmount.Text)) <> 0 Or Val(Trim(txtDeductions.Text)) <> 0 Then
                    If Trim(CmbLob.Text) = "" Then
                        MsgBox("Select LOB Name ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Return False
                    End If
                    If cmbAccountName.SelectedItem Is Nothing = False Then
                        If Trim(cmbAccountName.SelectedItem.col1) = "" Then
                            MsgBox("Select Account Name", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            Return False
                        End If
                    Else
                        MsgBox("Select Account Name", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        Return False
                    End If
                End If
            End If
            If FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Arap) = "ARAP" Then
                FrmArap.CallArapTrasaction = "JV"
            End If
            ' The dialog gets the row's team, account and one amount: the debit if it is non-zero,
            ' otherwise the credit, with CallArapFromAmtOrDeduc naming which one. A row with debit
            ' 0 and credit 300 passes 300 and "Deductions".
            FrmArap.AccLobID = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.LOBID)
            FrmArap.AccountId = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId)
            FrmArap.accountname = FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.accountname)
            If Val(Trim(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Amount))) <> 0 Then
                FrmArap.AccAmount = Val(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Amount))
                FrmArap.CallArapFromAmtOrDeduc = "Amount"
            ElseIf Val(Trim(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Deductions))) <> 0 Then
                FrmArap.AccAmount = Val(FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.Deductions))
                FrmArap.CallArapFromAmtOrDeduc = "Deductions"
            Else
                FrmArap.AccAmount = 0
            End If

            ' The dialog is skipped when the amount is 0; AccAmount is set to 0 above when
            ' both amounts are 0.
            If FrmArap.AccAmount <> 0 Then
                FrmArap.ShowDialog()
            End If

            blnIsInEnterCell = False

            If FrmArap.BlnCancelValue = True Then
            End If


            ' Keeps a spare row: when the current row is the last one, a new row is appended and
            ' made current.
            If _strMode <> "FIND" Then
                If FlxJournal.Rows - 1 = FlxJournal.Row Then
                    FlxJournal.Rows = FlxJournal.Rows + 1
                    FlxJournal.Row = FlxJournal.Rows - 1
                End If
            End If

            ' Merges the dialog's picks, keeping only rows with a non-zero debit or credit
            ' adjustment or a discount. Rows already stored for the same account and team are
            ' deleted, and AcceptChanges removes them before the merge, so reopening the dialog
            ' replaces the earlier picks; three earlier rows become the two chosen now. On the
            ' first merge a copy from ToTable is added, because a table can belong to only one
            ' DataSet.
            If _strMode <> "FIND" Then
                If FrmArap.dstARAP Is Nothing = False Then
                    FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = ""
                    FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = "AdjustDebitAmount<>0 or AdjustCreditAmount<>0 or Discount<>0"
                    If DSArapData.Tables.Count > 0 Then
                        dr = DSArapData.Tables(0).Select("TranAccountId='" & FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId) & "' and DocLobID='" & FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.LOBID) & "'")
                        If Not dr Is Nothing AndAlso dr.Length > 0 Then
                            For inti = 0 To dr.Length - 1
                                dr(inti).Delete()
                            Next
                            DSArapData.AcceptChanges()
                        End If
                        DSArapData.Tables(0).Merge(FrmArap.dstARAP.Tables(0).DefaultView.ToTable)
                    Else
                        DSArapData.Tables.Add(FrmArap.dstARAP.Tables(0).DefaultView.ToTable)
                    End If
                Else
                    ' With nothing picked and the mandatory parameter on, the debit and credit
                    ' boxes are cleared, and the change reaches the grid through their TextChanged
                    ' handlers.
                    If gstrAdjustmentMandatoryInJV = "TRUE" Then
                        MsgBox("Adjustments are mandatory to raise JV", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        txtDeductions.Text = ""
                        txtAmount.Text = ""
                    End If
                End If
            End If

            Call GridControls(False)
            blnIsInEnterCell = True
            cmdArap.Visible = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
        Me.Cursor = Cursors.Default
    End Function
    ''' <summary>
    ''' Save flow: rights and date-format checks, then a Yes/No/Cancel prompt. No discards the entry
    ''' through CmdCancel_Click, and Cancel returns to editing. Yes runs ValidateForm, builds the
    ''' line DataSet in ADD mode, and sends the header, the login data, the lines and DSArapData to
    ''' InsertData. The form is reset after a successful save.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim objJV As BusServices.WsJournalEntry.JV
        Dim objLog As BusServices.WsJournalEntry.LogData
        Dim dsJV As DataSet
        Dim strReturnValue As String

        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        ' The save stops unless isSystemDateFormatDDMMYYYY(False) returns True.
        If Not isSystemDateFormatDDMMYYYY(False) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.AppStarting
        Try

            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Call CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                Case MsgBoxResult.Yes
                    If ValidateForm() = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    strReturnValue = ""
                    dsJV = New DataSet
                    If _strMode = "ADD" Then
                        ' GetGridDataSet adds the empty line table to dsJV, and AddGrdToDataSet
                        ' fills Tables(0) of the same DataSet, so this call must come first.
                        GetGridDataSet(dsJV)
                        strReturnValue = AddGrdToDataSet(dsJV)
                        If strReturnValue <> "" Then
                            MsgBox(strReturnValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    objBOJournalEntry = New BusServices.bsJournalEntry
                    objJV = New BusServices.WsJournalEntry.JV
                    objLog = New BusServices.WsJournalEntry.LogData

                    ' setBsProperties reads the voucher header from the screen; setLoginProperties
                    ' copies the session globals.
                    objJV = setBsProperties()
                    objLog = setLoginProperties()

                    If _strMode = "ADD" Then
                        strReturnValue = objBOJournalEntry.InsertData(objJV, objLog, dsJV, DSArapData, gstrCurrency, gstrExchangeRate)
                    End If


                    ' A result starting with "ERR" is an error text; anything else is the voucher
                    ' number assigned by the save.
                    If Mid(strReturnValue, 1, 3) = "ERR" Then
                        MsgBox(strReturnValue, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        If _strMode = "ADD" Then
                            txtDocumentNumber.Text = strReturnValue
                        End If
                        MsgBox("Document No " & Trim(txtDocumentNumber.Text) & " Saved .", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    End If
                    objJV = Nothing
                    objLog = Nothing
                    dsJV = Nothing
                    ' Set to Nothing here and recreated by the CmdCancel_Click call below; without
                    ' that call the next OpenArapForm would find no DataSet.
                    DSArapData = Nothing

                    Call CmdCancel_Click(sender, e)
                    DtpDocumentDate.Checked = False
            End Select
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Defines the line table, named "Arap", in the passed DataSet, with the grid's columns plus
    ''' InvNo. String columns default to "", and the two amount columns are Double with a default of
    ''' 0. The caller relies on the table added to gridDS, not on the return value.
    ''' </summary>
    Private Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim dt As DataTable = gridDS.Tables.Add("Arap")
            dt.Columns.Add("lobcode", Type.GetType("System.String"))
            dt.Columns("lobcode").DefaultValue = ""
            dt.Columns.Add("LOBID", Type.GetType("System.String"))
            dt.Columns("LOBID").DefaultValue = ""
            dt.Columns.Add("AccountShortName", Type.GetType("System.String"))
            dt.Columns("AccountShortName").DefaultValue = ""
            dt.Columns.Add("AccountCode", Type.GetType("System.String"))
            dt.Columns("AccountCode").DefaultValue = ""
            dt.Columns.Add("accountname", Type.GetType("System.String"))
            dt.Columns("accountname").DefaultValue = ""
            dt.Columns.Add("AccountId", Type.GetType("System.String"))
            dt.Columns("AccountId").DefaultValue = ""
            dt.Columns.Add("Description", Type.GetType("System.String"))
            dt.Columns("Description").DefaultValue = ""
            dt.Columns.Add("Amount", Type.GetType("System.Double"))
            dt.Columns("Amount").DefaultValue = 0
            dt.Columns.Add("Deductions", Type.GetType("System.Double"))
            dt.Columns("Deductions").DefaultValue = 0
            dt.Columns.Add("FCurrencyAmount", Type.GetType("System.String"))
            dt.Columns("FCurrencyAmount").DefaultValue = ""
            dt.Columns.Add("FCurrencyDeductions", Type.GetType("System.String"))
            dt.Columns("FCurrencyDeductions").DefaultValue = ""
            dt.Columns.Add("InvNo", Type.GetType("System.String"))
            dt.Columns("InvNo").DefaultValue = ""
            dt.Columns.Add("Arap", Type.GetType("System.String"))
            dt.Columns("Arap").DefaultValue = ""
            dt.Columns.Add("TranTransactID", Type.GetType("System.String"))
            dt.Columns("TranTransactID").DefaultValue = ""
            dt.Columns.Add("TranSeqID", Type.GetType("System.String"))
            dt.Columns("TranSeqID").DefaultValue = ""
        Catch Ex As Exception
            txtInformation.Text = "ERROR : " & Ex.Message
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Function


    ''' <summary>
    ''' Turns grid rows into line rows in Tables(0). A row with no team ID is skipped, which drops
    ''' the spare blank row. A non-zero credit adds one line and a non-zero debit adds another, each
    ''' carrying both amounts as Val reads them. A row with credit 250 and a blank debit adds one
    ''' line with Amount 0 and Deductions 250. Returns "" once every row is copied.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As String
        Dim inti As Integer
        Dim nrJournalData, nrJournalDataCredit As DataRow

        Try
            AddGrdToDataSet = ""
            For inti = 1 To FlxJournal.Rows - 1
                If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)) <> 0 Then

                    nrJournalData = DSGrd.Tables(0).NewRow()
                    nrJournalData.Item("lobcode") = FlxJournal.TextMatrix(inti, EnumGridColumns.lobcode)
                    nrJournalData.Item("LOBID") = FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID)
                    nrJournalData.Item("AccountShortName") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountShortName)
                    nrJournalData.Item("AccountCode") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode)
                    nrJournalData.Item("accountname") = FlxJournal.TextMatrix(inti, EnumGridColumns.accountname)
                    nrJournalData.Item("AccountId") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId)
                    nrJournalData.Item("Description") = FlxJournal.TextMatrix(inti, EnumGridColumns.Description)
                    nrJournalData.Item("Amount") = Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount))
                    nrJournalData.Item("Deductions") = Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions))
                    nrJournalData.Item("FCurrencyAmount") = FlxJournal.TextMatrix(inti, EnumGridColumns.FCurrencyAmount)
                    nrJournalData.Item("FCurrencyDeductions") = FlxJournal.TextMatrix(inti, EnumGridColumns.FCurrencyDeductions)
                    nrJournalData.Item("Arap") = FlxJournal.TextMatrix(inti, EnumGridColumns.Arap)
                    nrJournalData.Item("TranTransactID") = FlxJournal.TextMatrix(inti, EnumGridColumns.TranTransactID)
                    nrJournalData.Item("TranSeqID") = FlxJournal.TextMatrix(inti, EnumGridColumns.TranSeqID)
                    DSGrd.Tables(0).Rows.Add(nrJournalData)
                End If
                If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) <> 0 Then
                    nrJournalDataCredit = DSGrd.Tables(0).NewRow()
                    nrJournalDataCredit.Item("lobcode") = FlxJournal.TextMatrix(inti, EnumGridColumns.lobcode)
                    nrJournalDataCredit.Item("LOBID") = FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID)
                    nrJournalDataCredit.Item("AccountShortName") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountShortName)
                    nrJournalDataCredit.Item("AccountCode") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode)
                    nrJournalDataCredit.Item("accountname") = FlxJournal.TextMatrix(inti, EnumGridColumns.accountname)
                    nrJournalDataCredit.Item("AccountId") = FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId)
                    nrJournalDataCredit.Item("Description") = FlxJournal.TextMatrix(inti, EnumGridColumns.Description)
                    nrJournalDataCredit.Item("Amount") = Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount))
                    nrJournalDataCredit.Item("Deductions") = Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions))
                    nrJournalDataCredit.Item("FCurrencyAmount") = FlxJournal.TextMatrix(inti, EnumGridColumns.FCurrencyAmount)
                    nrJournalDataCredit.Item("FCurrencyDeductions") = FlxJournal.TextMatrix(inti, EnumGridColumns.FCurrencyDeductions)
                    nrJournalDataCredit.Item("Arap") = FlxJournal.TextMatrix(inti, EnumGridColumns.Arap)
                    nrJournalDataCredit.Item("TranTransactID") = FlxJournal.TextMatrix(inti, EnumGridColumns.TranTransactID)
                    nrJournalDataCredit.Item("TranSeqID") = FlxJournal.TextMatrix(inti, EnumGridColumns.TranSeqID)
                    DSGrd.Tables(0).Rows.Add(nrJournalDataCredit)
                End If
            Next
        Catch Ex As Exception
            txtInformation.Text = "ERROR : " & Ex.Message
            AddGrdToDataSet = Ex.Message
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Checks a voucher before saving, in this order: the voucher number when users number
    ''' vouchers, the allowed posting date, the document year, each row's team, duplicate
    ''' team-and-account pairs, rows without amounts, mandatory adjustments, the balance, an empty
    ''' voucher, and the remarks. The first failure shows a message and returns False, and only full
    ''' success returns True. Exceptions are rethrown with the form and method name.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim dblTotDebitAmount, dblTotCreditAmount, dblNonAdjustVal As Double
        Dim inti, intj As Integer
        Dim datEffectiveDate As Date
        Dim objBOBankReceipt As BusServices.bsBankReceipt
        Dim objBOMiscelleanous As BusServices.bsMiscelleanous
        Dim objUtility As Utilities.Utilities
        Dim dblTotalAdjAmount, dblAdjustAmount As Double
        Try
            intj = 0
            ValidateForm = False
            objBOBankReceipt = New BusServices.bsBankReceipt
            objBOMiscelleanous = New BusServices.bsMiscelleanous
            objUtility = New Utilities.Utilities

            If _strMode = "ADD" Or _strMode = "UPDATE" Then
                If gBlnSystemDocDate = "False" Then
                    If Trim(txtDocumentNumber.Text) = "" Then
                        MsgBox("Voucher No. is Missing.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                        txtDocumentNumber.Focus()
                        Exit Function
                    End If
                End If
            End If

            If gBlnSystemDocDate = "False" Then
                ' When CheckDocDate rejects the login date, the message quotes datEffectiveDate as
                ' dd/MM/yyyy.
                If Not CBool(objBOMiscelleanous.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, datEffectiveDate, gStrLOBCode)) Then
                    MsgBox("No transaction can be done before " & datEffectiveDate.ToString("dd/MM/yyyy"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Exit Function
                End If
            End If

            If _strMode = "ADD" Then
                ' ValidateDocumentYear decides whether the document date's year fits the login
                ' date.
                If objBOMiscelleanous.ValidateDocumentYear(gStrLoginDate, DtpDocumentDate.Value) = False Then
                    MsgBox("Invalid Document Year Entered ! " & _
                    "Document Year should be equal to " & Year(gStrLoginDate), _
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    DtpDocumentDate.Focus()
                    Exit Function
                End If
            End If

            ' Each row is checked in turn; totals are summed only for rows that have both a team
            ' ID and an account ID.
            For inti = 1 To FlxJournal.Rows - 1
                If Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId)) <> "" And Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode)) <> "" Then
                    If Val(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount))) <> 0 Or _
                                     Val(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions))) <> 0 Then
                        If Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID)) = "" Then
                            MsgBox("Lob Name is not selected in the " & inti & " row", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            Exit Function
                        End If
                    End If
                End If

                ' Compares this row with every later row; a second row with the same team ID and
                ' account code stops the save, naming the team. If rows 2 and 5 hold the same team
                ' and account, the message comes once, while checking row 2.
                If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId) <> "" Then
                    For intj = inti + 1 To FlxJournal.Rows - 1
                        If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode) <> "" Then
                            If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) = FlxJournal.TextMatrix(intj, EnumGridColumns.LOBID) And _
                                FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode) = FlxJournal.TextMatrix(intj, EnumGridColumns.AccountCode) Then
                                MsgBox(FlxJournal.TextMatrix(inti, EnumGridColumns.lobcode) & " selected more than once.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                Exit Function
                            End If
                        End If
                    Next
                    If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode) <> "" Then
                        If Val(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount))) = 0 And _
                                        Val(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions))) = 0 Then
                            MsgBox("Enter Debit Amt or Credit Amt for  " & FlxJournal.TextMatrix(inti, EnumGridColumns.accountname) & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                            Exit Function
                        End If
                    End If
                    ' Blank cells add 0. The running totals are compared after the loop.
                    dblTotDebitAmount = dblTotDebitAmount + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)))
                    dblTotCreditAmount = dblTotCreditAmount + IIf(Trim(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)) = "", 0, Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Deductions)))
                    dblNonAdjustVal = FormatNumber(dblTotCreditAmount - dblTotDebitAmount, 2)
                End If
                ' For each row with a team, a code, an account ID starting with "D" and a positive
                ' debit, the credit adjustments stored in DSArapData for that account and team
                ' must add up to the debit exactly. A debit of 500 with adjustments of 300 and 200
                ' passes, while 300 alone fails and moves the grid to that row. A debit row fails
                ' too when there is no "ARAP" table at all. Credit-only rows compare 0 with 0 and
                ' pass.
                If gstrAdjustmentMandatoryInJV = "TRUE" Then
                    dblTotalAdjAmount = 0
                    If FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) <> "" And FlxJournal.TextMatrix(inti, EnumGridColumns.AccountCode) <> "" And Mid(FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId), 1, 1) = "D" Then
                        If Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) > 0 Then
                            dblTotalAdjAmount = Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount))

                            If DSArapData.Tables.Contains("ARAP") Then
                                DSArapData.Tables("ARAP").DefaultView.RowFilter = "TranAccountID='" & FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId) & "' and doclobid='" & FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) & "' and AdjustCreditAmount>0"
                            Else
                                MsgBox("Adjustments are mandatory for raising JV for Customer " & FlxJournal.TextMatrix(inti, EnumGridColumns.accountname), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                FlxJournal.Row = inti
                                Exit Function
                            End If
                        End If
                        If DSArapData.Tables.Contains("ARAP") Then
                            dblAdjustAmount = 0
                            If Val(FlxJournal.TextMatrix(inti, EnumGridColumns.Amount)) > 0 And DSArapData.Tables("ARAP").DefaultView.Count > 0 Then
                                ' Sums AdjustCreditAmount over a copy of the filtered view,
                                ' limited again to the row's team.
                                dblAdjustAmount = DSArapData.Tables("ARAP").DefaultView.ToTable.Compute("Sum(AdjustCreditAmount)", "DocLOBID='" & FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) & "'")
                            End If
                            If dblTotalAdjAmount <> dblAdjustAmount Then
                                MsgBox("Complete Adjustments are mandatory for raising JV for Customer " & FlxJournal.TextMatrix(inti, EnumGridColumns.accountname), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                                FlxJournal.Row = inti
                                Exit Function
                            End If
                        End If
                    End If
                End If
            Next
            ' Rounding to cents avoids floating-point noise: 100.1 + 200.2 sums to
            ' 300.29999999999995 as a Double, which equals 300.3 only after rounding.
            If Math.Round(dblTotDebitAmount, 2) <> Math.Round(dblTotCreditAmount, 2) Then
                MsgBox("Debits & Credits should match.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            ' Reached only when the totals balance, so this catches a grid with no amounts at all,
            ' where 0 equals 0.
            If dblTotDebitAmount = 0.0# And dblTotCreditAmount = 0.0# Then
                MsgBox("Enter Detail Part", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                If CmbLob.Visible And CmbLob.Enabled Then CmbLob.Focus()
                Exit Function
            End If

            If Trim(txtRemarks.Text) = "" Then
                MsgBox("Remarks is Misssing.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                txtRemarks.Focus()
                Exit Function
            End If
            Return True

        Catch Ex As Exception
            txtInformation.Text = Ex.Message
            ValidateForm = False
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Builds the header object for InsertData from the screen: the document date, the number as
    ''' shown ("&lt;New&gt;" under system numbering), the trimmed remarks and the document type code
    ''' "JRVH". The system-numbering parameter is read again from the parameters file rather than
    ''' taken from gBlnSystemDocDate.
    ''' </summary>
    Private Function setBsProperties() As BusServices.WsJournalEntry.JV
        Dim objJV As BusServices.WsJournalEntry.JV
        Dim objMisc As BusServices.bsMiscelleanous
        Dim objJournal As BusServices.WsJournalEntry.JV

        Try
            objJV = New BusServices.WsJournalEntry.JV
            objMisc = New BusServices.bsMiscelleanous
            With objJV
                .CallArapTrasaction = gstrCallArapTrasaction
                .DocumentDate = DtpDocumentDate.Value
                .DocumentNumber = txtDocumentNumber.Text
                .Remarks = Trim(txtRemarks.Text)
                .CONST_DOCTYPE_JV = "JRVH"
                .gBlnSystemDocDate = UCase(objMisc.returnParamValue _
                (gStrCompCode, gStrLOBCode, gStrLocCode, "gBlnSystemDocDate", _
                gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
            End With
            objJournal = objJV
            objJV = Nothing
            Return objJournal
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function


    ''' <summary>
    ''' Copies the session's company, team, location, login date, year and user into the log object
    ''' sent with the save.
    ''' </summary>
    Private Function setLoginProperties() As BusServices.WsJournalEntry.LogData
        Dim objLog As BusServices.WsJournalEntry.LogData
        Try
            objLog = New BusServices.WsJournalEntry.LogData
            With objLog
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With
            Return objLog
        Catch Ex As Exception
            txtInformation.Text = "ERROR : " & Ex.Message
            Throw New ApplicationException(Ex.Message & vbCrLf & Me.GetType.Name & ":" & Ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Enters find mode and lists matching vouchers. The voucher number and the document date on
    ''' the Details tab act as filters; when both are empty and the date is unchecked, the filter
    ''' fragment is empty.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If (Not mblnCanFind) Or (Not CmdFind.Enabled) Then Exit Sub
        Me.Cursor = Cursors.AppStarting
        Try
            txtInformation.Text = "FIND"
            _strMode = "FIND"
            Call FillList()
            ssTabMain.SelectedTab = ssTabList
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds an SQL filter fragment, passes it to GetJvDocuments, then fills the list grid. The
    ''' number goes through Val, so "0012" filters on '12' and text without a leading number filters
    ''' on '0'. The date is written as MM/dd/yyyy. Each list row shows User_Doc_No, or Doc_No when
    ''' that is null, or an empty string when both are null.
    ''' </summary>
    Private Sub FillList()
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim dsjournallist, dsJournalData As DataSet
        Dim strquery As String
        Try
            objBOJournalEntry = New BusServices.bsJournalEntry
            dsjournallist = New DataSet
            dsJournalData = New DataSet
            strquery = ""
            If txtDocumentNumber.Text <> "" Then
                strquery = " AND SndDocument.USER_DOC_NO='" & Val(txtDocumentNumber.Text) & "'"
            End If
            If DtpDocumentDate.Checked = True Then
                strquery = strquery & " AND SndDocument.DOC_DATE='" & Format(DtpDocumentDate.Value, "MM/dd/yyyy") & "'"
            End If
            dsJournalData = objBOJournalEntry.GetJvDocuments(gStrCompCode, gStrLocCode, strquery)
            ' The list is reset to its header row first, so a search with no results leaves it
            ' empty.
            flxJournalList.Rows = 1
            If Not IsNothing(dsJournalData) Then
                If dsJournalData.Tables(0).Rows.Count > 0 Then
                    For intCount As Long = 0 To dsJournalData.Tables(0).Rows.Count - 1
                        flxJournalList.Rows = flxJournalList.Rows + 1
                        flxJournalList.Row = flxJournalList.Rows - 1
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentID) = dsJournalData.Tables(0).Rows(intCount)("Doc_ID")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentType) = dsJournalData.Tables(0).Rows(intCount)("Doc_Type")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentDate) = dsJournalData.Tables(0).Rows(intCount)("Doc_Date")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentNo) = IIf(IsDBNull(dsJournalData.Tables(0).Rows(intCount)("User_Doc_No")), IIf(IsDBNull(dsJournalData.Tables(0).Rows(intCount)("Doc_No")), "", dsJournalData.Tables(0).Rows(intCount)("Doc_No")), dsJournalData.Tables(0).Rows(intCount)("User_Doc_No"))
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.Remarks) = IIf(IsDBNull(dsJournalData.Tables(0).Rows(intCount)("Remarks")), "", dsJournalData.Tables(0).Rows(intCount)("Remarks"))
                    Next
                Else
                    MsgBox("No Data Available", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    flxJournalList.Rows = 1
                    txtInformation.Text = "No Data Available"
                End If
            End If
            dsJournalData = Nothing
            objBOJournalEntry = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking the header row, outside the fixed column, sorts by that column through
    ''' FlexSort, with the grid hidden while it reorders. Double-clicking a data row loads that
    ''' voucher by its hidden document ID and switches to the Details tab.
    ''' </summary>
    Private Sub flxJournalList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxJournalList.DblClick
        Dim lngRowPosition As Long
        Try
            If flxJournalList.MouseRow = 0 And flxJournalList.MouseCol <> 0 Then
                If flxJournalList.Rows > 1 Then
                    flxJournalList.Visible = False
                    FlexSort(flxJournalList)
                    flxJournalList.Visible = True
                End If
            End If
            If flxJournalList.MouseRow <> 0 And flxJournalList.MouseCol <> 0 Then
                lngRowPosition = flxJournalList.Row
                txtDocumentNumber.Tag = flxJournalList.TextMatrix(CInt(lngRowPosition), EnumList.DocumentID)
                _strMode = "FIND"
                FillJournalData(txtDocumentNumber.Tag)
                ssTabMain.SelectedTab = ssTabDetails
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads one saved voucher into the grid for viewing. Files left by the previously shown
    ''' voucher are deleted first, while the grid still holds it. Rows becomes the line count plus
    ''' 2, for the header and a spare row. Each line gets its team, account, IDs and amounts, and
    ''' its stored adjustments are written to an XML file named AccountId_DocNo_LobId.xml in the
    ''' parameters folder. Every line is marked "ARAP", so the adjustment button opens it in view
    ''' mode.
    ''' </summary>
    Sub FillJournalData(ByVal strDocumentID As String)
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim dsJournallist, dsfilterJvData, dsJvData As DataSet
        Dim inti As Integer
        Dim dblTotDebitAmount, dblTotCreditAmount As Double
        Try
            txtSubDeductions.Text = 0
            txtSubAmount.Text = 0

            objBOJournalEntry = New BusServices.bsJournalEntry
            dsJvData = New DataSet
            dsfilterJvData = New DataSet
            dsJournallist = New DataSet
            dsJournallist = objBOJournalEntry.GetJvData(gStrCompCode, gStrLocCode, strDocumentID, dsfilterJvData, "")
            Call Delete_XmlFile()
            If dsJournallist.Tables(0).Rows.Count > 0 Then
                dsfilterJvData.Tables(0).DefaultView.RowFilter = ""
                FlxJournal.Rows = 1
                FlxJournal.Rows = dsJournallist.Tables(0).Rows.Count + 2
                txtDocumentNumber.Tag = dsJournallist.Tables(0).Rows(0)("Doc_ID")
                txtDocumentNumber.Text = IIf(IsDBNull(dsJournallist.Tables(0).Rows(0)("User_Doc_No")), IIf(IsDBNull(dsJournallist.Tables(0).Rows(0)("Doc_No")), "", dsJournallist.Tables(0).Rows(0)("Doc_No")), dsJournallist.Tables(0).Rows(0)("User_Doc_No"))
                DtpDocumentDate.Text = Format(dsJournallist.Tables(0).Rows(0)("Doc_Date"), "dd/MM/yyyy")
                txtRemarks.Text = IIf(IsDBNull(dsJournallist.Tables(0).Rows(0)("Remarks")), Nothing, dsJournallist.Tables(0).Rows(0)("Remarks"))
                ' These headers are set only here; since MainFgColName runs only in Load, they
                ' stay for later vouchers.
                FlxJournal.TextMatrix(0, EnumGridColumns.Amount) = "Debit Amt (Rs)"
                FlxJournal.TextMatrix(0, EnumGridColumns.Deductions) = "Credit Amt (Rs)"

                For inti = 0 To dsJournallist.Tables(0).Rows.Count - 1
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.LOBID) = dsJournallist.Tables(0).Rows(inti)("Lob_ID")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.lobcode) = dsJournallist.Tables(0).Rows(inti)("lob_name")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.TranTransactID) = dsJournallist.Tables(0).Rows(inti)("Doc_Id")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.TranSeqID) = dsJournallist.Tables(0).Rows(inti)("Seq_Id")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.AccountId) = dsJournallist.Tables(0).Rows(inti)("Acc_ID")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.AccountCode) = dsJournallist.Tables(0).Rows(inti)("Acc_Code")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.accountname) = dsJournallist.Tables(0).Rows(inti)("Acc_Name")
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.AccountShortName) = dsJournallist.Tables(0).Rows(inti)("Acc_Code")


                    ' The filter keeps this line's adjustment rows by account and team, and
                    ' ToTable writes only those.
                    dsfilterJvData.Tables(0).DefaultView.RowFilter = "ACC_ID='" & dsJournallist.Tables(0).Rows(inti)("Acc_ID") & "' AND LOB_ID='" & dsJournallist.Tables(0).Rows(inti)("Lob_ID") & "'"
                    dsfilterJvData.Tables(0).DefaultView.ToTable.WriteXml(gstrFilePath_IbisParameter & dsJournallist.Tables(0).Rows(inti)("Acc_ID") & "_" & _
                    dsJournallist.Tables(0).Rows(0)("Doc_No") & "_" & dsJournallist.Tables(0).Rows(inti)("Lob_ID") & ".xml")

                    ' A zero amount shows as blank and any other as two decimals, so 1250 becomes
                    ' "1250.00"; the totals add the cell text, with blank counting as 0.
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Amount) = IIf(dsJournallist.Tables(0).Rows(inti)("DAmount") = 0, "", Format(dsJournallist.Tables(0).Rows(inti)("DAmount"), ".00"))
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Deductions) = IIf(dsJournallist.Tables(0).Rows(inti)("CAmount") = 0, "", Format(dsJournallist.Tables(0).Rows(inti)("CAmount"), ".00"))
                    dblTotCreditAmount = dblTotCreditAmount + IIf(Trim(FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Deductions)) = "", 0, FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Deductions))
                    dblTotDebitAmount = dblTotDebitAmount + IIf(Trim(FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Amount)) = "", 0, FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Amount))
                    FlxJournal.TextMatrix(inti + 1, EnumGridColumns.Arap) = "ARAP"

                Next
                txtSubDeductions.Text = Format(dblTotCreditAmount, ".00")
                txtSubAmount.Text = Format(dblTotDebitAmount, ".00")

                Call HorizontallyAlignControlOnGrid(cmdArap, FlxJournal) '13
                FlxJournal.Enabled = True
                cmdArap.Visible = True
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the per-line adjustment files, naming each from the grid row's account ID, Val of
    ''' the voucher number and the team ID. File.Delete does not throw when a file does not exist,
    ''' so rows without files cause no error; any other error is rethrown.
    ''' </summary>
    Private Sub Delete_XmlFile()
        Dim inti As Integer
        Try
            For inti = 1 To FlxJournal.Rows - 1
                File.Delete(gstrFilePath_IbisParameter & FlxJournal.TextMatrix(inti, EnumGridColumns.AccountId) & "_" & Val(txtDocumentNumber.Text) & "_" & FlxJournal.TextMatrix(inti, EnumGridColumns.LOBID) & ".xml")
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same Delete handling as the account name combo.
    ''' </summary>
    Private Sub cmbAccountCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccountCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbAccountCode.Text = ""
            cmbAccountCode.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Mirror of cmbAccountName_SelectedIndexChanged for the code combo, whose col1 is the code and
    ''' col4 the name.
    ''' </summary>
    Private Sub cmbAccountCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccountCode.SelectedIndexChanged
        Try
            If cmbAccountCode.SelectedItem Is Nothing = False Then
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountCode) = cmbAccountCode.SelectedItem.col1
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.accountname) = cmbAccountCode.SelectedItem.col4
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId) = cmbAccountCode.SelectedItem.col2
                cmbAccountName.Text = cmbAccountCode.SelectedItem.col4
            Else
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountCode) = ""
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.accountname) = ""
                FlxJournal.TextMatrix(FlxJournal.Row, EnumGridColumns.AccountId) = ""
                cmbAccountName.Text = ""
                cmbAccountName.SelectedIndex = -1
            End If
            FrmArap.dstARAP = Nothing
        Catch Ex As Exception
            txtInformation.Text = "ERROR Occured : " & Ex.Message
            MsgBox(Ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lists vouchers with dates between the two pickers, both ends included as SQL BETWEEN does,
    ''' and both pickers must be checked. The fragment reads " AND SndDocument.DOC_DATE between
    ''' 'from' AND 'to'", with both dates in MM/dd/yyyy. The list grid is filled the same way as in
    ''' FillList. Unlike CmdFind, this does not set _strMode.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim lngRowPosition As Long
        Dim objBOJournalEntry As BusServices.bsJournalEntry
        Dim dsjournaldocument, dsJournalDocumentData As DataSet
        Dim strQuery As String
        Try
            objBOJournalEntry = New BusServices.bsJournalEntry
            dsjournaldocument = New DataSet
            dsJournalDocumentData = New DataSet
            strQuery = ""
            If dtpFromDT.Checked = True Then
                strQuery = " AND SndDocument.DOC_DATE between '" & Format(dtpFromDT.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select From Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                dtpFromDT.Focus()
                Exit Sub
            End If

            If dtpToDT.Checked = True Then
                strQuery = strQuery & " AND '" & Format(dtpToDT.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select To Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                dtpToDT.Focus()
                Exit Sub
            End If

            dsJournalDocumentData = objBOJournalEntry.GetJvDocuments(gStrCompCode, gStrLocCode, strQuery)
            flxJournalList.Rows = 1
            If Not IsNothing(dsJournalDocumentData) Then
                If dsJournalDocumentData.Tables(0).Rows.Count > 0 Then
                    For lngRowPosition = 0 To dsJournalDocumentData.Tables(0).Rows.Count - 1
                        flxJournalList.Rows = flxJournalList.Rows + 1
                        flxJournalList.Row = flxJournalList.Rows - 1
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentID) = dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Doc_ID")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentType) = dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Doc_Type")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentDate) = dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Doc_Date")
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.DocumentNo) = IIf(IsDBNull(dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("User_Doc_No")), IIf(IsDBNull(dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Doc_No")), "", dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Doc_No")), dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("User_Doc_No"))
                        flxJournalList.TextMatrix(flxJournalList.Row, EnumList.Remarks) = IIf(IsDBNull(dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Remarks")), "", dsJournalDocumentData.Tables(0).Rows(lngRowPosition)("Remarks"))
                    Next
                    ' "VIEW" is shown only when rows were found.
                    txtInformation.Text = "VIEW"
                Else
                    MsgBox("No Data Available", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    flxJournalList.Rows = 1
                    txtInformation.Text = "No Data Available"
                End If
            End If

            dsJournalDocumentData = Nothing
            objBOJournalEntry = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub
End Class
