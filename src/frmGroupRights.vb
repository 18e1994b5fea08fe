Imports System.Web.Services.Protocols
Imports System.Web.Services

''' <summary>
''' Lets a user find user groups, load one group's per-form Y/N flags into a grid, toggle them and
''' send the group with all its flags to the wsGroupRights web service. Load hands strMnuItem and
''' the mblnCan* fields to SetRightsAndlabels1, fills flxRights with the form list and then resets
''' through CmdCancel_Click. Find fills flxList from the three text boxes; double-clicking a list
''' row copies it into the text boxes and their Tags and refills flxRights for that group. Edit puts
''' the Tag values back, and Save validates them, builds a two-table DataSet in CreateDatasetForm
''' and posts it. Every action is gated by a button's Enabled state together with the matching
''' mblnCan* field, so the order is Find, double-click, then Edit or Add, then Save.
''' </summary>
Public Class frmGroupRights

    'List Enumeration
    ' used to name columns in flxList Grid
    Private Enum enList
        ''' <summary>
        ''' Column 0 is given zero width in flxSettingLoad and nothing writes to it; the same value
        ''' 0 is also used as the header row index in both grids.
        ''' </summary>
        firstColumn = 0     'Column used to hold the Language ID
        GroupID = 1         'Column Name
        Name = 2
        Description = 3
        ''' <summary>
        ''' LastColumn takes the value 4 and is assigned to Cols, so the grid has exactly columns 0
        ''' to 3 and no spare column.
        ''' </summary>
        LastColumn          'Column for whatever need.
    End Enum


    'Rights flex grid enumeration
    ' used to name columns in flxRights Grid
    Private Enum enRights
        ''' <summary>
        ''' Shown 250 wide in flxSettingLoad, but no code here writes to it.
        ''' </summary>
        firstColumn = 0      'Column Used to hold the Form ID
        ''' <summary>
        ''' Hidden at width 0 and filled only when a list row is double-clicked; CreateDatasetForm
        ''' takes the group ID from txtID instead.
        ''' </summary>
        GroupID = 1
        ''' <summary>
        ''' Hidden at width 0, yet CreateDatasetForm reads it as Form_ID for every saved rights row,
        ''' so it must stay populated.
        ''' </summary>
        FormID = 2
        FormName = 3
        FormDescription = 4
        ''' <summary>
        ''' CanAdd to CanPrint must stay contiguous (5 to 10): clearForm loops over that range and
        ''' flxRights_DblClick treats every column from CanAdd on as a flag column.
        ''' </summary>
        CanAdd = 5
        CanEdit = 6
        CanDelete = 7
        CanFind = 8
        CanRefresh = 9
        CanPrint = 10
        ''' <summary>
        ''' LastColumn takes the value 11 and becomes Cols, giving columns 0 to 10.
        ''' </summary>
        LastColumn          ' Column for whatever need                              
    End Enum

    ''' <summary>
    ''' These fields are assigned nowhere else in this class, so they hold whatever
    ''' SetRightsAndlabels1 leaves in them and are False otherwise; each button handler checks one
    ''' of them as well as the button's Enabled state.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean

    ''' <summary>
    ''' Must be set before the form loads, because Load passes it to SetRightsAndlabels1.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Works only because Load sets KeyPreview. Characters are matched by code and routed to the
    ''' button handlers; those handlers (all but CmdCancel_Click) exit when their button is
    ''' disabled, so a shortcut cannot get past the button state. Delete and Print have no shortcut.
    ''' </summary>
    Private Sub frmGroupRights_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            cmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            cmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        Else
            Exit Sub
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Only typed characters pass through here. Save still requires exactly four characters after
    ''' trimming, although MaxLength allows 50.
    ''' </summary>
    Private Sub txtID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtID.KeyPress
        ' This Code is will accept only whole numbers
        If Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = Keys.Back Then
            e.Handled = False
        Else
            MessageBox.Show("please enter numbers only")
            e.Handled = True
        End If
    End Sub

    Private Sub frmGroupRights_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Errors inside the Try are shown in a message box and the form still opens, possibly with an
    ''' empty rights grid.
    ''' </summary>
    Private Sub frmGroupRights_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsRight As New DataSet
        Dim wsGroupRights As New BusServices.wsGroupRights.wsGroupRights
        Dim objUtilities As New Utilities.Utilities
        '--------------------------------------------------------------------------------------------------------------
        ' Procedure   : frmGroupRights_Load
        ' Purpose     : Loads all needed info. onto form at startup
        ' Entery      : none
        ' Exit        : none
        ' Amended     :
        '--------------------------------------------------------------------------------------------------------------
        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

        ' Lets the form's KeyPress handler see keys typed while a child control has focus.
        Me.KeyPreview = True

        Me.Left = 0
        Me.Top = 0

        Try

            'Settings for flexes
            flxSettingLoad()

            ' The rows returned for argument 1 seed the grid with one row per form; any flag
            ' values they carry are overwritten with N by the CmdCancel_Click call at the end.
            dsRight = wsGroupRights.fill_Rights(1)

            ' Setting Rows to 1 and then 2 removes every data row but keeps header row 0 and one
            ' blank row, so an empty result still shows a single empty line.
            flxRights.Rows = 1
            flxRights.Rows = 2

            ' The table must be named "GroupRights"; if it is absent, Tables returns Nothing and
            ' the resulting exception lands in the Catch.
            For i As Integer = 0 To dsRight.Tables("GroupRights").Rows.Count - 1
                With dsRight.Tables("GroupRights").Rows(i)
                    ' The grid grows one row per record: with 3 records, Rows ends at 4 (the
                    ' header plus rows 1 to 3).
                    flxRights.Rows = i + 2
                    ' A DBNull in any of these columns cannot be turned into cell text, so the
                    ' load stops at that row and goes to the Catch.
                    flxRights.TextMatrix(i + 1, enRights.FormID) = .Item("Form_ID")
                    flxRights.TextMatrix(i + 1, enRights.FormName) = .Item("FormName")
                    flxRights.TextMatrix(i + 1, enRights.FormDescription) = .Item("FormDescription")
                    flxRights.TextMatrix(i + 1, enRights.CanAdd) = .Item("CanAdd")
                    flxRights.TextMatrix(i + 1, enRights.CanEdit) = .Item("CanEdit")
                    flxRights.TextMatrix(i + 1, enRights.CanDelete) = .Item("CanDelete")
                    flxRights.TextMatrix(i + 1, enRights.CanFind) = .Item("CanFind")
                    flxRights.TextMatrix(i + 1, enRights.CanRefresh) = .Item("CanRefresh")
                    flxRights.TextMatrix(i + 1, enRights.CanPrint) = .Item("CanPrint")
                End With
            Next

            ' Resets the text boxes, turns every flag to N, clears flxList and sets the buttons
            ' from the rights fields.
            CmdCancel_Click(sender, e)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dsRight = Nothing
        wsGroupRights = Nothing
        objUtilities = Nothing
    End Sub

    ''' <summary>
    ''' Called on Load and again on every Find, so column count, widths and headers are reapplied
    ''' each time.
    ''' </summary>
    Private Sub flxSettingLoad()
        ' Setting for flexes
        ' sets width and column aligments
        With flxRights
            .Cols = enRights.LastColumn
            .ColWidth(enRights.firstColumn) = 250
            ' Zero-width columns still hold text; FormID in particular is read back when saving.
            .ColWidth(enRights.GroupID) = 0
            .ColWidth(enRights.FormID) = 0
            .ColWidth(enRights.FormName) = 0
            .ColWidth(enRights.FormDescription) = 5600
            .ColWidth(enRights.CanAdd) = 800
            .ColWidth(enRights.CanEdit) = 800
            .ColWidth(enRights.CanDelete) = 900
            .ColWidth(enRights.CanFind) = 800
            .ColWidth(enRights.CanRefresh) = 1000
            .ColWidth(enRights.CanPrint) = 800

            ' The row index is enList.firstColumn, which is 0, so these headers go into the fixed
            ' top row of flxRights.
            .TextMatrix(enList.firstColumn, enRights.FormName) = "Form Name"
            .TextMatrix(enList.firstColumn, enRights.FormDescription) = "Description"
            .TextMatrix(enList.firstColumn, enRights.CanAdd) = "Can Add"
            .TextMatrix(enList.firstColumn, enRights.CanEdit) = "Can Edit"
            .TextMatrix(enList.firstColumn, enRights.CanDelete) = "Can Delete"
            .TextMatrix(enList.firstColumn, enRights.CanFind) = "Can Find"
            .TextMatrix(enList.firstColumn, enRights.CanRefresh) = "Can Refresh"
            .TextMatrix(enList.firstColumn, enRights.CanPrint) = "Can Print"

            .ColAlignment(enRights.FormName) = 1
            .ColAlignment(enRights.FormDescription) = 1
            .ColAlignment(enRights.CanAdd) = 4
            .ColAlignment(enRights.CanEdit) = 4
            .ColAlignment(enRights.CanDelete) = 4
            .ColAlignment(enRights.CanFind) = 4
            .ColAlignment(enRights.CanRefresh) = 4
            .ColAlignment(enRights.CanPrint) = 4

        End With

        With flxList
            ' Sets 4 columns, matching enList.LastColumn.
            .Cols = enList.LastColumn
            .ColWidth(enList.firstColumn) = 0
            .ColWidth(enList.GroupID) = 2000
            .ColWidth(enList.Name) = 3000
            .ColWidth(enList.Description) = 3400

            .TextMatrix(enList.firstColumn, enList.GroupID) = "Group ID"
            .TextMatrix(enList.firstColumn, enList.Name) = "Group Name"
            .TextMatrix(enList.firstColumn, enList.Description) = "Group Description"

            .ColAlignment(enList.GroupID) = 1
            .ColAlignment(enList.Name) = 1
            .ColAlignment(enList.Description) = 1
        End With

    End Sub

    ''' <summary>
    ''' Edit is enabled only by flxList_DblClick, so it always follows a group being loaded from the
    ''' list.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnEditSaveOption As Boolean = True
        'Edit Button
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        If txtID.Text = "" Then
            MsgBox("Nothing to edit")
            Exit Sub
        End If

        cmdAdd.Enabled = False
        CmdCancel.Enabled = True
        CmdDelete.Enabled = False
        cmdFind.Enabled = False
        ' blnEditSaveOption is always True here, so Save follows mblnCanSave alone.
        CmdSave.Enabled = blnEditSaveOption And mblnCanSave
        CmdEdit.Enabled = False

        ' Restores the values captured on the list double-click and drops any typing since then;
        ' the flag toggles in flxRights are left as they are.
        If mblnCanSave Then
            txtName.Text = CType(txtName.Tag, String)
            txtDescription.Text = CType(txtDescription.Tag, String)
            txtID.Text = CType(txtID.Tag, String)
        End If
        txtName.Focus()

    End Sub

    ''' <summary>
    ''' Unlike the other handlers it has no rights or Enabled guard; Load, Add, the No answer to
    ''' Save and a successful save all rely on it running unconditionally.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        'Cancel Button

        clearForm()

        ' Re-Set buttons
        cmdAdd.Enabled = mblnCanAdd
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        cmdFind.Enabled = True
        ' This second assignment is the one that counts, so Find follows mblnCanFind.
        cmdFind.Enabled = mblnCanFind
        CmdSave.Enabled = False
        txtID.ReadOnly = False
        txtName.ReadOnly = False
        txtDescription.ReadOnly = False
        txtID.Focus()

    End Sub

    ''' <summary>
    ''' Only the flag cells are reset; the form IDs, names and descriptions stay, so the grid keeps
    ''' its row per form as a template for a new group. With 3 form rows, 3 × 6 = 18 cells become N.
    ''' txtID.Tag and the hidden GroupID column are not cleared.
    ''' </summary>
    Private Sub clearForm()
        'Clear Form
        txtID.Text = ""
        txtName.Text = ""
        txtDescription.Text = ""
        txtName.Tag = ""
        txtDescription.Tag = ""

        'Clear Right flex
        For i As Integer = 1 To flxRights.Rows - 1
            For ii As Integer = enRights.CanAdd To enRights.CanPrint
                flxRights.TextMatrix(i, ii) = "N"
            Next
        Next

        ' Clear List flex
        flxList.Rows = 1
        ' Leaves flxList with its header and one blank row, the same way Load prepares flxRights.
        flxList.Rows = 2
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        'Add Button
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then
            Exit Sub
        End If

        'Prepare Form
        CmdCancel_Click(sender, e)

        'Change Buttons
        cmdAdd.Enabled = False
        CmdDelete.Enabled = False
        cmdFind.Enabled = False       'Disabled Find
        ' Enabled regardless of mblnCanSave, but CmdSave_Click checks mblnCanSave itself before
        ' doing anything.
        CmdSave.Enabled = True        'Enable for Saving
        txtID.Focus()

    End Sub

    ''' <summary>
    ''' Flags can be toggled only while Save is enabled, i.e. after Add or Edit.
    ''' </summary>
    Private Sub flxRights_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxRights.DblClick
        If CmdSave.Enabled = True Then
            ' Changing Y to N
            With flxRights
                ' The branch is chosen from the mouse position, but the column passed on is the
                ' grid's current Col.
                If .MouseCol >= enRights.CanAdd Then
                    ' double click on Can Add then Can Print will all be Y or N
                    If .MouseRow = 0 Then
                        ChangeYNAll(flxRights, .Col)
                    Else
                        ChangeYN(flxRights, .Col)
                    End If
                ' Double-clicks on the non-flag columns change nothing in either branch.
                ElseIf .MouseCol >= enRights.firstColumn Then
                    If .MouseRow > 0 Then                   ' As.MouseRow starts from 0 on to all columns.
                        Exit Sub
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The new value for the whole column depends only on row 1: if row 1 is "Y" every row becomes
    ''' "N", otherwise every row becomes "Y". For example Y,N,Y becomes N,N,N and N,Y becomes Y,Y.
    ''' </summary>
    Public Sub ChangeYNAll(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intYNCol As Integer)
        '--------------------------------------------------------------------------------------------------------------
        ' Procedure   : ChangeYNAll
        ' Purpose     : changes all Y for N or N for Y
        ' Entery      : flx - flex grid to be changed, intYNCol column change yes or no
        ' Exit        : none
        ' Amended     :
        '--------------------------------------------------------------------------------------------------------------
        Dim strChange As String

        With flx
            If .Col <> intYNCol Then Exit Sub
            If .MouseRow <> 0 Then Exit Sub

            ' With only the header row there is nothing to change.
            If .Rows > 1 Then
                strChange = IIf(.TextMatrix(1, intYNCol) = "Y", "N", "Y")

                For i As Integer = 1 To .Rows - 1
                    .TextMatrix(i, intYNCol) = strChange
                Next
            End If

        End With
    End Sub

    ''' <summary>
    ''' Any value other than exactly "Y", including "", "N" or a lowercase "y", becomes "Y"; only
    ''' "Y" becomes "N". The row changed is the grid's current Row.
    ''' </summary>
    Public Sub ChangeYN(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intYNCol As Integer)
        '--------------------------------------------------------------------------------------------------------------
        ' Procedure   : ChangeYN
        ' Purpose     : changes N's to Y and vice versa
        ' Entery      : flx - flex grid for change, intYNCol column to be changed
        ' Exit        : none
        ' Amended     :
        '--------------------------------------------------------------------------------------------------------------
        With flx
            If .Col <> intYNCol Then Exit Sub
            If .TextMatrix(.Row, intYNCol) = "Y" Then
                .TextMatrix(.Row, intYNCol) = "N"
            Else
                .TextMatrix(.Row, intYNCol) = "Y"
            End If

        End With
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click

        If Not mblnCanFind Or Not cmdFind.Enabled Then Exit Sub

        Dim dsList As New DataSet                'Dataset used for the fill procedure
        Dim wsGroupRights As New BusServices.wsGroupRights.wsGroupRights

        Try
            flxSettingLoad()

            ' Empty boxes are sent as empty strings; the matching rules are left to the service.
            dsList = wsGroupRights.cmdFind_Click(txtName.Text, txtDescription.Text, txtID.Text)

            ' The List tab is shown only when something was found; otherwise the Details tab stays
            ' in front.
            If dsList.Tables(0).Rows.Count > 0 Then
                tbGroupRights.SelectedTab = tbList
            End If

            flxList.Rows = 1
            flxList.Rows = 2

            For i As Integer = 0 To dsList.Tables(0).Rows.Count - 1
                With dsList.Tables(0).Rows(i)
                    ' Setting Rows also shrinks the grid: if the last search filled 5 rows (Rows
                    ' 6) and this one returns 2, the first pass sets Rows to 2 and the second to
                    ' 3. When nothing is returned the loop does not run and the list stays
                    ' cleared.
                    flxList.Rows = i + 2
                    flxList.TextMatrix(i + 1, enList.GroupID) = .Item("Group_ID").ToString
                    flxList.TextMatrix(i + 1, enList.Name) = .Item("GroupName").ToString
                    flxList.TextMatrix(i + 1, enList.Description) = .Item("GroupDescription").ToString
                End With
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dsList = Nothing
        wsGroupRights = Nothing

    End Sub

    ''' <summary>
    ''' The blank row left by clearForm has no Group ID and is ignored here.
    ''' </summary>
    Private Sub flxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxList.DblClick
        'Find the group
        If flxList.TextMatrix(flxList.Row, enList.GroupID) = "" Then Exit Sub

        Dim dsGrouig As New DataSet
        Dim strMaster As String
        Dim wsGroupRights As New BusServices.wsGroupRights.wsGroupRights

        Try

            'Set Screen for Selected Group
            txtID.Text = flxList.TextMatrix(flxList.Row, enList.GroupID)
            ' The Tags keep the loaded values so that CmdEdit_Click can restore them later.
            txtID.Tag = flxList.TextMatrix(flxList.Row, enList.GroupID)
            txtName.Text = flxList.TextMatrix(flxList.Row, enList.Name)
            txtDescription.Text = flxList.TextMatrix(flxList.Row, enList.Description)
            txtName.Tag = flxList.TextMatrix(flxList.Row, enList.Name)
            txtDescription.Tag = flxList.TextMatrix(flxList.Row, enList.Description)

            strMaster = flxList.TextMatrix(flxList.Row, enList.GroupID)

            ' The group ID is passed as text, whereas Load passes the number 1.
            dsGrouig = wsGroupRights.fill_Rights(strMaster)

            For i As Integer = 0 To dsGrouig.Tables(0).Rows.Count - 1
                With dsGrouig.Tables(0).Rows(i)

                    ' As in the list, Rows = i + 2 drops any extra rows from the previous group;
                    ' if no rows come back, the grid keeps its previous contents.
                    flxRights.Rows = i + 2
                    flxRights.TextMatrix(i + 1, enRights.FormID) = .Item("Form_ID").ToString
                    flxRights.TextMatrix(i + 1, enRights.FormDescription) = .Item("FormDescription")
                    flxRights.TextMatrix(i + 1, enRights.FormName) = .Item("FormName")
                    ' Stamps every rights row with the loaded group ID in the hidden GroupID
                    ' column.
                    flxRights.TextMatrix(i + 1, enRights.GroupID) = txtID.Text
                    flxRights.TextMatrix(i + 1, enRights.CanAdd) = .Item("CanAdd")
                    flxRights.TextMatrix(i + 1, enRights.CanEdit) = .Item("CanEdit")
                    flxRights.TextMatrix(i + 1, enRights.CanDelete) = .Item("CanDelete")
                    flxRights.TextMatrix(i + 1, enRights.CanFind) = .Item("CanFind")
                    flxRights.TextMatrix(i + 1, enRights.CanRefresh) = .Item("CanRefresh")
                    flxRights.TextMatrix(i + 1, enRights.CanPrint) = .Item("CanPrint")
                End With
            Next i

            tbGroupRights.SelectedTab = tbDetails
            ' The text boxes are still editable, but Save stays disabled until Edit or Add is
            ' clicked.
            CmdEdit.Enabled = mblnCanEdit

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dsGrouig = Nothing
        wsGroupRights = Nothing
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        'Save Button
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub


        Dim dsGroup As New DataSet
        Dim wsGroupRights As New BusServices.wsGroupRights.wsGroupRights
        Dim strReturn As String = ""

        Try

            ' No discards the screen through CmdCancel_Click, Cancel leaves everything as it is,
            ' and only Yes goes on to validate and send.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                'Return from message 
                Case MsgBoxResult.No             'User may change his mind of may not like what is on screen
                    CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                    Exit Try
                Case MsgBoxResult.Yes
                    ' Exactly four characters after trimming: "12" is rejected and "0012" is
                    ' accepted. The untrimmed txtID.Text is what CreateDatasetForm sends.
                    If Not Trim(txtID.Text).Length = 4 Then
                        MsgBox("please enter a valid 4 characters long group ID")
                        Exit Try
                    End If

                    If Trim(txtName.Text) = "" Then
                        MsgBox("please enter group name ")
                        Exit Try
                    End If

                    If Trim(txtDescription.Text) = "" Then
                        MsgBox("please enter group description ")
                        Exit Try
                    End If

                    dsGroup = CreateDatasetForm()

                    ' Take your business object and set time out to -1 
                    ' in the Timeout method

                    wsGroupRights.Timeout = System.Threading.Timeout.Infinite
                    ' The location code, user ID, login date and IP address are module-level
                    ' values that are not declared in this class.
                    strReturn = wsGroupRights.CmdSave_Click(dsGroup, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)
                    MsgBox(strReturn)
                    ' Success is detected only by this case-sensitive substring (spelled as it
                    ' stands) in the returned message; any other text leaves the entries on screen
                    ' so they can be corrected.
                    If strReturn.Contains("sucessfully") Then
                        CmdCancel_Click(sender, e)
                    End If

            End Select

            txtID.Focus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dsGroup = Nothing
        wsGroupRights = Nothing
    End Sub

    ''' <summary>
    ''' Builds table SaveGroup with one row for the group and table SaveRights with one row per
    ''' flxRights data row. With 3 form rows the DataSet holds 1 + 3 rows.
    ''' </summary>
    Private Function CreateDatasetForm() As DataSet
        Dim drwForm As DataRow

        Dim dsSave As New DataSet
        Dim dtblSave As New DataTable

        Dim strKey As String

        'Create the Master Table
        dtblSave.TableName = "SaveGroup"

        dtblSave.Columns.Add("Group_ID", Type.GetType("System.String"))
        dtblSave.Columns.Add("GroupName", Type.GetType("System.String"))
        dtblSave.Columns.Add("GroupDescription", Type.GetType("System.String"))
        dsSave.Tables.Add(dtblSave)

        drwForm = dsSave.Tables("SaveGroup").NewRow

        ' When txtID is empty, Group_ID is left as DBNull in both tables.
        If Not txtID.Text = "" Then
            strKey = txtID.Text
            drwForm.Item("Group_ID") = strKey
        End If
        drwForm.Item("GroupName") = txtName.Text
        drwForm.Item("GroupDescription") = txtDescription.Text

        'Add this row to table (Master)
        dsSave.Tables("SaveGroup").Rows.Add(drwForm)


        ' Only the local variable is replaced; the first table stays inside dsSave, and a new
        ' table is built for the rights.
        dtblSave = Nothing
        dtblSave = New DataTable

        ' create form table HERE
        dtblSave.TableName = "SaveRights"
        dtblSave.Columns.Add("Group_ID", Type.GetType("System.String"))
        dtblSave.Columns.Add("Form_ID", Type.GetType("System.String"))
        dtblSave.Columns.Add("CanAdd", Type.GetType("System.Char"))
        dtblSave.Columns.Add("CanEdit", Type.GetType("System.Char"))
        dtblSave.Columns.Add("CanDelete", Type.GetType("System.Char"))
        dtblSave.Columns.Add("CanFind", Type.GetType("System.Char"))
        dtblSave.Columns.Add("CanRefresh", Type.GetType("System.Char"))
        dtblSave.Columns.Add("CanPrint", Type.GetType("System.Char"))
        dsSave.Tables.Add(dtblSave)

        ' FlexRight Add Rows HERE
        For t As Integer = 1 To flxRights.Rows - 1

            drwForm = dsSave.Tables("SaveRights").NewRow

            If Not txtID.Text = "" Then
                strKey = txtID.Text
                drwForm.Item("Group_ID") = strKey
            End If

            drwForm.Item("Form_ID") = flxRights.TextMatrix(t, enRights.FormID)
            ' The "Y"/"N" cell text is stored into Char columns, so each flag cell is expected to
            ' hold a single character.
            drwForm.Item("CanAdd") = flxRights.TextMatrix(t, enRights.CanAdd)
            drwForm.Item("CanEdit") = flxRights.TextMatrix(t, enRights.CanEdit)
            drwForm.Item("CanDelete") = flxRights.TextMatrix(t, enRights.CanDelete)
            drwForm.Item("CanFind") = flxRights.TextMatrix(t, enRights.CanFind)
            drwForm.Item("CanRefresh") = flxRights.TextMatrix(t, enRights.CanRefresh)
            drwForm.Item("CanPrint") = flxRights.TextMatrix(t, enRights.CanPrint)

            'Add this row to table (Detail)
            dsSave.Tables("SaveRights").Rows.Add(drwForm)

        Next

        Return dsSave
    End Function

End Class
