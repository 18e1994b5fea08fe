Public Class FrmBankBook
    ''' <summary>
    ''' Grid column layout for the bank list: FindClick writes each result field into the column
    ''' with the matching value here. LastColumn (11) is used as the column count, which gives
    ''' columns 0 to 10, with 0 as the leading column. Code displays the Bank_Acc field and the
    ''' hidden Bankid column holds BANKCODE, the record key.
    ''' </summary>
    Private Enum EnumBankBookList
        FistColumn = 0
        mstrBankCode = 1
        mstrBankid = 2
        mstrBankName = 3
        mstrBankAdd1 = 4
        mstrBankAdd2 = 5
        mstrLocId = 6
        mlngAccountID = 7
        mstrBankAccType = 8
        mlngBankAccountNo = 9
        mstrLocationId = 10
        LastColumn = 11
    End Enum

    ''' <summary>
    ''' Read from the parameter file at Load; when True, FillAccountType offers a third account type
    ''' beside Current and Savings.
    ''' </summary>
    Dim gblnCMSAccType As Boolean
    Private Enum EnumGridColumns
        FromBalance = 1
        OverDraftID = 2
        CashBankID = 3
        uptoBalance = 4
        InterestRate = 5
    End Enum
    Private Enum enumStartupState
        StateBrowse
        StateAdd
    End Enum
    ''' <summary>
    ''' Values passed to the grid's ColAlignment setting; flxBankBookListName uses only the
    ''' left-centre value.
    ''' </summary>
    Private Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
    End Enum
    ''' <summary>
    ''' Current action of the form: Add sets it to ADD, Edit to EDIT and Cancel clears it.
    ''' ValidateForm and CmdSave branch on its exact text, so any new mode string must be matched in
    ''' both.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' Refreshed from the parameter file at the start of every confirmed save. ValidateForm skips
    ''' the ledger-account checks when it equals one particular value.
    ''' </summary>
    Private gstrISCompanyName As String
    ''' <summary>
    ''' Permission flags that every button handler checks before acting; they are handed to
    ''' SetRightsAndlabels1 at Load, and no other line of this form assigns them.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item name; this form never assigns it, and its value at Load is what the rights setup
    ''' receives.
    ''' </summary>
    Public strMnuItem As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub FrmBankBook_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Startup order matters: the account-type flag must be known before FillAccountType runs, and
    ''' the rights flags must be set before CmdCancel_Click decides which buttons to enable. Any
    ''' failure during load is shown in a message box instead of closing the form.
    ''' </summary>
    Private Sub FrmBankBook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Purpose            -   To load the bank book master form
        Try
            Dim ObjBus As New BusServices.bsMiscelleanous
            Dim strFileName As String
            Dim objCust As BusServices.bsCustomer
            strFileName = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' The parameter value comes back as text and is True only when TRUE; it is read from
            ' IbisParameters.xml under the global file path for the current company, line of
            ' business and location.
            gblnCMSAccType = UCase(ObjBus.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCMSAccType", strFileName, "")) = "TRUE"
            objCust = New BusServices.bsCustomer
            ' Passes the permission flags along with the menu item and the form, so the later
            ' Enabled settings reflect this user's rights.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Sizes the grid before any search fills it.
            flxBankBookList.Cols = EnumBankBookList.LastColumn
            CmbAccount.Visible = False
            FillAccountType()
            FillLocation()
            ' Reuses the Cancel handler to put the form into its initial browse state: fields
            ' cleared, grid empty, and only Add and Find enabled as rights allow.
            CmdCancel_Click(sender, e)

        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the location combo from bsBankBook.GetLocation with a "%" filter. Every later use of a
    ''' location reads the selected item's second column as the location ID.
    ''' </summary>
    Private Sub FillLocation()
        'Purpose             :To fill location combo
        Try
            Dim objBankBook As BusServices.bsBankBook
            Dim DStransport As DataSet
            Dim objutilities As Utilities.Utilities
            Dim strColName() As String
            objBankBook = New BusServices.bsBankBook
            DStransport = New DataSet
            DStransport = objBankBook.GetLocation(gStrLocCode, "%", gStrCompCode)
            objutilities = New Utilities.Utilities
            ' Column 1 of each combo item gets Loc_Name (shown to the user) and column 2 gets
            ' Loc_ID, which is why callers read SelectedItem.col2.
            strColName = New String(3) {"Loc_Name", "Loc_ID", "", ""}
            cmbLocation.Text = ""
            cmbLocation.Items.Clear()
            objutilities.Fill_IBISCombo(cmbLocation, DStransport, strColName)
            If cmbLocation.Items.Count > 0 Then
                ' For any login location other than HDOF, the user's own location is proposed as
                ' the selection; HDOF users start with no preselection.
                If gStrLocCode <> "HDOF" Then
                    cmbLocation.SelectedItem = gStrLocCode
                End If
            End If
            objutilities = Nothing
            DStransport = Nothing
            objBankBook = Nothing
        Catch err As Exception
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the ledger-account combo with the accounts of the currently selected location;
    ''' cmbLocation_Validated calls it each time the location combo is left with an item selected.
    ''' </summary>
    Private Sub FillAccounts()
        'purpose    : fill accounts combo box
        Try
            Dim objBankBook As BusServices.bsBankBook
            Dim DStransport As DataSet
            Dim objutilities As Utilities.Utilities
            Dim strColName() As String
            objBankBook = New BusServices.bsBankBook
            DStransport = New DataSet
            ' Needs a selected location, because a null SelectedItem would raise an exception
            ' here; the caller checks for that first.
            DStransport = objBankBook.OpenSND_ACC_MAST(cmbLocation.SelectedItem.col2, gStrCompCode)
            objutilities = New Utilities.Utilities
            strColName = New String(3) {"ACC_NAME", "ACC_ID", "", ""}
            ' ACC_NAME becomes the visible first column and ACC_ID the second, which
            ' setBsProperties sends as the linked account.
            objutilities.Fill_IBISCombo(CmbAccount, DStransport, strColName)
            objutilities = Nothing
            DStransport = Nothing
            objBankBook = Nothing
        Catch err As Exception
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the account-type list in memory rather than loading it. Each row carries Name, Type
    ''' and ID, which map to combo columns 1 to 3.
    ''' </summary>
    Private Sub FillAccountType()
        'Purpose : To Fill Account Type
        Try
            Dim objDs As DataSet
            Dim objDtTable As DataTable
            Dim objDtRow As DataRow
            Dim strColName() As String
            Dim objutilities As Utilities.Utilities
            objDs = New DataSet
            objDtTable = objDs.Tables.Add("Mandatory")
            With objDtTable
                .Columns.Add("Name", Type.GetType("System.String"))
                .Columns("Name").DefaultValue = ""
                .Columns.Add("Type", Type.GetType("System.String"))
                .Columns("Type").DefaultValue = ""
                .Columns.Add("ID", Type.GetType("System.String"))
                .Columns("ID").DefaultValue = ""
            End With
            ' Rows must be created from this table's NewRow and then added, so that each row gets
            ' the three columns defined above.
            objDtRow = objDs.Tables(0).NewRow

            objDtRow("Name") = "Current"
            objDtRow("Type") = "Current"
            objDtRow("ID") = "0"
            objDs.Tables(0).Rows.Add(objDtRow)

            objDtRow = objDs.Tables(0).NewRow
            objDtRow("Name") = "Savings"
            objDtRow("Type") = "Savings"
            objDtRow("ID") = "1"
            objDs.Tables(0).Rows.Add(objDtRow)
            ' The CMS type, with ID 2, exists only when the parameter read at Load enabled it;
            ' otherwise the list holds only Current (0) and Savings (1).
            If gblnCMSAccType Then
                objDtRow = objDs.Tables(0).NewRow
                objDtRow("Name") = "CMS"
                objDtRow("Type") = "CMS"
                objDtRow("ID") = "2"
                objDs.Tables(0).Rows.Add(objDtRow)
            End If

            objutilities = New Utilities.Utilities
            ' Maps Name to col1, Type to col2 and ID to col3. setBsProperties sends col2, so
            ' picking Savings saves the text "Savings" rather than its ID "1".
            strColName = New String(3) {"Name", "Type", "ID", ""}
            objutilities.Fill_IBISCombo(cmbBankAccountType, objDs, strColName)
            objDs = Nothing
            objutilities = Nothing
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the details panel for a new entry or a fresh search. Every text field, selection and
    ''' the loaded-record key are cleared, and the code field becomes editable again.
    ''' </summary>
    Private Sub ClearControls()
        'PURPOSE    : Clearing the controls on the Form for Input
        Try
            txtCode.ReadOnly = False
            txtCode.Text = ""
            ' An empty Tag means no stored record is loaded; Edit and ValidateForm refuse to
            ' update or delete while it is empty.
            txtCode.Tag = ""
            txtName.Text = ""
            cmbBankAccountType.Text = ""
            cmbBankAccountType.Enabled = True
            txtAccountNo.Text = ""
            txtInformation.Text = ""
            txtBANKADD1.Text = ""
            txtBANKADD2.Text = ""
            txtBankcode.Text = ""
            CmbAccount.SelectedIndex = -1
            cmbBankAccountType.Text = ""
            cmbBankAccountType.SelectedIndex = -1
            cmbLocation.Text = ""
            cmbLocation.SelectedIndex = -1
            txtCode.Enabled = True
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form into ADD mode with a blank details tab. Only Save stays enabled, and only
    ''' when the user has add rights, so Find, Edit and Delete can't interfere until Save or Cancel
    ''' resets the form.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        'Purpose            -   To Add the bank book
        Dim Builtin As Boolean = True
        ' Checks both the rights flag and the button state, because the keyboard shortcut handler
        ' can call this method directly even when the button is disabled.
        If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
        Try
            _StrMode = "ADD"
            ClearControls()
            txtInformation.Text = "Adding"
            tabBankBook.SelectedTab = sstabDetails
            ' The location is cleared above, so the combo is enabled for every user to choose
            ' the location of the new account.
            cmbLocation.Enabled = True
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = Builtin And mblnCanAdd
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            If txtCode.Visible Then txtCode.Focus()
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every check for the current mode passes. Each failed check shows a
    ''' message, moves focus to the offending field and exits, leaving the default False. Lookup
    ''' errors are rethrown to CmdSave, which shows them.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        'PURPOSE    : Used before saving data to validate the fields entered by the user
        ValidateForm = False
        Try
            Dim ObjBankBook As New BusServices.bsBankBook
            Dim mblnChkDupData As Boolean
            Dim lngBankCodeFixed As Integer
            Dim objCust As BusServices.bsCustomer
            Dim strCompName As String
            Dim strSQL As String

            If _StrMode = "ADD" Or _StrMode = "EDIT" Then
                If Trim(txtCode.Text) = "" Then
                    MsgBox("Code is missing", MsgBoxStyle.Information, "Message")
                    txtCode.Focus()
                    Exit Function
                End If
                If Trim(txtName.Text) = "" Then
                    MsgBox("Name is missing", MsgBoxStyle.Information, "Message")
                    txtName.Focus()
                    Exit Function
                End If
                ' The account type must be a real list item with a non-blank first column; typed
                ' text alone does not count.
                If cmbBankAccountType.SelectedItem IsNot Nothing Then
                    If Trim(cmbBankAccountType.SelectedItem.col1) = "" Then
                        MsgBox("Bank Account Type is missing", MsgBoxStyle.Information, "Message")
                        cmbBankAccountType.Focus()
                        Exit Function
                    End If
                Else
                    MsgBox("Bank Account Type is missing", MsgBoxStyle.Information, "Message")
                    cmbBankAccountType.Focus()
                    Exit Function
                End If

                strCompName = gstrISCompanyName
                ' A location must be selected, because the duplicate checks below use its ID and
                ' would throw without one.
                If cmbLocation.SelectedItem IsNot Nothing Then
                    If Trim(cmbLocation.Text) = "" Then
                        MsgBox("Location is Missing", MsgBoxStyle.Information, "Message")
                        cmbLocation.Focus()
                        Exit Function
                    End If
                Else
                    MsgBox("Location is Missing", MsgBoxStyle.Information, "Message")
                    cmbLocation.Focus()
                    Exit Function
                End If
            End If
            objCust = New BusServices.bsCustomer
            ' For a new record, the code and then the name must each be unused among bank entries
            ' (CashBank 'B') at the selected location. Single quotes in the values are doubled
            ' before they go into the query text.
            If _StrMode = "ADD" Then
                If Trim(txtCode.Text) <> "" Then
                    ' A True result from BlnExecuteQry is treated as "a matching row exists".
                    mblnChkDupData = objCust.BlnExecuteQry("SELECT * FROM SndCashBank WHERE Bank_Acc =  '" & Replace(Trim(txtCode.Text), "'", "''") & "' and CashBank='B' and Loc_id='" & Replace(cmbLocation.SelectedItem.col2, "'", "''") & "'")
                    If mblnChkDupData Then
                        MsgBox("Entered Bank Code already exists.", MsgBoxStyle.Information, "Message")
                        txtCode.Focus()
                        Exit Function
                    End If
                End If

                mblnChkDupData = objCust.BlnExecuteQry("SELECT * FROM SndCashBank WHERE BankName =  '" & Replace(Trim(txtName.Text), "'", "''") & "' and CashBank='B' and Loc_id='" & Replace(cmbLocation.SelectedItem.col2, "'", "''") & "'")
                If mblnChkDupData Then
                    MsgBox("Entered Bank Name already exists.", MsgBoxStyle.Information, "Message")
                    txtName.Focus()
                    Exit Function
                End If
            ElseIf _StrMode = "UPDATE" Then
                ' An update needs the stored BANKCODE key kept in txtCode.Tag by the grid
                ' double-click or ListData.
                If Trim(txtCode.Tag) = "" Then
                    MsgBox("No Data for Editing", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                ' The BANKCODE<>key condition leaves the record being edited out of the search, so
                ' keeping its own code or name does not count as a duplicate.
                mblnChkDupData = objCust.BlnExecuteQry("SELECT * FROM SndCashBank WHERE Bank_Acc =  '" & _
                Replace(Trim(txtCode.Text), "'", "''") & "' and CashBank='B' and Loc_id='" & Replace(cmbLocation.SelectedItem.col2, "'", "''") & "' and BANKCODE<>'" & Replace(Trim(txtCode.Tag), "'", "''") & "'")
                If mblnChkDupData Then
                    MsgBox("Bank Code already exists.", MsgBoxStyle.Information, "Message")
                    txtCode.Focus()
                    Exit Function
                End If

                mblnChkDupData = objCust.BlnExecuteQry("SELECT * FROM SndCashBank WHERE BankName =  '" & _
                Replace(Trim(txtName.Text), "'", "''") & "' and CashBank='B' and Loc_id='" & Replace(cmbLocation.SelectedItem.col2, "'", "''") & "' and BANKCODE<>'" & Replace(Trim(txtCode.Tag), "'", "''") & "'")
                If mblnChkDupData Then
                    MsgBox("Bank Name already exists.", MsgBoxStyle.Information, "Message")
                    txtCode.Focus()
                    Exit Function
                End If
                ' Unless the company-name parameter matches the one excluded value, the linked
                ' ledger account may belong to only one bank entry at the location, and it must
                ' not be blank.
                If Not gstrISCompanyName = "Evtaren" Then
                    strSQL = "SELECT * FROM SndCashBank WHERE Acc_ID =  '" & Replace(Trim(CmbAccount.SelectedItem.col2), "'", "''") & "' and CashBank='B' and Loc_id='" & Replace(cmbLocation.SelectedItem.col2, "'", "''") & "' and BANKCODE<>'" & Replace(Trim(txtCode.Tag), "'", "''") & "'"
                    mblnChkDupData = objCust.BlnExecuteQry(strSQL)

                    If mblnChkDupData Then
                        MsgBox("Account Name already exists.", MsgBoxStyle.Information, "Message")
                        txtCode.Focus()
                        Exit Function
                    End If
                End If
                If Not gstrISCompanyName = "Evtaren" Then
                    If Trim(CmbAccount.Text) = "" Then
                        MsgBox("G/L Account is Missing", MsgBoxStyle.Information, "Message")
                        CmbAccount.Focus()
                        Exit Function
                    End If
                    'Purpose    : To check whether G/L account is used in any of the transactions
                    If Not txtAccountNo.Text = CmbAccount.Text Then
                        If ObjBankBook.GlTransOccured(txtAccountNo.Tag) Then
                            MsgBox("Previous G/L Account is Used In Transactions.So Cant Change.", MsgBoxStyle.Information, "Message")
                            CmbAccount.Focus()
                            Exit Function
                        End If
                    End If
                End If

            ElseIf Me._StrMode = "DELETE" Then
                ' A delete needs a loaded record key, just as an update does.
                If Trim(txtCode.Tag) = "" Then
                    MsgBox("No Data for deletion", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If
            ' Reached only when no check above has exited early.
            Return True
        Catch err As Exception
            ' Rethrows with the form type and failing method name added, so the message shown by
            ' the caller identifies where the problem came from.
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Function


    ''' <summary>
    ''' Copies the session globals and the trimmed form values into the service object that Insert
    ''' and UpdateData receive. It expects ValidateForm to have passed already, because a missing
    ''' type or location selection would throw here.
    ''' </summary>
    Private Function setBsProperties() As BusServices.WsBankBook.ObjBankBook
        'Purpose: To set values of business layer object prop(props) and returns it.
        Try
            Dim objBankBook As New BusServices.WsBankBook.ObjBankBook

            With objBankBook
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
                ' Sends the combo's second column. For the built-in list that is the Type text,
                ' for example "Current", not the ID "0".
                .cmbBankAccountType = cmbBankAccountType.SelectedItem.col2
                .cmbLocation = cmbLocation.SelectedItem.col2
                .txtAccountNo = Trim(txtAccountNo.Text)
                .txtBANKADD1 = Trim(txtBANKADD1.Text)
                .txtBANKADD2 = Trim(txtBANKADD2.Text)
                .txtBankcode = Trim(txtBankcode.Text)
                .txtCode = Trim(txtCode.Text)
                .txtName = Trim(txtName.Text)
                ' The linked ledger account is optional here; with nothing selected, cmbAccount is
                ' left unset.
                If CmbAccount.SelectedItem IsNot Nothing Then
                    .cmbAccount = Trim(CmbAccount.SelectedItem.col2)
                End If
                .SystemIp = gstrSystemIPAddress
            End With
            setBsProperties = objBankBook
            objBankBook = Nothing
        Catch err As Exception
            txtInformation.Text = "ERROR : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Saves only after a Yes answer; Cancel exits at once and No falls through the Select with no
    ''' action.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        'Purpose            -   To Save the bank book
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Dim objMisc As New BusServices.bsMiscelleanous
                    Dim strFileName As String
                    Dim objBankBook As BusServices.bsBankBook 'object for business logic class
                    Dim objBPObj As BusServices.WsBankBook.ObjBankBook 'object for web servise obj class
                    Dim strRetStr As String
                    strFileName = gstrFilePath_IbisParameter & "IbisParameters.xml"
                    ' The company name is re-read before validation because ValidateForm's
                    ' ledger-account checks depend on it, and Insert and UpdateData also receive
                    ' it.
                    gstrISCompanyName = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrISCompanyName", strFileName, "")
                    If Not ValidateForm() Then Exit Sub
                    'setting objBankBook object property(prop)
                    objBankBook = New BusServices.bsBankBook
                    objBPObj = New BusServices.WsBankBook.ObjBankBook
                    ' The object returned by setBsProperties replaces the one created on the line
                    ' above.
                    objBPObj = setBsProperties()
                    ' ADD inserts a new row; EDIT updates the row whose key was kept in
                    ' txtCode.Tag when the record was loaded.
                    If _StrMode = "ADD" Then
                        strRetStr = objBankBook.Insert(objBPObj, gstrISCompanyName)
                    ElseIf _StrMode = "EDIT" Then
                        strRetStr = objBankBook.UpdateData(objBPObj, gstrISCompanyName, txtCode.Tag)
                    End If
                    ' The service reports failure through its return text: a result starting with
                    ' "ERR" is shown as an error, and anything else as an information message.
                    If Mid(strRetStr, 1, 3) = "ERR" Then
                        MsgBox(strRetStr, MsgBoxStyle.Critical, "Error Message")
                    Else
                        MsgBox(strRetStr, MsgBoxStyle.Information, "Message")
                    End If
                    ' Whatever the outcome, the form returns to its initial browse state, so a
                    ' failed save also discards the entered values.
                    CmdCancel_Click(sender, e)
            End Select
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to browse state: fields cleared, grid reduced to its header, mode cleared,
    ''' and only Add and Find enabled as rights allow.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        'Purpose            -   To Cancel the bank book
        Dim Builtin As Boolean = True
        Try
            ClearControls()
            ' One row leaves only the header row of the grid.
            flxBankBookList.Rows = 1
            tabBankBook.SelectedTab = sstabDetails
            CmdAdd.Enabled = Builtin And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = Builtin And mblnCanFind
            ' With the mode blank, ValidateForm and CmdSave match none of their mode branches.
            _StrMode = ""
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Searches bank entries at the selected location using the criteria typed into the details
    ''' panel, and lists them in the grid. When nothing matches, the details panel is cleared
    ''' through BrowseState.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        'Purpose            -   To Find the bank book
        Dim objbank As BusServices.bsBankBook
        Dim strBank As String
        Dim DsBank As DataSet
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        objbank = New BusServices.bsBankBook
        DsBank = New DataSet
        Try
            ' The location is required because its ID is both passed to GetBankBook and needed by
            ' PrepareSQL; without a selection the call would throw.
            If cmbLocation.Text = "" And cmbLocation.Visible Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                tabBankBook.TabIndex = 0
                If cmbLocation.Visible And cmbLocation.Enabled Then cmbLocation.Focus()
                Exit Sub
            End If
            strBank = PrepareSQL()
            ' The location ID goes to the service as its own argument, and the criteria text from
            ' PrepareSQL goes in as the filter.
            DsBank = objbank.GetBankBook(cmbLocation.SelectedItem.col2, gStrCompCode, PrepareSQL)
            Dim intcnt As Long
            ' Resetting to the header row first removes the rows of any previous search.
            flxBankBookList.Rows = 1
            If DsBank.Tables(0).Rows.Count > 0 Then
                flxBankBookList.Rows = 1
                ' Each result adds one row, and each field is trimmed, with database nulls shown
                ' as empty text. Column numbers follow EnumBankBookList, so a field added here
                ' needs a matching column there and in flxBankBookListName.
                For intcnt = 0 To DsBank.Tables(0).Rows.Count - 1
                    flxBankBookList.Rows = flxBankBookList.Rows + 1
                    flxBankBookList.Row = flxBankBookList.Rows - 1
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 1, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("Bank_Acc")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("Bank_Acc"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 2, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BANKCODE")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BANKCODE"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 3, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BANKName")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BANKName"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 4, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BANKADD1")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BANKADD1"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 5, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BANKADD2")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BANKADD2"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 6, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("LOC_ID")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("LOC_ID"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 7, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("Acc_id")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("Acc_id"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 9, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BankAccount")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BankAccount"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 8, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("BankAccountType")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("BankAccountType"))))
                    flxBankBookList.set_TextMatrix(flxBankBookList.Row, 10, IIf(IsDBNull(DsBank.Tables(0).Rows(intcnt).Item("Loc_id")), "", Trim(DsBank.Tables(0).Rows(intcnt).Item("Loc_Id"))))
                Next
                ' Headers and widths are reapplied after filling, so the hidden key and address
                ' columns stay hidden.
                flxBankBookListName(flxBankBookList)
            Else
                ' With no matches, the details tab is shown and BrowseState clears the criteria
                ' the user typed.
                tabBankBook.SelectedTab = sstabDetails
                CmdEdit.Enabled = False
                BrowseState()
                Exit Sub
            End If
            ' With at least one match, the list tab is shown, and Edit stays disabled until a row
            ' is double-clicked.
            tabBankBook.SelectedTab = sstabList
            CmdEdit.Enabled = False
            If DsBank.Tables(0).Rows.Count > 1 Then tabBankBook.SelectedTab = sstabList
            objbank = Nothing
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the filter text for a search from whichever fields are filled, joining the clauses
    ''' with AND. Code, account number and location match by prefix, the name matches anywhere in
    ''' the stored name, and the account type must match exactly. Returns an empty string when all
    ''' fields are blank.
    ''' </summary>
    Public Function PrepareSQL() As String
        'Purpose: To prepare strSQL which will be used to retrive records with the given
        'Criteria while searching records
        Dim strSQL As String = ""
        If Trim(txtCode.Text) <> "" Then
            strSQL = strSQL & " Bank_Acc LIKE '" & _
            Replace(Trim(txtCode.Text), "'", "''") & "%'  AND"
        End If
        If Trim(txtName.Text) <> "" Then
            ' The name is not trimmed before it goes inside the %...% pattern, so leading or
            ' trailing spaces typed by the user become part of the search.
            strSQL = strSQL & " Bankname Like '%" & Replace(txtName.Text, "'", "''") & "%'  AND"
        End If
        If Trim(cmbBankAccountType.Text) <> "" Then
            strSQL = strSQL & " BankAccountType = '" & _
            Replace(Trim(cmbBankAccountType.Text), "'", "''") & "'  AND"
        End If
        If Trim(txtAccountNo.Text) <> "" Then
            strSQL = strSQL & " BankAccount LIKE '" & _
            Replace(Trim(txtAccountNo.Text), "'", "''") & "%' AND "
        End If
        ' The location clause uses the selected item's ID, not the displayed text.
        If Trim(cmbLocation.Text) <> "" Then
            strSQL = strSQL & " Loc_id LIKE '" & _
            Replace(Trim(cmbLocation.SelectedItem.col2), "'", "''") & "%'  AND"
        End If
        If Trim(strSQL) <> "" Then
            ' Removes the last five characters, which are the trailing separator. For example,
            ' code AB plus location L1 gives " Bank_Acc LIKE 'AB%'  AND Loc_id LIKE 'L1%'  AND",
            ' which becomes "Bank_Acc LIKE 'AB%'  AND Loc_id LIKE 'L1%'".
            strSQL = Trim(LSet(strSQL, Len(strSQL) - 5))
        End If
        PrepareSQL = strSQL
    End Function

    ''' <summary>
    ''' Resets the details panel and grid after a search finds nothing. Outside HDOF the location
    ''' combo is disabled, so the user stays on their own location.
    ''' </summary>
    Private Sub BrowseState()
        'Purpose            -   To Display the bank books screen in "Browse" mode after saving
        Try
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True
            CmdSave.Enabled = False
            ClearControls()
            flxBankBookList.Rows = 1
            flxBankBookListName(flxBankBookList)
            If gStrLocCode <> "HDOF" Then cmbLocation.Enabled = False
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the grid's header text, column widths and alignment. The parameter is untyped, so
    ''' its grid properties are resolved at run time.
    ''' </summary>
    Private Sub flxBankBookListName(ByVal fgr)
        Try
            Dim intcnt As Integer
            With fgr
                ' Resetting Cols to the enum count keeps the column indexes used by FindClick and
                ' DblClick valid.
                .Cols = EnumBankBookList.LastColumn
                .set_TextMatrix(0, EnumBankBookList.mstrBankCode, "Code")
                .set_TextMatrix(0, EnumBankBookList.mstrBankName, "Name")
                .set_ColWidth(0, 250)
                ' A width of 0 hides a column while keeping its data, so the record key,
                ' addresses, type, account number and IDs stay readable through get_TextMatrix.
                .set_ColWidth(EnumBankBookList.mstrBankid, 0)
                .set_ColWidth(EnumBankBookList.mstrBankCode, 2500)
                .set_ColWidth(EnumBankBookList.mstrBankName, 5000)
                .set_ColWidth(EnumBankBookList.mstrBankAccType, 0)
                .set_ColWidth(EnumBankBookList.mlngBankAccountNo, 0)
                .set_ColWidth(EnumBankBookList.mstrLocationId, 0)
                .set_ColWidth(EnumBankBookList.mstrBankAdd1, 0)
                .set_ColWidth(EnumBankBookList.mstrBankAdd2, 0)
                .set_ColWidth(EnumBankBookList.mstrLocId, 0)
                .set_ColWidth(EnumBankBookList.mlngAccountID, 0)
                .set_ColAlignment(EnumBankBookList.mstrBankCode, AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumBankBookList.mstrBankName, AlignmentSettings.flexAlignLeftCenter)
                ' Unbolding a cell needs the grid's current Row and Col moved onto it, so this
                ' loop leaves the grid's current cell at the last header column.
                For intcnt = 0 To .Cols - 1
                    .Row = 0
                    .Col = intcnt
                    .CellFontBold = False
                Next
            End With
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the details panel from the first row of a dataset, following the same field-to-control
    ''' mapping as the grid double-click. An empty table throws, and the error is rethrown with the
    ''' form name added.
    ''' </summary>
    Private Sub ListData(ByVal dstGetBankBook As Data.DataSet)
        Try
            With Me
                .txtBankcode.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANKCODE")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANKCODE")))
                ' BANKCODE is kept in the code box's Tag as the record key for update checks and
                ' UpdateData, while the code box itself shows Bank_Acc.
                .txtCode.Tag = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANKCODE")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANKCODE")))
                .txtCode.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANK_Acc")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANK_Acc")))
                .txtName.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANKName")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANKName")))
                .cmbBankAccountType.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BankAccountType")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BankAccountType")))
                .txtAccountNo.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BankAccount")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BankAccount")))
                ' The account combo's text is set to the stored Acc_id, and the same ID is kept in
                ' txtAccountNo.Tag.
                .CmbAccount.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("Acc_id")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("Acc_id")))
                .txtBANKADD1.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANKADD1")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANKADD1")))
                .txtBANKADD2.Text = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("BANKADD2")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("BANKADD2")))
                .txtAccountNo.Tag = IIf(IsDBNull(dstGetBankBook.Tables(0).Rows(0).Item("Acc_id")), "", Trim(dstGetBankBook.Tables(0).Rows(0).Item("Acc_id")))
            End With
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            Throw New ApplicationException(err.Message & vbCrLf & TypeName(Me) & ":" & err.TargetSite.Name)
        End Try
    End Sub
    Private Sub flxBankBookList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxBankBookList.Enter

    End Sub

    ''' <summary>
    ''' Copies the selected grid row into the details panel, using the same column numbers that
    ''' FindClick wrote, and enables Edit when rights allow. The location combo is not changed by
    ''' this method.
    ''' </summary>
    Private Sub flxBankBookList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxBankBookList.DblClick
        ' Purpose :  Display the selected record details in the form
        Dim Builtin As Boolean = True
        Try
            Dim lngRow As Long
            With Me
                ' When the header row is double-clicked on a data column, the grid is hidden and
                ' shown again to force it to redraw.
                If .flxBankBookList.MouseRow = 0 And .flxBankBookList.MouseCol <> 0 Then
                    If .flxBankBookList.Rows > 1 Then
                        .flxBankBookList.Visible = False
                        .flxBankBookList.Visible = True
                    End If
                End If
                ' RowSel is the selected row. Reading from row 0 would load the header texts into
                ' the fields.
                lngRow = .flxBankBookList.RowSel


                .txtBankcode.Text = .flxBankBookList.get_TextMatrix(lngRow, 2)
                ' Column 2 holds the hidden BANKCODE key. Putting it in Tag is what lets CmdEdit
                ' and ValidateForm treat a record as loaded.
                .txtCode.Tag = .flxBankBookList.get_TextMatrix(lngRow, 2)
                .txtCode.Text = .flxBankBookList.get_TextMatrix(lngRow, 1)
                .txtName.Text = .flxBankBookList.get_TextMatrix(lngRow, 3)
                .cmbBankAccountType.Text = .flxBankBookList.get_TextMatrix(lngRow, 8)
                .txtAccountNo.Text = .flxBankBookList.get_TextMatrix(lngRow, 9)
                ' Column 7 holds Acc_id, which is kept as the linked ledger account of the loaded
                ' record.
                .txtAccountNo.Tag = .flxBankBookList.get_TextMatrix(lngRow, 7)
                .CmbAccount.Text = Trim(.flxBankBookList.get_TextMatrix(lngRow, 7))
                .txtBANKADD1.Text = .flxBankBookList.get_TextMatrix(lngRow, 4)
                .txtBANKADD2.Text = .flxBankBookList.get_TextMatrix(lngRow, 5)
                .tabBankBook.TabPages.Item(0).Focus()
                .tabBankBook.SelectedTab = sstabDetails
                If gStrLocCode <> "HDOF" Then .cmbLocation.Enabled = False
                ' Shows the position against the number of data rows, for example "3 of 5" when
                ' the third of five results is chosen.
                .txtInformation.Text = lngRow & " of " & (.flxBankBookList.Rows - 1)
                Me.CmdEdit.Enabled = Builtin And mblnCanEdit
            End With

        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Moves a loaded record into EDIT mode. It needs the BANKCODE key in txtCode.Tag, locks the
    ''' code field and leaves only Save and Cancel available.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        'Purpose            -   To edit the bank book details
        Dim Builtin As Boolean = True
        Dim strCode As String
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Try
            tabBankBook.SelectedTab = sstabDetails
            ' Tag is cast to String because it is typed as Object.
            If Trim(CType(txtCode.Tag, String)) = "" Then
                MsgBox("No Data for Editing", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            _StrMode = "EDIT"
            strCode = txtCode.Tag
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = Builtin And mblnCanSave
            CmdFind.Enabled = False
            CmdPrint.Enabled = False
            CmdCancel.Enabled = True
            txtBankcode.Text = strCode
            ' The code field is disabled during editing, so the key the record was loaded with
            ' stays the one sent to UpdateData.
            txtCode.Enabled = False
            If gStrLocCode = "HDOF" Then cmbLocation.Enabled = True
            txtName.Focus()
        Catch err As Exception
            txtInformation.Text = "ERROR Occured : " & err.Message
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdFind_ContextMenuChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.ContextMenuChanged
    End Sub
    ''' <summary>
    ''' Reloads the ledger accounts whenever focus leaves the location combo with an item selected,
    ''' so the account list matches the chosen location.
    ''' </summary>
    Private Sub cmbLocation_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.Validated
        'Purpose            -   To fill accounts according to loaction selected
        Try
            If Not cmbLocation.SelectedItem Is Nothing Then
                FillAccounts()
            End If
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The form's KeyPreview is on, so these character codes reach the form before the focused
    ''' control. Each recognised code calls the same handler as the matching button, and those
    ''' handlers still check rights and enabled state. Edit and Cancel are called without the
    ''' visibility check that Add, Save and Find have, and code 4 is accepted but does nothing.
    ''' </summary>
    Private Sub FrmBankBook_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Purpose: To interact with the user by pressing hotkeys

        If Asc(e.KeyChar) = 1 Then
            If Me.CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If Me.CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If Me.CmdFind.Visible Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        'Purpose            -   To delete the bank book detals
        If Not mblnCanDelete Or Not CmdDelete.Enabled Then Exit Sub
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        'Purpose            -   To print the bank book detals
        If Not mblnCanPrint Or Not CmdPrint.Enabled Then Exit Sub
    End Sub
End Class
