Imports VB = Microsoft.VisualBasic

''' <summary>
''' Runs the supplier master screen. On load it applies the user's rights, fills the state and GST
''' type combos, enters browse mode, colours the mandatory fields and lays out the list grid. Find
''' loads every account into the grid, and double-clicking a grid row copies that account into the
''' detail fields and enables Edit. Add and Edit switch to an action state where only Save is
''' active, tracked by BlnAddFlag and BlnEditFlag. Save validates, inserts or updates through the
''' business service, then returns to browse mode, which clears both the fields and the grid. Helper
''' functions rethrow failures as ApplicationException tagged with the form type and method, and the
''' button handlers catch these and show a message box.
''' </summary>
Public Class frmSupplier
    Inherits System.Windows.Forms.Form

#Region "Constants & Variables"

    Private fgrow As Integer
    ''' <summary>
    ''' Mode flags. BlnAddFlag is set by Add and BlnEditFlag by Edit. CmdSave_Click inserts when
    ''' BlnAddFlag is set, otherwise updates when BlnEditFlag is set, and both BrowseState and a
    ''' completed Save clear them.
    ''' </summary>
    Private BlnAddFlag As Boolean
    Private BlnEditFlag As Boolean
    Private BlnDeleteFlag As Boolean
    ''' <summary>
    ''' Permission flags read by every button guard and by BrowseState and ActionState. Nothing else
    ''' in this class assigns them: they are passed to SetRightsAndlabels1 in Load, and any that
    ''' stay False keep their action disabled.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key handed to SetRightsAndlabels1 during Load, so the caller must set it before
    ''' the form loads.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Grid column indexes, starting at 1 because column 0 is the narrow leading column. The values
    ''' are positional, so inserting a member shifts every later column, and the Cols = 12 count in
    ''' flxSupplierListName must grow with it.
    ''' </summary>
    Private Enum EnumSupplierList
        mstrAccName = 1
        mstrAccId
        mstrShortName
        mstrAdd1
        mstrAdd2
        mcCity
        mstrState
        mstrCST
        mstrLST
        mstrDLNo
        mstrAccInterface
    End Enum
#End Region

    ''' <summary>
    ''' Runs on every close, however the form was closed, handing the form to Main.EnableMenus.
    ''' </summary>
    Private Sub frmSupplier_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call Main.EnableMenus(Me)
    End Sub

    Private Sub frmSupplier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Rights come first because BrowseState, called below, enables Add and Find from the
            ' flags handed to this call.
            Call Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call FillCombo()
            Call BrowseState()
            Call MandatoryFields()
            Call flxSupplierListName()
        Catch ex As Exception
            ' Helper failures arrive here as the ApplicationException built in the helpers, so the
            ' message already names the form type and failing method.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the list grid with 12 columns: column 0 is a narrow leading column, then one column
    ''' per EnumSupplierList member (1 to 11). Only name, short name, city and state get headings
    ''' and a visible width; the rest are width 0, so they hold data without showing it.
    ''' </summary>
    Function flxSupplierListName()
        '*********************************************************************************
        'Procedure 	: flxSupplierListName
        'Purpose  	: set the column names in Supplier List
        'Parameters 	: None
        '**********************************************************************************
        Try
            With flxSupplierList
                .Cols = 12
                .set_TextMatrix(0, EnumSupplierList.mstrAccName, "Name")
                .set_TextMatrix(0, EnumSupplierList.mstrShortName, "Short Name")
                .set_TextMatrix(0, EnumSupplierList.mcCity, "City")
                .set_TextMatrix(0, EnumSupplierList.mstrState, "State")

                ' Widths are in twips, as the flex grid uses. A width of 0 hides a column, but
                ' FillflxSupplierList still writes to it.
                .set_ColWidth(0, 250)
                .set_ColWidth(EnumSupplierList.mstrAccId, 0)
                .set_ColWidth(EnumSupplierList.mstrAccName, 3000)
                .set_ColWidth(EnumSupplierList.mstrShortName, 1400)
                .set_ColWidth(EnumSupplierList.mstrAdd1, 0)
                .set_ColWidth(EnumSupplierList.mstrAdd2, 0)
                .set_ColWidth(EnumSupplierList.mcCity, 1500)
                .set_ColWidth(EnumSupplierList.mstrState, 1600)
                .set_ColWidth(EnumSupplierList.mstrCST, 0)
                .set_ColWidth(EnumSupplierList.mstrLST, 0)
                .set_ColWidth(EnumSupplierList.mstrDLNo, 0)
                .set_ColWidth(EnumSupplierList.mstrAccInterface, 0)

                .set_ColAlignment(EnumSupplierList.mstrAccName, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumSupplierList.mstrShortName, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumSupplierList.mcCity, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                .set_ColAlignment(EnumSupplierList.mstrState, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            End With
        Catch ex As Exception
            ' Wraps the failure with the form type and the failing method name; the calling event
            ' handler shows it in a message box.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Marks the required inputs with a Bisque background. The colour is only a cue; the actual
    ''' checks are in FormValidation.
    ''' </summary>
    Public Sub MandatoryFields()
        '*********************************************************************************
        'Procedure  : MandatoryFields
        'Purpose    : To Set Mandatory Fields
        '*********************************************************************************

        With Me


            txtACC_NAME.BackColor = Color.Bisque
            icmbstate_id.BackColor = Color.Bisque
            txtACC_SHORT.BackColor = Color.Bisque
            txtGSTNo.BackColor = Color.Bisque
            CmbGSTType.BackColor = Color.Bisque

        End With
    End Sub

    ''' <summary>
    ''' Browse mode. Only Add and Find may be enabled, and only when permitted. Edit, Delete and
    ''' Save are disabled, the grid is cut back to its header row, both mode flags are cleared and
    ''' the fields are emptied.
    ''' </summary>
    Function BrowseState()
        Dim mblnAdd As Boolean = True
        '*********************************************************************************
        'Procedure : BrowseState
        'Purpose   : To Set State 
        '*********************************************************************************
        Try
            With Me
                .CmdAdd.Enabled = mblnAdd And mblnCanAdd
                .CmdEdit.Enabled = False
                .CmdDelete.Enabled = False
                .CmdSave.Enabled = False
                .CmdFind.Enabled = mblnAdd And mblnCanFind
                ' Rows = 1 keeps only the header row, so the list must be refilled with Find
                ' before a row can be double-clicked again.
                .flxSupplierList.Rows = 1
                fgrow = 1
            End With
            BlnAddFlag = False
            BlnEditFlag = False

            ' ClearForm also blanks txtInformation, so callers that want a status message set it
            ' after this call, as CmdCancel_Click does.
            Call ClearForm()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Empties every detail field, including the hidden txtACC_ID. CmdEdit_Click then refuses to
    ''' edit until a grid row is loaded again.
    ''' </summary>
    Function ClearForm()
        '*********************************************************************************
        'Procedure	: ClearForm
        'Purpose	: To Clear field on the form
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        With Me
            ' A single space rather than empty text. Every check on this field trims it first, so
            ' it still counts as empty.
            .txtACC_NAME.Text = " "
            .txtACC_SHORT.Text = ""
            .txtADD1.Text = ""
            .txtADD2.Text = ""
            .txtACC_CITY.Text = ""
            .txtCST.Text = ""
            .txtLST.Text = ""
            .txtDLN.Text = ""
            .icmbstate_id.Text = ""
            .icmbstate_id.SelectedText = ""
            .txtInformation.Text = ""
            .txtACC_ID.Text = ""
            .txtphone.Text = ""
            .txtContactPerson.Text = ""
            .txtemail.Text = ""
            .txtdln1.Text = ""
            .txtGSTNo.Text = ""
            .CmbGSTType.Text = ""
            ' SelectedIndex -1 drops the selection, so SelectedValue no longer returns a GST code.
            .CmbGSTType.SelectedIndex = -1
        End With
    End Function
    ''' <summary>
    ''' Makes the account-master web call and shows any error message it reports, then fills the
    ''' state and GST type combos.
    ''' </summary>
    Function FillCombo()
        '*********************************************************************************
        'Procedure	:FillCombo
        'Purpose	: Populates Combo control with values from the Database
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        Try
            Dim MadoSupplierRs As DataSet = New DataSet
            Dim objWsCalls As BusServices.WsOrderEntry.SndOrderEntry = New BusServices.WsOrderEntry.SndOrderEntry
            Dim objSupplier As New BusServices.bsOrderEntry
            MadoSupplierRs = objSupplier.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objWsCalls)
            ' An empty ErrorMessage means the call reported no error. A non-empty one is only
            ' shown, and loading continues with the combos.
            If objWsCalls.ErrorMessage <> "" Then
                MsgBox(objWsCalls.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If
            objSupplier = Nothing
            MadoSupplierRs = Nothing
            objWsCalls = Nothing
            FillStates()
            FillGSTType()

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Reloads the state combo from bsProductCST.FillState. Old items are cleared first so repeated
    ''' calls do not duplicate entries.
    ''' </summary>
    Function FillStates() As String

        Try

            '*********************************************************************************
            'Procedure	: FillStates
            'Purpose	: to fill the State_Short combo box
            'Parameters	: None
            'Return		: None
            '*********************************************************************************
            Dim madoStateRs As New DataSet
            Dim objCombos As New Utilities.Utilities
            Dim objSupplier As New BusServices.bsProductCST
            Dim strPara(3) As String

            icmbstate_id.Text = ""
            icmbstate_id.Items.Clear()

            madoStateRs = objSupplier.FillState()

            ' Fill StateShort
            strPara(0) = "STATE_NAME"
            ' Column order for Fill_IBISCombo. The name is the only visible column, since the
            ' designer sets widths 220;0;0;0. CmdSave_Click reads col3 of the selected item, the
            ' third column named here, as the state value it passes to the save calls.
            strPara(1) = "STATE_SHORT"
            strPara(2) = "STATE_ID"
            strPara(3) = ""
            objCombos.Fill_IBISCombo(icmbstate_id, madoStateRs, strPara)
            objCombos = Nothing
            objCombos = Nothing
            '***************************

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Builds a fixed three-row table of GST types, pairing display text with a one-letter code,
    ''' and binds it so SelectedValue returns the code rather than the text.
    ''' </summary>
    Function FillGSTType() As String
        Try
            Dim ObjRow As DataRow
            Dim tblGSTType As New DataTable("GSTType")
            Dim ObjDS As New DataSet

            ' Both columns default to empty text so a new row never holds DBNull.
            tblGSTType.Columns.Add("GSTType", System.Type.GetType("System.String"))
            tblGSTType.Columns("GSTType").DefaultValue = ""
            tblGSTType.Columns.Add("ID", System.Type.GetType("System.String"))
            tblGSTType.Columns("ID").DefaultValue = ""

            ObjRow = tblGSTType.NewRow()
            ObjRow("GSTType") = "Register"
            ObjRow("ID") = "R"
            tblGSTType.Rows.Add(ObjRow)

            ObjRow = tblGSTType.NewRow()
            ObjRow("GSTType") = "Non-Register"
            ObjRow("ID") = "N"
            tblGSTType.Rows.Add(ObjRow)

            ObjRow = tblGSTType.NewRow()
            ObjRow("GSTType") = "Composite"
            ObjRow("ID") = "C"
            tblGSTType.Rows.Add(ObjRow)


            With ObjDS
                .Tables.Add(tblGSTType)
                ' These display strings must match the ones SetData writes into CmbGSTType.Text
                ' when it maps a stored code back.
                CmbGSTType.DataSource = .Tables("GSTType")
                CmbGSTType.DisplayMember = "GSTType"
                CmbGSTType.ValueMember = "ID"
                ' Binding a data source selects the first row, so the index is reset to leave no
                ' GST type chosen until the user picks one.
                CmbGSTType.SelectedIndex = -1
            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        '*********************************************************************************
        'Procedure : CmdAdd_Click
        'Purpose   : To add a new recored in to table
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        Try
            ' The guard repeats the button state because the Ctrl shortcut in frmSupplier_KeyPress
            ' calls this handler directly, even while the button is disabled.
            If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
            tabBankBook.SelectedIndex = 0
            ' Set before ActionState so that, with BlnEditFlag False, ActionState clears the
            ' fields for a new record.
            BlnAddFlag = True
            Call ActionState()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Action mode shared by Add and Edit. It focuses the name box, leaves only Save enabled (if
    ''' permitted) and shows Adding, which CmdEdit_Click then overwrites with Editing.
    ''' </summary>
    Function ActionState()
        Dim mblnAdd As Boolean = True
        '*********************************************************************************
        'Procedure	: ActionState
        'Return		: None
        '*********************************************************************************
        Try
            With Me
                .txtACC_NAME.Focus()
                .CmdAdd.Enabled = False
                .CmdEdit.Enabled = False
                .CmdSave.Enabled = mblnAdd And mblnCanSave
                .CmdDelete.Enabled = False
                .CmdFind.Enabled = False
                .txtInformation.Text = "Adding"
            End With

            ' In edit mode the loaded supplier must stay in the fields, so only an add clears
            ' them.
            If BlnEditFlag = False Then
                Call ClearForm()
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        '*********************************************************************************
        'Procedure	: CmdSave_Click
        'Purpose	: To Save Records in the Table
        'Parameters	: None
        'Return		: None
        '*********************************************************************************

        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub

        Try
            Dim objSupplier As New BusServices.bsSupplier
            ' Three outcomes. No discards the entry and returns to browse mode. Cancel leaves the
            ' form in its current mode with the entries intact. Yes validates and then inserts or
            ' updates.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    Call BrowseState()
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' A failed validation exits with both mode flags still set, so the user can
                    ' correct the fields and press Save again.
                    If FormValidation() = False Then
                        Exit Sub
                    End If
                    Dim strInsertupdateQry As String
                    If BlnAddFlag = True Then
                        ' SelectedItem cannot be Nothing here because FormValidation rejects that
                        ' case. The insert call returns a message, which is shown to the user.
                        strInsertupdateQry = objSupplier.InsertData(Trim(txtACC_NAME.Text), Trim(txtACC_SHORT.Text), "%", Trim(txtADD1.Text), Trim(txtADD2.Text), Trim(txtACC_CITY.Text), CStr(icmbstate_id.SelectedItem.col3), Trim(txtCST.Text), Trim(txtLST.Text), Trim(txtDLN.Text), Trim(txtdln1.Text), Trim(txtContactPerson.Text), Trim(txtphone.Text), Trim(txtemail.Text), gStrCompCode, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, Trim(txtGSTNo.Text), Trim(CmbGSTType.SelectedValue))
                        MsgBox(strInsertupdateQry, MsgBoxStyle.Information, "Message")
                        objSupplier = Nothing
                        strInsertupdateQry = Nothing
                    ElseIf BlnEditFlag = True Then
                        ' Updates the record identified by the hidden txtACC_ID, which SetData
                        ' filled when the row was loaded. Its return value is not shown.
                        objSupplier.UpdateData(Trim(txtACC_ID.Text), "", Trim(txtACC_NAME.Text), Trim(txtACC_SHORT.Text), "%", Trim(txtADD1.Text), Trim(txtADD2.Text), Trim(txtACC_CITY.Text), CStr(icmbstate_id.SelectedItem.col3), Trim(txtCST.Text), Trim(txtLST.Text), Trim(txtDLN.Text), Trim(txtdln1.Text), Trim(txtContactPerson.Text), Trim(txtphone.Text), Trim(txtemail.Text), gStrCompCode, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, Trim(txtGSTNo.Text), Trim(CmbGSTType.SelectedValue))
                    End If
                    ' BrowseState clears both the fields and the grid, so after a save the list
                    ' must be found again.
                    Call BrowseState()
            End Select

            ' Reached after both Yes and No; Cancel returns earlier and keeps the mode flags.
            BlnAddFlag = False
            BlnEditFlag = False
            BlnDeleteFlag = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when every check passes. Each failure shows a message, focuses the
    ''' offending control and leaves the False result set at the start. Checks run in order: name,
    ''' duplicate name on add, short name, duplicate short name on add, state, then the two GST
    ''' rules.
    ''' </summary>
    Function FormValidation() As Boolean
        '*********************************************************************************
        'Procedure	:FormValidation
        'Parameters	: None
        'Date		: dec 2004
        '*********************************************************************************
        '***************Declare variables ***************************
        Dim mdoRec1 As DataSet
        Dim objbsStore As BusServices.bsSupplier
        '*************************************************************
        Try
            FormValidation = False
            objbsStore = New BusServices.bsSupplier
            With Me
                If Trim(.txtACC_NAME.Text) = "" Then
                    MsgBox("Enter A/c Name", MsgBoxStyle.Information, "Message")
                    .txtACC_NAME.Text = ""
                    .txtACC_NAME.Focus()
                    Exit Function
                End If

                If BlnAddFlag = True Then
                    mdoRec1 = New DataSet
                    ' Any row returned for the trimmed name counts as a duplicate. Edits skip this
                    ' check, so an unchanged name cannot match its own record.
                    mdoRec1 = objbsStore.supplierNameCodeCheck(Trim(txtACC_NAME.Text))

                    If mdoRec1.Tables(0).DefaultView.Count > 0 Then
                        MsgBox("Entered Supplier Name already exists.", MsgBoxStyle.Information, "Message")
                        .txtACC_NAME.Focus()
                        Exit Function
                    End If
                End If

                If Trim(.txtACC_SHORT.Text) = "" Then
                    MsgBox("Enter Short A/c Name", MsgBoxStyle.Information, "Message")
                    .txtACC_SHORT.Text = ""
                    .txtACC_SHORT.Focus()
                    Exit Function
                End If

                If BlnAddFlag = True Then
                    mdoRec1 = New DataSet
                    ' Duplicate short names are looked up with the filter ACC_TYPE='C' passed to
                    ' the business service.
                    mdoRec1 = objbsStore.supplierCodeCheck(Trim(.txtACC_SHORT.Text), "ACC_TYPE='C'")
                    If mdoRec1.Tables(0).DefaultView.Count > 0 Then
                        MsgBox("Entered Supplier Short A/c Name already exists.", MsgBoxStyle.Information, "Message")
                        .txtACC_SHORT.Focus()
                        Exit Function
                    End If
                End If

                ' Text alone is not enough: CmdSave_Click reads SelectedItem.col3, so a missing
                ' SelectedItem must be rejected here.
                If Trim(.icmbstate_id.Text) = "" Or icmbstate_id.SelectedItem Is Nothing Then
                    MsgBox("Select the state", MsgBoxStyle.Information)
                    .icmbstate_id.Focus()
                    Exit Function
                End If

                ' With no GST number, Register, Composite or no type at all is rejected; only
                ' Non-Register may go without a number. For example, an empty number with
                ' Composite shows ENTER GST NO., while an empty number with Non-Register passes.
                If LTrim(RTrim(txtGSTNo.Text)) = "" Then
                    If CmbGSTType.SelectedValue = "R" Or CmbGSTType.SelectedValue = "C" Or CmbGSTType.SelectedIndex = -1 Then
                        MsgBox("ENTER GST NO. ", MsgBoxStyle.Information, "Message")
                        txtGSTNo.Focus()
                        Exit Function
                    End If
                End If

                ' With a number, the type must be Register or Composite. This test uses the
                ' untrimmed text, so a number of only spaces with Non-Register passes the first
                ' rule and is stopped here.
                If txtGSTNo.Text <> "" Then
                    If CmbGSTType.SelectedValue = "N" Or CmbGSTType.Text = "" Then
                        MsgBox("Enter GST Type of Customer..", MsgBoxStyle.Information, "Message")
                        CmbGSTType.Focus()
                        Exit Function
                    End If
                End If
            End With
            FormValidation = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function


    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        '*********************************************************************************
        'Procedure	: CmdEdit_Click 
        'Purpose	: To Edit Records in Arrival Detail
        'Parameters	: None
        'Return		: None
        '***********************************************
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub

        Try
            Dim mdoEditSupplier As New DataSet
            If CmdEdit.Enabled = False Then Exit Sub
            With Me
                ' txtACC_ID is filled only by SetData and emptied by ClearForm, so Edit needs a
                ' supplier loaded from the grid first.
                If Trim(txtACC_ID.Text) <> "" Then
                    ' Refills the grid from the database; the returned row count decides what
                    ' follows.
                    mdoEditSupplier = FillflxSupplierList(mdoEditSupplier)
                    ' No records: FillflxSupplierList has already returned the form to browse mode.
                    If mdoEditSupplier Is Nothing Then Exit Sub

                    ' With at most one supplier, the double-click handler runs: it clears the
                    ' fields and, when its mouse-position test passes, reloads them from the
                    ' current grid row. With more than one, the fields already loaded stay as they
                    ' are.
                    If mdoEditSupplier.Tables(0).DefaultView.Count = 1 Or mdoEditSupplier.Tables(0).DefaultView.Count = 0 Then
                        tabBankBook.SelectedIndex = 0
                        Call flxSupplierList_DblClick(sender, e)
                    End If
                    If mdoEditSupplier.Tables(0).DefaultView.Count > 1 Then
                        tabBankBook.SelectedIndex = 0
                    End If

                    ' Set after the fields are loaded and before ActionState, which then keeps
                    ' them instead of clearing them.
                    BlnEditFlag = True
                    Call ActionState()
                    .txtInformation.Text = "Editing"
                Else
                    MsgBox("Please Select Supplier To Edit.", MsgBoxStyle.Information, "Message")
                    Call BrowseState()
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads every account for the current location and company and writes one grid row per
    ''' record; the incoming parameter is replaced, not read. Dataset row n goes to grid row n+1
    ''' because row 0 is the header; SetData finds a grid row's record again by its Acc_id cell.
    ''' </summary>
    Function FillflxSupplierList(ByVal madoSupplierRs As DataSet) As DataSet
        '*********************************************************************************
        'Procedure : FillflxSupplierList
        'Purpose   : To fill the flxsupplier grid with the suplier names and codes
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        Dim mintCnt As Long
        Dim objbsStore As New BusServices.bsSupplier
        Try
            With objbsStore
                madoSupplierRs = .OpenSND_ACC_MAST(gStrLocCode, gStrCompCode)
                ' With no records the form returns to browse mode and shows 0/0, and the function
                ' returns without assigning its result.
                If madoSupplierRs.Tables(0).DefaultView.Count = 0 Then ' no records
                    Call BrowseState()
                    txtInformation.Text = "0/0"
                    Exit Function
                End If

                If madoSupplierRs.Tables(0).Rows.Count > 0 Then

                    ' Reset to the header row so a repeated Find does not append to old rows.
                    flxSupplierList.Rows = 1

                    For mintCnt = 0 To madoSupplierRs.Tables(0).Rows.Count - 1

                        flxSupplierList.Rows = flxSupplierList.Rows + 1
                        flxSupplierList.Row = flxSupplierList.Rows - 1
                        ' DBNull becomes empty text in every cell. Column names on the row view
                        ' are matched without regard to case, so Acc_name and Acc_Name reach the
                        ' same column.
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAccId, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_id")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_id")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAccName, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_name")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_Name")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrShortName, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_short")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_short")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAdd1, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Add1")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Add1")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAdd2, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Add2")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Add2")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mcCity, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("City")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("City")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrState, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("State_name")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("State_name")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrCST, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("cst")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("cst")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrLST, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("lst")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("lst")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrDLNo, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("dln")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("dln")))
                        flxSupplierList.set_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAccInterface, IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("Acc_interface")), "", madoSupplierRs.Tables(0).DefaultView(mintCnt).Item("acc_interface")))
                    Next mintCnt
                End If
                FillflxSupplierList = madoSupplierRs
                ' Set last so it replaces whatever status an earlier action left.
                txtInformation.Text = "Find"
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        '*********************************************************************************
        'Procedure	: CmdDelete_Click 
        'Purpose	: To Delete Records in Arrival Detail
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        If mblnCanDelete = False Or CmdDelete.Enabled = False Then Exit Sub

        Try
            ' A blank or space-only name, as ClearForm leaves it, means no supplier is loaded, so
            ' nothing happens.
            If Trim(txtACC_NAME.Text) = "" Then Exit Sub
            If MsgBox("Delete ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                Dim objSupplier As New BusServices.bsSupplier
                ' Deletes by the hidden txtACC_ID filled by SetData, passing the user, login date
                ' and IP address to the service. Browse mode then clears the form and the grid.
                objSupplier.DeleteData(gStrCompCode, Trim(txtACC_ID.Text), gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                Call BrowseState()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub



    ''' <summary>
    ''' KeyPreview is on in the designer, so these keys reach the form before the focused control.
    ''' Control characters 1, 19, 5, 18 and 6 are Ctrl+A, Ctrl+S, Ctrl+E, Ctrl+R and Ctrl+F, mapped
    ''' to Add, Save, Edit, Refresh/Cancel and Find. Add, Save, Edit and Find apply their own
    ''' permission and enabled checks; Cancel has none and always runs.
    ''' </summary>
    Private Sub frmSupplier_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then CmdFind_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' A header double-click sorts the grid. A data-row double-click loads that supplier into the
    ''' Details tab and enables Edit and Delete.
    ''' </summary>
    Private Sub flxSupplierList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxSupplierList.DblClick
        Dim mintCurrRow As Long
        Dim mdoCust As DataSet
        Dim mblnEdit As Boolean = True
        Dim objbsStore As BusServices.bsSupplier
        Dim objCombo As Utilities.Utilities
        Try
            objCombo = New Utilities.Utilities
            With Me
                objbsStore = New BusServices.bsSupplier
                mdoCust = New DataSet
                ' A fresh copy of the accounts is fetched and used to fill the fields, rather than
                ' the grid's hidden cells.
                mdoCust = objbsStore.OpenSND_ACC_MAST(gStrLocCode, gStrCompCode)
                If mdoCust Is Nothing Then Exit Sub
                If mdoCust.Tables(0).DefaultView.Count = 0 Then
                    Exit Sub
                End If
                ' A grid holding only its header row has nothing to pick, so the handler returns
                ' before anything is cleared.
                If .flxSupplierList.Rows = 1 Then
                    Exit Sub
                End If
                ' Cleared before the mode test, so a double-click during add or edit empties the
                ' fields without loading a supplier.
                Call ClearForm()
                If BlnAddFlag = False And BlnEditFlag = False Then
                    mintCurrRow = .flxSupplierList.Row()

                    ' MouseRow and MouseCol give the cell under the pointer. Row 0 is the header
                    ' and column 0 the leading column, so both must be non-zero to load a record.
                    If Not .flxSupplierList.MouseRow = 0 And Not .flxSupplierList.MouseCol = 0 Then
                        If mdoCust.Tables(0).DefaultView.Count > 0 Then

                            Call SetData(mdoCust)
                            tabBankBook.SelectedIndex = 0
                        End If
                    End If
                    ' A header double-click sorts through FlexSort with the grid hidden meanwhile,
                    ' then returns before Edit is enabled.
                    If .flxSupplierList.MouseRow = 0 And Not .flxSupplierList.MouseCol = 0 Then
                        .flxSupplierList.Visible = False
                        Call FlexSort(flxSupplierList)

                        .flxSupplierList.Visible = True
                        Exit Sub
                    End If
                End If
            End With
            ' Reached after a load, and also when add or edit mode skipped the load; either way
            ' Edit and Delete follow their permission flags.
            CmdEdit.Enabled = mblnEdit And mblnCanEdit
            CmdDelete.Enabled = mblnEdit And mblnCanDelete
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Function SetData(ByVal madoSupplierRs As DataSet)
        '*********************************************************************************
        'Procedure	: SetData
        'Purpose	: To Set Data in Controls
        'Return		: None
        '*********************************************************************************
        Dim mintRow As Integer
        Dim objbsStore As BusServices.bsSupplier
        Try

            objbsStore = New BusServices.bsSupplier

            ' The view row is the one whose Acc_id matches the grid row's hidden id cell, so a
            ' sorted grid still loads the chosen supplier. Row - 1 is kept when no id matches.
            mintRow = flxSupplierList.Row - 1
            Dim strGridAccId As String = flxSupplierList.get_TextMatrix(flxSupplierList.Row, EnumSupplierList.mstrAccId)
            For intIdx As Integer = 0 To madoSupplierRs.Tables(0).DefaultView.Count - 1
                If CStr(IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(intIdx).Item("Acc_id")), "", madoSupplierRs.Tables(0).DefaultView(intIdx).Item("Acc_id"))) = strGridAccId Then
                    mintRow = intIdx
                    Exit For
                End If
            Next
            With Me
                If madoSupplierRs.Tables(0).DefaultView.Count > 0 Then
                    .txtACC_ID.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_id")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_id"))

                    .txtACC_NAME.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_name")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_Name"))
                    .txtACC_SHORT.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_short")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Acc_short"))
                    .txtADD1.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Add1")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Add1"))
                    .txtADD2.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Add2")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("Add2"))
                    .txtACC_CITY.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("city")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("city"))
                    ' The state combo gets the state name as its text, matching the visible name
                    ' column that FillStates fills.
                    .icmbstate_id.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("State_Name")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("State_Name"))
                    .txtCST.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("CST")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("CST"))
                    .txtLST.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("LST")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("LST"))
                    .txtDLN.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("DLN")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("DLN"))
                    .txtdln1.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("DLN1")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("DLN1"))
                    .txtemail.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("EMAIL_ID")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("EMAIL_ID"))
                    .txtphone.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("TEL_NO")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("TEL_NO"))
                    .txtContactPerson.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("PERSON")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("PERSON"))

                    .txtGSTNo.Text = IIf(IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GSTNO")), "", madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GSTNO"))
                    ' Stored codes are mapped back to the display text bound in FillGSTType: R to
                    ' Register, N to Non-Register, C to Composite. Any other code leaves the combo
                    ' as it was.
                    If Not IsDBNull(madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GST_TYPE")) Then
                        If madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GST_TYPE") = "R" Then
                            .CmbGSTType.Text = "Register"
                        ElseIf madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GST_TYPE") = "N" Then
                            .CmbGSTType.Text = "Non-Register"
                        ElseIf madoSupplierRs.Tables(0).DefaultView(mintRow).Item("GST_TYPE") = "C" Then
                            .CmbGSTType.Text = "Composite"
                        End If
                    Else
                        .CmbGSTType.Text = ""
                        .CmbGSTType.SelectedIndex = -1
                    End If
                Else
                    .txtInformation.Text = "No Records"
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        '*********************************************************************************
        'Procedure : CmdCancel_Click
        'Purpose   : To Move to the browse mode
        'Parameters	: None
        'Return		: None
        '*********************************************************************************

        Try
            ' Discards any add or edit in progress and empties the list grid, then returns to the
            ' Details tab.
            Call BrowseState()
            txtInformation.Text = "Cancel"
            tabBankBook.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        '*********************************************************************************
        'Procedure	: CmdFind_Click 
        'Parameters	: None
        'Return		: None
        '*********************************************************************************
        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub
        Try
            Dim mdoCust As New DataSet

            ' Fills the grid and shows the List tab. With no suppliers the grid keeps only its
            ' header, the status shows 0/0, and the tab still switches.
            mdoCust = FillflxSupplierList(mdoCust)
            tabBankBook.SelectedTab = sstabList

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub frmSupplier_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub
End Class
