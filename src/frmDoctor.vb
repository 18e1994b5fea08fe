Imports VB = Microsoft.VisualBasic

''' <summary>
''' Maintains doctor master records on two tabs: a details tab for editing one record and a list tab
''' whose FlexGrid holds search results. Find asks bsDoctor for matching rows, fillFlx copies them
''' into the grid, hidden columns included, and a double-click runs ListData, which copies the
''' chosen row back into the fields and stores its ACC_ID in txtName.Tag. That tag is the shared
''' state that decides whether Save inserts or updates and whether Edit and Delete can act.
''' ActionState enables the buttons by combining the requested mode with the rights flags, and
''' CmdCancel_Click resets the form. A parameter chooses between one customer combo and a checkable
''' customer list.
''' </summary>
Public Class frmDoctor

    Private mblnCanAdd As Boolean                 'Specifies Add Mode
    Private mblnCanEdit As Boolean              'Specifies Edit Mode
    Private mblnCanSave As Boolean            'Controls the Save Operation
    Private mblnCanFind As Boolean            'Controls the Find Operation
    Private mblnCanDelete As Boolean         'Controls the Delete Operation
    Private mblnCanRefresh As Boolean       'Controls the Refresh operation
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 with the other rights flags but not read anywhere else in this
    ''' class.
    ''' </summary>
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key handed to SetRightsAndlabels1 on load, so the caller must set it before the
    ''' form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' True once the customer combo and list hold the customers of the current location.
    ''' CmdCancel_Click, CmdAdd_Click and a location change reset it, cmdGetCustomers_Click and CmdFind_Click set
    ''' it, and while it is True neither of them reloads customers.
    ''' </summary>
    Private mblnCustomersAdded As Boolean

    ''' <summary>
    ''' Holds the parameter value read on load. Only the exact string "TRUE" switches the form to
    ''' the multi-customer checklist; any other value, including an empty one, keeps the single
    ''' customer combo.
    ''' </summary>
    Private gstrMultipleCustomersInDoctorMstr As String
    ''' <summary>
    ''' Grid column positions for flxDoctorList. Column 0 is the fixed selector column, so data
    ''' starts at 1, and LastColumn doubles as the column count. SetGridTitle, fillFlx and ListData
    ''' all index through these names, so a column added here must be handled in all three.
    ''' </summary>
    Private Enum enflx
        ACC_ID = 1
        ACC_CODE = 2
        ACC_NAME = 3
        ADDRESS1 = 4
        ADDRESS2 = 5
        PHONE = 6
        City = 7
        PIN = 8
        STATE_ID = 9
        State_Name = 10
        E_MAIL = 11
        FAX = 12
        Cust_ID = 13
        CUST_NAME = 14
        Status = 15
        LastColumn = 16
    End Enum
    Private Sub frmDoctor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call EnableMenus(Me)
    End Sub
    ''' <summary>
    ''' Handles shortcuts for the whole form; the designer sets KeyPreview, so the form sees keys
    ''' before the focused control. The codes are the control characters that Ctrl plus a letter
    ''' produces: 1 Ctrl+A Add, 19 Ctrl+S Save, 5 Ctrl+E Edit, 6 Ctrl+F Find, 4 Ctrl+D Delete, 18
    ''' Ctrl+R Cancel.
    ''' </summary>
    Private Sub frmDoctor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If (Asc(e.KeyChar) = 1) Then
            If CmdAdd.Visible Then
                CmdAdd_Click(sender, e)
            End If
        ElseIf (Asc(e.KeyChar) = 19) Then
            If CmdSave.Visible Then
                CmdSave_Click(sender, e)
            End If
        ElseIf (Asc(e.KeyChar) = 5) Then
            ' Edit and Delete have no Visible check here; their handlers exit on their own when
            ' the button is disabled or the right is missing.
            CmdEdit_Click(sender, e)
        ElseIf (Asc(e.KeyChar) = 6) Then
            If CmdFind.Visible Then
                CmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 4 Then
            CmdDelete_Click(sender, e)
        ElseIf (Asc(e.KeyChar) = 18) Then
            CmdCancel_Click(sender, e)
        End If
    End Sub
    Private Sub frmDoctor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub
    Private Sub frmDoctor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objBsMiscelleanous As BusServices.bsMiscelleanous
        Dim strParameterFileName As String
        Dim strReturnValue As String
        Try
            objBsMiscelleanous = New BusServices.bsMiscelleanous
            strParameterFileName = gstrFilePath_IbisParameter & "IbisParameters.xml"
            strReturnValue = ""
            ' Runs before CmdCancel_Click because ActionState, called from there, combines each
            ' button state with these rights flags.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call CmdCancel_Click(sender, e)
            Call SetGridTitle()
            ' One row leaves only the header row; RowHeightMin applies to the rows fillFlx adds
            ' later.
            flxDoctorList.Rows = 1
            flxDoctorList.RowHeightMin = 365
            Call FillCombo()
            CmbLocation.Focus()
            ' The value is looked up in the parameter XML for the current company, line of
            ' business and location.
            gstrMultipleCustomersInDoctorMstr = objBsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode,
                                                                "gstrMultipleCustomersInDoctorMstr", strParameterFileName, "")
            If gstrMultipleCustomersInDoctorMstr = "TRUE" Then
                CmbCustomer.Visible = False
                chkListCustomer.Visible = True
                ' Multi-customer mode: the checklist replaces the combo and is taller, so every
                ' control below it moves down by the same 100 to keep the layout in step.
                chkListCustomer.Height = 115
                lblcode.Top += 100
                txtCode.Top += 100
                lblDoctor.Top += 100
                txtName.Top += 100
                lblAddress1.Top += 100
                lblAddress2.Top += 100
                lblPhone.Top += 100
                lblCity.Top += 100
                lblState.Top += 100
                lblPin.Top += 100
                lblemail.Top += 100
                lblFax.Top += 100
                lblActive.Top += 100
                txtAddress1.Top += 100
                txtAddress2.Top += 100
                txtPhone.Top += 100
                txtCity.Top += 100
                cmbState.Top += 100
                txtPin.Top += 100
                txtEmail.Top += 100
                txtFax.Top += 100
                chkStatus.Top += 100
            Else
                CmbCustomer.Visible = True
                chkListCustomer.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the location and state combos from one dataset that holds the tables sndHoLocation and
    ''' sndHoState. An empty table leaves its combo unfilled, and any failure is rethrown as an
    ''' ApplicationException carrying the form type and method name, which frmDoctor_Load then
    ''' shows.
    ''' </summary>
    Private Sub FillCombo()
        Dim dstCombos As New DataSet
        Dim ObjBSDoctor As New BusServices.bsDoctor
        Dim ObjUtil As New Utilities.Utilities
        Dim strRetVal As String = ""
        Try
            ' The head office location code "HDOF" passes "%" in place of its own code when asking
            ' for locations.
            If gStrLocCode = "HDOF" Then
                dstCombos = ObjBSDoctor.GetLocationsAndStates(gStrCompCode, "%")
            Else
                dstCombos = ObjBSDoctor.GetLocationsAndStates(gStrCompCode, gStrLocCode)
            End If
            If strRetVal <> "" Then
                MsgBox(strRetVal, MsgBoxStyle.OkOnly)
                Exit Try
            End If
            If Not IsNothing(dstCombos) Then
                Dim strColumnName() As String
                Dim strStateColumnName() As String
                If dstCombos.Tables("sndHoLocation").Rows.Count > 0 Then
                    ' The first name is the text shown in the combo. The second is what other
                    ' methods read back as col2, the location id.
                    strColumnName = New String() {"LOC_NAME", "LOC_ID"}
                    With ObjUtil
                        .Fill_IBISCombo(CmbLocation, dstCombos.Tables("sndHoLocation"), strColumnName)
                    End With
                End If
                If dstCombos.Tables("sndHoState").Rows.Count > 0 Then
                    strStateColumnName = New String() {"STATE_NAME", "STATE_ID"}
                    With ObjUtil
                        .Fill_IBISCombo(cmbState, dstCombos.Tables("sndHoState"), strStateColumnName)
                    End With
                End If
            End If
            ' Outside head office the first location is selected at once; a head office user has
            ' to pick one.
            If gStrLocCode <> "HDOF" Then
                CmbLocation.SelectedIndex = 0
            End If
        Catch ex As Exception
            Dim str() As String = {ex.Message, vbCrLf, TypeName(Me) & ":" & ex.TargetSite.Name}
            Throw New ApplicationException(String.Concat(str))
        End Try
        dstCombos = Nothing
        ObjBSDoctor = Nothing
        ObjUtil = Nothing
    End Sub
    ''' <summary>
    ''' Builds the 16 grid columns, 0 to 15. The id, address, contact and customer columns get width
    ''' 0, so they stay hidden but still hold the data ListData copies back into the fields. Only
    ''' Code, Name, City, State and Status are visible.
    ''' </summary>
    Private Sub SetGridTitle()
        With flxDoctorList
            .Cols = enflx.LastColumn
            .ColWidth(0) = 250
            .ColWidth(enflx.ACC_CODE) = 1500
            .ColWidth(enflx.ACC_ID) = 0
            .ColWidth(enflx.ACC_NAME) = 2800
            .ColWidth(enflx.ADDRESS1) = 0
            .ColWidth(enflx.ADDRESS2) = 0
            .ColWidth(enflx.City) = 1250
            .ColWidth(enflx.Cust_ID) = 0
            .ColWidth(enflx.CUST_NAME) = 0
            .ColWidth(enflx.E_MAIL) = 0
            .ColWidth(enflx.FAX) = 0
            .ColWidth(enflx.PHONE) = 0
            .ColWidth(enflx.PIN) = 0
            .ColWidth(enflx.STATE_ID) = 0
            .ColWidth(enflx.State_Name) = 1500
            .ColWidth(enflx.Status) = 600
            .TextMatrix(0, enflx.ACC_CODE) = "Code"
            .TextMatrix(0, enflx.ACC_NAME) = "Name"
            .TextMatrix(0, enflx.City) = "City"
            .TextMatrix(0, enflx.State_Name) = "State"
            .TextMatrix(0, enflx.CUST_NAME) = "Cutomer Name"
            .TextMatrix(0, enflx.Status) = "Status"
        End With
    End Sub
    ''' <summary>
    ''' Every button is first disabled, then each one is enabled only when both the requested state
    ''' and the matching right are true. Edit also needs a loaded record, which means a non-empty
    ''' txtName.Tag. For example, CmdCancel_Click passes (True, False, False, False, True), which
    ''' leaves only Add and Find available.
    ''' </summary>
    Private Sub ActionState(ByVal blnAdd As Boolean, ByVal blnEdit As Boolean, _
                    ByVal blnSave As Boolean, ByVal blnDelete As Boolean, _
                    ByVal blnFind As Boolean)
        CmdAdd.Enabled = False
        CmdEdit.Enabled = False
        CmdSave.Enabled = False
        CmdFind.Enabled = False
        CmdDelete.Enabled = False

        CmdAdd.Enabled = blnAdd And mblnCanAdd
        CmdEdit.Enabled = blnEdit And (txtName.Tag <> "") And mblnCanEdit
        CmdDelete.Enabled = blnDelete And mblnCanDelete
        CmdSave.Enabled = blnSave And mblnCanSave
        CmdFind.Enabled = blnFind And mblnCanFind

    End Sub
    ''' <summary>
    ''' Loads the customers of the selected location into both the combo and the checklist. It does
    ''' nothing without a location, and nothing when they are already loaded for that location.
    ''' </summary>
    Private Sub cmdGetCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetCustomers.Click
        'This subroutine gets the customers and fills the customer combo
        If CmbLocation.SelectedIndex = -1 Then
            Exit Sub
        ElseIf mblnCustomersAdded = True Then
            Exit Sub
        End If

        Dim dstCustomers As New DataSet
        Dim ObjBSDoctor As New BusServices.bsDoctor
        Dim ObjUtil As New Utilities.Utilities
        Dim strRetVal As String = ""
        Dim i As Integer

        Dim lvwDoctor As ListViewItem

        Try
            CmbCustomer.Items.Clear()
            ' col2 of the location item is its LOC_ID, the second column given to Fill_IBISCombo
            ' in FillCombo.
            dstCustomers = ObjBSDoctor.GetCustomers(gStrCompCode, CType(CmbLocation.SelectedItem, Object).col2)
            ' The sorted DefaultView feeds both the combo, through ToTable, and the loop below, so
            ' both show customers in ACC_NAME order.
            dstCustomers.Tables("sndaccounts").DefaultView.Sort = ("ACC_NAME")
            fillCustomerCombo(dstCustomers.Tables("sndaccounts").DefaultView.ToTable, ObjUtil)
            chkListCustomer.Items.Clear()
            For i = 0 To dstCustomers.Tables("sndaccounts").DefaultView.Count - 1
                ' Item text is ACC_CODE, SubItems(1) is ACC_ID and SubItems(2) is ACC_NAME.
                ' CmdSave_Click and ListData both match customers on SubItems(1).
                lvwDoctor = New ListViewItem(CStr(dstCustomers.Tables("sndaccounts").DefaultView(i)("ACC_CODE")))
                lvwDoctor.SubItems.Add(dstCustomers.Tables("sndaccounts").DefaultView(i)("ACC_ID"))
                lvwDoctor.SubItems.Add(dstCustomers.Tables("sndaccounts").DefaultView(i)("ACC_NAME"))
                chkListCustomer.Items.Add(lvwDoctor)
            Next
            mblnCustomersAdded = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        dstCustomers = Nothing
        ObjBSDoctor = Nothing
        ObjUtil = Nothing
    End Sub
    ''' <summary>
    ''' Fills CmbCustomer with name, code and id, so col3 of a selected item is its ACC_ID. A null
    ''' or empty table leaves the combo untouched.
    ''' </summary>
    Private Sub fillCustomerCombo(ByVal dtCustomers As DataTable, ByVal objUtil As Utilities.Utilities)
        Dim strColumnName() As String
        Try
            If Not IsNothing(dtCustomers) Then
                If dtCustomers.Rows.Count > 0 Then
                    strColumnName = New String() {"ACC_NAME", "ACC_CODE", "ACC_ID"}
                    With objUtil
                        .Fill_IBISCombo(CmbCustomer, dtCustomers, strColumnName)
                    End With
                End If
            End If
        Catch ex As Exception
            Dim str() As String = {ex.Message, vbCrLf, TypeName(Me) & ":" & ex.TargetSite.Name}
            Throw New ApplicationException(String.Concat(str))
        End Try
    End Sub
    ''' <summary>
    ''' Shared reset used by Load, Save, Delete and Ctrl+R. The location selection is kept, but
    ''' customers must be loaded again for it.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearControls()
            mblnCustomersAdded = False
            ActionState(True, False, False, False, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing txtName.Tag drops the loaded record, so a later Save inserts. CmbLocation is left
    ''' as it is.
    ''' </summary>
    Private Sub ClearControls()
        'This subroutine clears all the controls and resets the form
        CmbCustomer.SelectedIndex = -1
        cmbState.SelectedIndex = -1
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtCode.Text = ""
        txtEmail.Text = ""
        txtFax.Text = ""
        txtInformation.Text = ""
        txtName.Text = ""
        txtPhone.Text = ""
        txtPin.Text = ""
        chkStatus.Checked = False
        flxDoctorList.Rows = 1
        txtName.Tag = ""
        chkListCustomer.Items.Clear()
    End Sub
    ''' <summary>
    ''' Checks the required fields in a fixed order and reports only the first one missing before
    ''' returning False. Trim makes a value of spaces count as empty. Address2, phone, e-mail and
    ''' fax are optional.
    ''' </summary>
    Private Function validateForm() As Boolean
        Dim strVal As String() = {}
        Try
            'This sub checks for the validations
            validateForm = False
            If CmbLocation.SelectedIndex = -1 Then
                MsgBox("Please select Location", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf cmbState.SelectedIndex = -1 Then
                MsgBox("Please select State", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf Trim(txtName.Text) = "" Then
                MsgBox("Please enter a name ", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf Trim(txtCode.Text) = "" Then
                MsgBox("Please enter a code ", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf Trim(txtCity.Text) = "" Then
                MsgBox("Please enter a City ", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf Trim(txtPin.Text) = "" Then
                MsgBox("Please enter a Pin ", MsgBoxStyle.OkOnly)
                Exit Function
            ElseIf Trim(txtAddress1.Text) = "" Then
                MsgBox("Please enter Address1 ", MsgBoxStyle.OkOnly)
                Exit Function
            End If
            validateForm = True
        Catch ex As Exception
            strVal = New String() {ex.Message, vbCrLf, TypeName(Me) & ":" & ex.TargetSite.Name}
            Throw New ApplicationException(String.Concat(strVal))
        End Try
    End Function
    ''' <summary>
    ''' Yes validates and saves, No discards the changes through CmdCancel_Click, and Cancel returns
    ''' with the edits kept.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        'This subroutine saves/updates the Doctor master
        Dim strSave As String
        Dim ObjBSDoctor As BusServices.bsDoctor
        Dim strSetValue As String
        Dim dtblCustomers As DataTable
        Dim drowCustomers As DataRow
        Dim i As Integer

        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        strSetValue = ""
        Select Case (MsgBox("Do you wish to save the changes", MsgBoxStyle.YesNoCancel, _
                                  "Message"))
            Case VB.MsgBoxResult.No
                Call CmdCancel_Click(sender, e)
            Case MsgBoxResult.Cancel
                Exit Sub
            Case MsgBoxResult.Yes
                If Not validateForm() Then Exit Sub
                ObjBSDoctor = New BusServices.bsDoctor
                Try
                    ' strSetValue stays "" when no single customer is selected.
                    If CmbCustomer.SelectedIndex <> -1 Then
                        strSetValue = CType(CmbCustomer.SelectedItem, Object).col3
                    End If

                    ' Builds a one-column table of the ACC_IDs of the checked customers. In
                    ' single-customer mode the list is hidden, so the user cannot check any and
                    ' the table normally goes empty.
                    dtblCustomers = New DataTable
                    dtblCustomers.Columns.Add("ACC_ID", Type.GetType("System.String"))
                    dtblCustomers.Columns("ACC_ID").DefaultValue = ""
                    dtblCustomers.TableName = "CUSTOMER"
                    For i = 0 To chkListCustomer.Items.Count - 1
                        drowCustomers = dtblCustomers.NewRow()
                        If chkListCustomer.Items(i).Checked Then
                            drowCustomers("ACC_ID") = chkListCustomer.Items(i).SubItems(1).Text
                            dtblCustomers.Rows.Add(drowCustomers)
                        End If
                    Next

                    ' An empty tag means no record was loaded, so the row is inserted. Otherwise
                    ' the tag is the ACC_ID of the record to update.
                    If txtName.Tag = "" Then 'Insert a new record

                        strSave = ObjBSDoctor.insertData(CType(CmbLocation.SelectedItem, Object).col2, gStrCompCode, txtName.Text, txtCode.Text, txtAddress1.Text, txtAddress2.Text, txtPhone.Text, txtCity.Text, txtPin.Text, CType(cmbState.SelectedItem, Object).col2, txtEmail.Text, txtFax.Text, strSetValue, dtblCustomers, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    Else
                        strSave = ObjBSDoctor.UpdateData(gStrCompCode, CType(CmbLocation.SelectedItem, Object).col2, txtName.Text, txtCode.Text, txtAddress1.Text, txtAddress2.Text, txtPhone.Text, txtCity.Text, txtPin.Text, CType(cmbState.SelectedItem, Object).col2, txtEmail.Text, txtFax.Text, strSetValue, dtblCustomers, txtName.Tag, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    End If
                    ' A non-empty return string from the business layer is shown to the user as it
                    ' stands.
                    If strSave <> "" Then
                        MsgBox(strSave, MsgBoxStyle.OkOnly)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
                End Try
                ' Runs whether the save worked or failed, so the form is always cleared and set
                ' back to Add/Find mode afterwards.
                Call CmdCancel_Click(1, e)
                ObjBSDoctor = Nothing
        End Select
    End Sub
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        'This subroutine delete the Doctor record from the database
        Dim ObjBSDoctor As BusServices.bsDoctor
        Dim strDel As String
        ' Both the right and the enabled button are checked because the keyboard shortcut calls
        ' this handler directly.
        If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub
        ObjBSDoctor = New BusServices.bsDoctor
        strDel = ""
        Try
            ' Without a loaded record nothing is deleted, but the form is still reset below.
            If txtName.Tag <> "" Then
                strDel = ObjBSDoctor.DeleteData(txtName.Tag, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                If strDel <> "" Then
                    MsgBox(strDel, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ObjBSDoctor = Nothing
        Call CmdCancel_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Clears the fields and leaves only Save enabled; the empty tag makes that Save an insert.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
        Try
            ClearControls()
            mblnCustomersAdded = False
            ActionState(False, False, True, False, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the loaded fields and tag, so Save updates the same record; only Save stays enabled.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        Try
            ActionState(False, False, True, False, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Searches doctors in the selected location using the entered code and name through
    ''' PrepareSQL, plus the chosen customer, state, city and status, then shows the results in the
    ''' grid.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        'This subroutine displays the Doctor records in thr Datagrid based on the Filtering conditions
        Dim dstDoctors As DataSet
        Dim strCustomer As String
        Dim strPlaceId As String
        Dim strCode As String
        Dim strSql As String
        Dim ObjBSDoctor As BusServices.bsDoctor
        Dim ObjUtil As Utilities.Utilities

        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub

        If CmbLocation.SelectedIndex = -1 Then
            MsgBox("Please select location", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ObjBSDoctor = New BusServices.bsDoctor
        ObjUtil = New Utilities.Utilities
        dstDoctors = New DataSet
        strCustomer = ""
        strPlaceId = ""
        strCode = ""
        strSql = ""

        strSql = PrepareSQL()

        If CmbCustomer.SelectedIndex <> -1 Then
            ' col3 is the customer ACC_ID and the state's col2 is its STATE_ID; empty strings are
            ' sent when nothing is selected.
            strCustomer = CType(CmbCustomer.SelectedItem, Object).col3
        End If
        If cmbState.SelectedIndex <> -1 Then
            strPlaceId = CType(cmbState.SelectedItem, Object).col2
        End If
        Try
            dstDoctors = ObjBSDoctor.GetDoctors(gStrCompCode, mblnCustomersAdded, CType(CmbLocation.SelectedItem, Object).col2, strCustomer, txtName.Text, txtCode.Text, txtCity.Text, strPlaceId, CStr(IIf(chkStatus.Checked = True, "N", "Y")), strSql)
            ' When customers are not yet loaded, the sndAccounts table from this result fills the
            ' customer combo. The flag set below stops later searches from refilling it.
            If Not mblnCustomersAdded Then
                fillCustomerCombo(dstDoctors.Tables("sndAccounts"), ObjUtil)
            End If
            fillFlx(dstDoctors)
            ' After a reset the tag is empty and the button states stay unchanged; they move to
            ' Add/Edit/Delete/Find only when a record is loaded.
            If txtName.Tag <> "" Then
                ActionState(True, True, False, True, True)
            End If
            mblnCustomersAdded = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ObjBSDoctor = Nothing
        dstDoctors = Nothing
        ObjUtil = Nothing
    End Sub
    ''' <summary>
    ''' Builds the extra filter text as prefix LIKE matches on code and name, with each single quote
    ''' doubled. For example, a code of AB'1 gives " AND I.ACC_CODE LIKE 'AB''1%'   ". The code is
    ''' trimmed, the name is used as typed, and on an exception the message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function PrepareSQL() As String
        Dim strsql As String
        Try
            strSql = ""
            If Trim(txtCode.Text) <> "" Then
                strSql = strSql & " AND I.ACC_CODE LIKE '" & Replace(Trim(txtCode.Text), "'", "''") & "%'   "
            End If
            If Trim(txtName.Text) <> "" Then
                strSql = strSql & "  AND I.ACC_NAME Like '" & Replace(txtName.Text, "'", "''") & "%'   "
            End If
            Return strSql
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    ''' <summary>
    ''' Copies the current grid row into the detail fields and keeps its ACC_ID in txtName.Tag for
    ''' Save, Edit and Delete.
    ''' </summary>
    Private Sub ListData()
        Dim i As Integer
        Dim j As Integer
        Dim ds As DataSet
        Dim fView As String

        Dim ds1 As DataSet
        Dim ObjBSDoctor As BusServices.bsDoctor
        Dim ObjUtil As Utilities.Utilities
        Dim lvwDoctor As ListViewItem
        Try
            ds1 = New DataSet
            ds = New DataSet
            ObjBSDoctor = New BusServices.bsDoctor
            ObjUtil = New Utilities.Utilities
            With flxDoctorList
                txtName.Tag = .TextMatrix(.Row, enflx.ACC_ID)
                ' The combos are set by their display text only when the hidden id column has a
                ' value.
                If Trim(.TextMatrix(.Row, enflx.Cust_ID)) <> "" Then
                    CmbCustomer.Text = .TextMatrix(.Row, enflx.CUST_NAME)
                End If
                If Trim(.TextMatrix(.Row, enflx.STATE_ID)) <> "" Then
                    cmbState.Text = .TextMatrix(.Row, enflx.State_Name)
                End If
                txtAddress1.Text = .TextMatrix(.Row, enflx.ADDRESS1)
                txtAddress2.Text = .TextMatrix(.Row, enflx.ADDRESS2)
                txtCity.Text = .TextMatrix(.Row, enflx.City)
                txtCode.Text = .TextMatrix(.Row, enflx.ACC_CODE)
                txtEmail.Text = .TextMatrix(.Row, enflx.E_MAIL)
                txtFax.Text = .TextMatrix(.Row, enflx.FAX)
                txtName.Text = .TextMatrix(.Row, enflx.ACC_NAME)
                txtPhone.Text = .TextMatrix(.Row, enflx.PHONE)
                txtPin.Text = .TextMatrix(.Row, enflx.PIN)
                ' Only "N" clears the Active box; any other status value checks it.
                If .TextMatrix(.Row, enflx.Status) = "N" Then
                    chkStatus.Checked = False
                Else
                    chkStatus.Checked = True
                End If
                tabDoctor.SelectedTab = tbDetails
            End With
            ' In multi-customer mode it reloads every customer of the location, sorted by name,
            ' then checks those linked to this doctor by matching CUST_ID against the ACC_ID in
            ' SubItems(1).
            If gstrMultipleCustomersInDoctorMstr = "TRUE" Then 'Added on 24/11/2009
                Dim i1, j1 As Integer
                ds1 = ObjBSDoctor.GetCustomers(gStrCompCode, CType(CmbLocation.SelectedItem, Object).col2)
                ds = ObjBSDoctor.GetInstitutionCustomers(gStrCompCode, CType(CmbLocation.SelectedItem, Object).col2, txtName.Tag)
                ds1.Tables("sndAccounts").DefaultView.Sort = ("ACC_NAME")
                chkListCustomer.Items.Clear()

                For i = 0 To ds1.Tables("sndAccounts").DefaultView.Count - 1
                    lvwDoctor = New ListViewItem(CStr(ds1.Tables("sndAccounts").DefaultView(i)("ACC_CODE")))
                    lvwDoctor.SubItems.Add(ds1.Tables("sndAccounts").DefaultView(i)("ACC_ID"))
                    lvwDoctor.SubItems.Add(ds1.Tables("sndAccounts").DefaultView(i)("ACC_NAME"))
                    chkListCustomer.Items.Add(lvwDoctor)
                Next

                For i1 = 0 To ds.Tables(0).Rows.Count - 1
                    For j1 = 0 To chkListCustomer.Items.Count - 1
                        If chkListCustomer.Items(j1).SubItems(1).Text = ds.Tables("Customer").Rows(i1)("CUST_ID") Then
                            chkListCustomer.Items(j1).Checked = True
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            Dim str() As String = {ex.Message, vbCrLf, TypeName(Me) & ":" & ex.TargetSite.Name}
            Throw New ApplicationException(String.Concat(str))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the sndinstitution table. Row 0 is the header, so data row i lands in
    ''' grid row i + 1.
    ''' </summary>
    Private Sub fillFlx(ByVal dstDoctors As DataSet)
        flxDoctorList.Rows = 1
        Try
            With dstDoctors.Tables("sndinstitution")
                Dim dRow As DataRow
                For i As Integer = 0 To .Rows.Count - 1
                    flxDoctorList.Rows = flxDoctorList.Rows + 1
                    dRow = .Rows(i)
                    flxDoctorList.TextMatrix(i + 1, enflx.ACC_CODE) = dRow.Item("ACC_CODE")
                    flxDoctorList.TextMatrix(i + 1, enflx.ACC_ID) = dRow.Item("ACC_ID")
                    flxDoctorList.TextMatrix(i + 1, enflx.ACC_NAME) = dRow.Item("ACC_NAME")
                    flxDoctorList.TextMatrix(i + 1, enflx.ADDRESS1) = dRow.Item("ADDRESS1")
                    flxDoctorList.TextMatrix(i + 1, enflx.ADDRESS2) = dRow.Item("ADDRESS2")
                    flxDoctorList.TextMatrix(i + 1, enflx.City) = dRow.Item("City")
                    ' Null customer fields become "", so ListData reads an empty Cust_ID and
                    ' leaves the customer combo as it is.
                    flxDoctorList.TextMatrix(i + 1, enflx.Cust_ID) = IIf(IsDBNull(dRow.Item("Cust_ID")) = True, "", dRow.Item("Cust_ID"))
                    flxDoctorList.TextMatrix(i + 1, enflx.CUST_NAME) = IIf(IsDBNull(dRow.Item("Cust_Name")) = True, "", dRow.Item("Cust_Name"))
                    flxDoctorList.TextMatrix(i + 1, enflx.E_MAIL) = dRow.Item("E_MAIL")
                    flxDoctorList.TextMatrix(i + 1, enflx.FAX) = dRow.Item("FAX")
                    flxDoctorList.TextMatrix(i + 1, enflx.PHONE) = dRow.Item("PHONE")
                    flxDoctorList.TextMatrix(i + 1, enflx.PIN) = dRow.Item("PIN")
                    flxDoctorList.TextMatrix(i + 1, enflx.STATE_ID) = dRow.Item("STATEID")
                    flxDoctorList.TextMatrix(i + 1, enflx.State_Name) = dRow.Item("State_Name")
                    flxDoctorList.TextMatrix(i + 1, enflx.Status) = dRow.Item("Status")
                    dRow = Nothing
                Next
            End With
            ' The list tab is brought forward only when at least one doctor was found.
            If flxDoctorList.Rows > 1 Then
                tabDoctor.SelectedTab = tbList
            End If
        Catch ex As Exception
            Dim str() As String = {ex.Message, vbCrLf, TypeName(Me) & ":" & ex.TargetSite.Name}
            Throw New ApplicationException(String.Concat(str))
        End Try
    End Sub
    ''' <summary>
    ''' A new location invalidates the loaded customers, so the flag is reset and the combo and checklist emptied,
    ''' and the next Find or Get Customers reloads them.
    ''' </summary>
    Private Sub CmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLocation.SelectedIndexChanged
        Try
            mblnCustomersAdded = False
            CmbCustomer.SelectedIndex = -1
            CmbCustomer.Items.Clear()
            chkListCustomer.Items.Clear()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flxDoctorList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxDoctorList.DblClick
        Dim blnValue As Boolean = True
        Try
            ' A double-click on the header row, outside the selector column, sorts by that column,
            ' with the grid hidden while FlexSort runs. On a data row it loads the current row.
            If flxDoctorList.MouseRow = 0 And flxDoctorList.MouseCol <> 0 Then
                flxDoctorList.Visible = False
                FlexSort(flxDoctorList)
                flxDoctorList.Visible = True
            ElseIf flxDoctorList.MouseRow > 0 And flxDoctorList.Row > 0 Then
                ListData()
                ' Edit and Delete are enabled directly, subject only to their rights, without going
                ' through ActionState.
                CmdEdit.Enabled = blnValue And mblnCanEdit
                CmdDelete.Enabled = blnValue And mblnCanDelete
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub chkListCustomer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub chkListCustomer_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub chkListCustomer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub chkListCustomer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Type-to-search in the results: FlexFind gets the grid, the criteria label and the key code,
    ''' and the label text is the search string. When that text is empty, only the "search" caption
    ''' is hidden.
    ''' </summary>
    Private Sub flxDoctorList_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxDoctorList.KeyPressEvent
        If flxDoctorList.Rows > 1 Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            FlexFind(flxDoctorList, lblSearchCriteria, e.keyAscii)
            If Len(lblSearchCriteria.Text) = 0 Then
                lblSearch.Visible = False
            End If
        End If
    End Sub

    Private Sub chkListCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkListCustomer.SelectedIndexChanged

    End Sub
End Class
