' Maintains one user account together with the locations and divisions that user may use, using
' MSFlexGrid controls for a user search list, a location grid and a division grid. On load and on
' each double-click in the list, a business object fills the shared mdataset; the code then reads
' its Location, GroupLocation and fillDiv tables, and those tables drive the grids. Add and Edit
' put the form into edit mode, and the Y/N cells can only be toggled in that mode. Save validates
' the entries, copies the grid choices back into mdataset, adds a one-row "user" table and sends
' the whole dataset to the business object. Cancel and clearForm reset the grids and mdataset to
' "N".
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports BusObj = BusServices.WsUserRights.WsUserRights
Imports Util = Utilities.Utilities

Public Class frmUserRights

    ''' <summary>
    ''' Set to 1 by Add and 0 by Edit; Save runs the Check_exist lookup only when it is 1.
    ''' </summary>
    Public isadd As Integer

    ''' <summary>
    ''' Column indexes of flxList; firstColumn is the fixed column 0, so UserID is 1 and UserActive
    ''' is 4.
    ''' </summary>
    Private Enum enList
        firstColumn
        UserID
        UserName
        Password
        UserActive
        LastColumn
    End Enum

    ''' <summary>
    ''' Column indexes of flxLocation; YN (3) holds the access flag and ShowGroups (4) is the column
    ''' the cmdShow button is placed over.
    ''' </summary>
    Public Enum enLocation
        firstColumn
        LocID
        LocName
        YN
        ShowGroups
        LastColumn
    End Enum

    ''' <summary>
    ''' Column indexes of flxDiv; LobID (1) is kept in a zero-width column and LobActive (3) holds
    ''' the Y/N flag.
    ''' </summary>
    Private Enum enDiv
        firstColumn
        LobID
        LobName
        LobActive
        LastColumn
    End Enum

    ''' <summary>
    ''' Holds the Location, GroupLocation and fillDiv tables, plus a "user" table while a save is
    ''' being built; it is replaced on load and on each list double-click, and frmUserGroup is given
    ''' it too.
    ''' </summary>
    Public mdataset As DataSet
    ''' <summary>
    ''' True while Add or Edit is in progress; it is passed to frmUserGroup and reset after a save
    ''' attempt that reaches the end of CmdSave_Click.
    ''' </summary>
    Public mflag As Boolean = False
    Public mstrLOB As String
    Public mchangeN As Boolean = False


    ''' <summary>
    ''' Permission flags given to SetRightsAndlabels1 on load; each button handler checks its flag
    ''' as well as the button's Enabled state.
    ''' </summary>
    Dim mblnCanAdd, mblnCanEdit, mblnCanFind, mblnCanDelete, mblnCanRefresh As Boolean
    Dim mblnCanPrint, mblnCanSave As Boolean
    ''' <summary>
    ''' Menu key that the caller must set before the form loads, because Load passes it to
    ''' SetRightsAndlabels1.
    ''' </summary>
    Public strMnuItem As String

    Private Sub frmUserRights_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub


    ''' <summary>
    ''' With KeyPreview on, Ctrl+letter shortcuts arrive as control characters: Ctrl+A is 1 (Add),
    ''' Ctrl+S is 19 (Save), Ctrl+E is 5 (Edit), Ctrl+F is 6 (Find) and Ctrl+R is 18 (Cancel). Each
    ''' handler checks its own button's Enabled state, so a shortcut cannot run an action the
    ''' current mode has disabled.
    ''' </summary>
    Private Sub frmUserRights_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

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
        End If

    End Sub

    Private Sub frmUserRights_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dtbLOB As New DataTable

        Dim busLOB As New BusObj
        Dim objUtil As New Util


        Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Me.KeyPreview = True

        Me.Left = 0
        Me.Top = 0

        Try

            ' VerticallyAlignControlOnGrid must run first, because it stores the ShowGroups column
            ' index in cmdShow.Tag, and HorizontallyAlignControlOnGrid reads that Tag to decide
            ' visibility.
            flxSettingLoad()
            VerticallyAlignControlOnGrid(cmdShow, enLocation.ShowGroups, Me.flxLocation)
            HorizontallyAlignControlOnGrid(cmdShow, Me.flxLocation)
            Dim strCompID As String = ""
            strCompID = gStrCompCode

            ' User ID "1" is passed here to get the location list for a fresh form; the code then
            ' expects the returned dataset to contain Location, GroupLocation and fillDiv tables.
            mdataset = busLOB.fill_flxlocationGroup("1", strCompID)
            dtbLOB = busLOB.fill_Div(strCompID)
            Dim cntl As Int32 = 0
            ' Data row i goes to grid row i+1 below the header, and Rows grows by one each pass;
            ' for example, 3 locations leave the grid with 4 rows. With no records, Rows is left
            ' unchanged.
            For cntl = 0 To mdataset.Tables("Location").Rows.Count - 1
                Dim datrowLocation As DataRow
                datrowLocation = mdataset.Tables("Location").Rows(cntl)
                flxLocation.Rows = cntl + 2
                flxLocation.TextMatrix(cntl + 1, enLocation.LocID) = datrowLocation.Item("Loc_ID").ToString
                flxLocation.TextMatrix(cntl + 1, enLocation.LocName) = CStr(datrowLocation.Item("Loc_Name"))
                flxLocation.TextMatrix(cntl + 1, enLocation.YN) = "N"
                datrowLocation = Nothing
            Next

            ' This table only fills flxDiv; the later code reads the division flags from
            ' mdataset's own fillDiv table.
            dtbLOB.TableName = "fillDiv"
            Dim dRwbnk As DataRow
            For cntl = 0 To dtbLOB.Rows.Count - 1
                dRwbnk = dtbLOB.Rows(cntl)

                flxDiv.Rows = cntl + 2
                flxDiv.TextMatrix(cntl + 1, enDiv.LobID) = CStr(dRwbnk.Item("Lob_ID"))
                flxDiv.TextMatrix(cntl + 1, enDiv.LobName) = CStr(dRwbnk.Item("Lob_Name"))
                flxDiv.TextMatrix(cntl + 1, enDiv.LobActive) = "N"
                dRwbnk = Nothing
            Next


            ' Cancel is reused to set the button states and reset every flag to "N". It needs
            ' mdataset, so an earlier failure in this Try makes the whole load stop at the message
            ' box.
            CmdCancel_Click(sender, e)  'calling Cancel

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        dtbLOB = Nothing
        busLOB = Nothing
        objUtil = Nothing

    End Sub

    ''' <summary>
    ''' Works by changing mdataset in place rather than through a return value: CmdSave_Click
    ''' ignores the result and sends mdataset itself.
    ''' </summary>
    Private Function CreateDatasetUserLocationDiv() As DataSet
        'this function puts all the changed values in different tables and it creates a dataset which
        'contains all these tables. At the end this dataset will be sent to the saving function. 

        Dim dtbUser As New DataTable
        Dim busUsers As New BusObj

        Try
            dtbUser.TableName = "User"
            dtbUser.Columns.Add("User_ID", Type.GetType("System.String"))
            dtbUser.Columns.Add("Com_ID", Type.GetType("System.String"))
            dtbUser.Columns.Add("User_Name", Type.GetType("System.String"))
            dtbUser.Columns.Add("User_Pwd", Type.GetType("System.String"))
            dtbUser.Columns.Add("YN", Type.GetType("System.Char"))

            ' Any "user" table left from an earlier attempt is dropped first, so the dataset never
            ' carries more than one user row.
            If mdataset.Tables.Contains("user") = True Then mdataset.Tables.Remove("user")
            If mdataset.Tables.Contains("user") = False Then
                mdataset.Tables.Add(dtbUser)
                Dim drwUser As DataRow
                drwUser = mdataset.Tables("User").NewRow
                drwUser("User_ID") = Me.txtUserID.Text
                drwUser("Com_ID") = gStrCompCode
                drwUser("User_Name") = Me.txtUserName.Text
                drwUser("User_Pwd") = Me.txtPwd.Text
                drwUser("YN") = IIf(chkIsActive.Checked, "Y", "N")
                mdataset.Tables("User").Rows.Add(drwUser)
            End If

            Dim intCtr As Integer

            ' Copies grid column 3 (enLocation.YN) of row i+1 back into Location row i. This
            ' relies on the grid rows and the table rows being in the same order, which the
            ' loaders guarantee by filling one from the other.
            For intCtr = 0 To mdataset.Tables("Location").Rows.Count - 1
                Dim datrowLocation As DataRow
                datrowLocation = mdataset.Tables("Location").Rows(intCtr)
                datrowLocation.Item("YN") = flxLocation.TextMatrix(intCtr + 1, 3)
                datrowLocation = Nothing
            Next

            ' Does the same for divisions, taking column 3 (enDiv.LobActive) into
            ' fillDiv.LobActive.
            For intCtr = 0 To mdataset.Tables("fillDiv").Rows.Count - 1
                Dim datrowDiv As DataRow
                datrowDiv = mdataset.Tables("fillDiv").Rows(intCtr)
                datrowDiv.Item("LobActive") = flxDiv.TextMatrix(intCtr + 1, 3)
                datrowDiv = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        busUsers = Nothing


    End Function

    ''' <summary>
    ''' aisle is always True, so Save is enabled exactly when the user has save rights. The user ID
    ''' becomes read-only because it identifies the record being updated.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click

        '** For Edit Option
        Dim aisle As Boolean = True
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        cmdAdd.Enabled = False
        CmdCancel.Enabled = True
        CmdDelete.Enabled = False
        cmdFind.Enabled = False
        CmdSave.Enabled = (aisle And mblnCanSave)
        CmdEdit.Enabled = False

        isadd = 0

        mflag = True

        If mblnCanSave = True Then
            Me.txtUserID.ReadOnly = True
            Me.txtUserName.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Runs clearForm first, so the fillDiv flags copied into flxDiv below are all "N" by then.
    ''' This handler is also called from Load, Add and a successful Save, and it needs mdataset to
    ''' be loaded.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        '**  To Cancel the Operation after doing the Add /Delete/Edit 

        clearForm()
        cmdAdd.Enabled = mblnCanAdd
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        cmdFind.Enabled = mblnCanFind
        CmdSave.Enabled = False
        Me.txtUserID.ReadOnly = False
        txtUserName.ReadOnly = False
        Me.txtPwd.ReadOnly = False
        Me.txtCPwd.ReadOnly = False
        Me.cmdShow.Visible = False

        Dim intctr As Integer
        For intctr = 0 To mdataset.Tables("fillDiv").Rows.Count - 1
            Dim datRow As DataRow
            datRow = mdataset.Tables("fillDiv").Rows(intctr)
            flxDiv.TextMatrix(intctr + 1, 3) = CStr(datRow("LobActive"))
            datRow = Nothing
        Next
        ' Drops the pending "user" table so that a later save rebuilds it from the text boxes.
        If mdataset.Tables.Contains("user") = True Then mdataset.Tables.Remove("user")

        Me.txtUserID.Focus()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If mblnCanAdd = False Or cmdAdd.Enabled = False Then Exit Sub

        ' Cancel runs before the add-mode button states are set, because it resets those same
        ' buttons and would otherwise undo them.
        Call CmdCancel_Click(sender, e) 'first clear all the fields 

        mflag = True

        cmdAdd.Enabled = False
        CmdDelete.Enabled = False
        cmdFind.Enabled = False
        CmdSave.Enabled = True

        isadd = 1

        Me.txtUserID.Focus()
    End Sub

    ''' <summary>
    ''' Searches by whatever is in the user ID and name boxes; how blank or partial values match is
    ''' decided by the business object.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        If mblnCanFind = False Or cmdFind.Enabled = False Then Exit Sub

        Dim dstToFind As New DataSet
        Dim dstFounded As New DataSet
        Dim busUsers As New BusObj

        Try
            dstToFind = CreateDatasetToFind()
            ' An infinite timeout means a slow search blocks the form rather than failing.
            busUsers.Timeout = System.Threading.Timeout.Infinite
            dstFounded = busUsers.cmdFind_Click(dstToFind)
            If dstFounded.Tables(0).Rows.Count > 0 Then
                tbUserRights.SelectedTab = tbList
                Dim intCount As Integer
                ' Setting Rows to count+2 on each pass also trims rows left from an earlier,
                ' longer result; for example, 2 matches end with Rows = 3. When nothing is found,
                ' the previous list is left as it was.
                For intCount = 0 To dstFounded.Tables(0).Rows.Count - 1
                    Dim datRow As DataRow
                    datRow = dstFounded.Tables(0).Rows(intCount)
                    flxList.Rows = intCount + 2
                    flxList.TextMatrix(intCount + 1, enList.UserID) = CStr(datRow("User_ID"))
                    ' The password is kept in a zero-width column, so the double-click handler can
                    ' fill both password boxes without another lookup.
                    flxList.TextMatrix(intCount + 1, enList.Password) = CStr(datRow("User_Pwd"))
                    flxList.TextMatrix(intCount + 1, enList.UserName) = CStr(datRow("User_Name"))
                    flxList.TextMatrix(intCount + 1, enList.UserActive) = CStr(datRow("User_Active"))

                    datRow = Nothing
                Next
            Else
                MsgBox("you have no entries")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dstFounded = Nothing
        busUsers = Nothing
        dstToFind = Nothing


    End Sub

    Private Function CreateDatasetToFind() As DataSet
        'This is the function which puts all the values to be searched in to a dataset 

        Dim dstToFind As New DataSet
        Dim dtbToFind As New DataTable
        dtbToFind.TableName = "ToFind"
        dtbToFind.Columns.Add("User_ID", Type.GetType("System.String"))
        dtbToFind.Columns.Add("User_Name", Type.GetType("System.String"))

        dstToFind.Tables.Add(dtbToFind)

        Dim drwToFind As DataRow

        drwToFind = dstToFind.Tables("ToFind").NewRow
        drwToFind.Item("User_ID") = Me.txtUserID.Text
        drwToFind.Item("User_Name") = Me.txtUserName.Text

        dstToFind.Tables("ToFind").Rows.Add(drwToFind)
        Return dstToFind

    End Function

    ''' <summary>
    ''' An empty ID (the blank row clearForm leaves, or an unfilled row) ends the handler before
    ''' anything is loaded.
    ''' </summary>
    Private Sub flxList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxList.DblClick

        Dim strUserID As String

        strUserID = flxList.TextMatrix(flxList.Row, enList.UserID)

        If strUserID = "" Then Exit Sub


        Dim dstUser As New DataSet
        Dim busUsers As New BusObj
        Dim dstCombined As New DataSet

        Try
            cmdShow.Visible = False
            tbUserRights.SelectedTab = tbDetails

            Dim strCompID As String = gStrCompCode

            ' Reloads mdataset for this user, replacing the dataset from load; the grids below are
            ' rebuilt from its stored YN and LobActive values rather than reset to "N".
            mdataset = busUsers.fill_flxlocationGroup(strUserID, strCompID)
            txtUserID.Text = strUserID
            txtUserName.Text = flxList.TextMatrix(flxList.Row, enList.UserName)
            txtPwd.Text = flxList.TextMatrix(flxList.Row, enList.Password)
            txtCPwd.Text = flxList.TextMatrix(flxList.Row, enList.Password)

            Dim intCtr As Integer
            For intCtr = 0 To mdataset.Tables("Location").Rows.Count - 1
                Dim datrowLocation As DataRow
                datrowLocation = mdataset.Tables("Location").Rows(intCtr)
                flxLocation.Rows = intCtr + 2
                flxLocation.TextMatrix(intCtr + 1, enLocation.LocID) = CStr(datrowLocation.Item("Loc_ID"))
                flxLocation.TextMatrix(intCtr + 1, enLocation.LocName) = CStr(datrowLocation.Item("Loc_Name"))
                flxLocation.TextMatrix(intCtr + 1, enLocation.YN) = CStr(datrowLocation.Item("YN"))

                datrowLocation = Nothing
            Next

            For intCtr = 0 To mdataset.Tables("fillDiv").Rows.Count - 1
                Dim drwDiv As DataRow
                drwDiv = mdataset.Tables("fillDiv").Rows(intCtr)

                flxDiv.Rows = intCtr + 2
                flxDiv.TextMatrix(intCtr + 1, enDiv.LobID) = CStr(drwDiv.Item("Lob_ID"))
                flxDiv.TextMatrix(intCtr + 1, enDiv.LobName) = CStr(drwDiv.Item("Lob_Name"))
                flxDiv.TextMatrix(intCtr + 1, enDiv.LobActive) = CStr(drwDiv.Item("LobActive"))
                drwDiv = Nothing
            Next

            ' Only an exact "Y" in the list marks the user as active.
            chkIsActive.Checked = (flxList.TextMatrix(flxList.Row, enList.UserActive) = "Y")
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            Me.txtUserID.ReadOnly = True
            txtUserName.ReadOnly = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        dstUser = Nothing
        busUsers = Nothing


    End Sub

    ''' <summary>
    ''' Widths are in twips, and a width of 0 hides a column: the list's password column and the
    ''' division ID column are hidden this way. Alignment 1 places text at left centre and 4 at
    ''' centre.
    ''' </summary>
    Private Sub flxSettingLoad()

        With Me.flxList
            .Cols = 5
            .ColWidth(0) = 0
            .ColWidth(enList.UserID) = 2700
            .ColWidth(enList.UserName) = 3800
            .ColWidth(enList.Password) = 0
            .ColWidth(enList.UserActive) = 900


            .TextMatrix(0, enList.UserID) = "UserID"
            .TextMatrix(0, enList.UserName) = "User Name"
            .TextMatrix(0, enList.UserActive) = "User Active"


            .ColAlignment(enList.UserID) = 1
            .ColAlignment(enList.UserName) = 1
            .ColAlignment(enList.UserActive) = 4
        End With

        With Me.flxDiv
            .Cols = 4
            .ColWidth(enDiv.firstColumn) = 400
            .ColWidth(enDiv.LobID) = 0
            .ColWidth(enDiv.LobName) = 4000
            .ColWidth(enDiv.LobActive) = 3000

            .TextMatrix(0, enDiv.LobName) = "Division Name"
            .TextMatrix(0, enDiv.LobActive) = "Active"

            .ColAlignment(enDiv.LobName) = 1
            .ColAlignment(enDiv.LobActive) = 4

        End With

        With Me.flxLocation
            .Cols = 5
            .ColWidth(enLocation.firstColumn) = 250
            .ColWidth(enLocation.LocID) = 1300
            .ColWidth(enLocation.LocName) = 5150
            .ColWidth(enLocation.YN) = 1200
            .ColWidth(enLocation.ShowGroups) = 700

            .TextMatrix(0, enLocation.LocName) = "Location Name"
            .TextMatrix(0, enLocation.LocID) = "Location ID"
            .TextMatrix(0, enLocation.YN) = "Y/N"

            .ColAlignment(enLocation.LocName) = 1
            .ColAlignment(enLocation.ShowGroups) = 1
            .ColAlignment(enLocation.YN) = 4
        End With

    End Sub

    ''' <summary>
    ''' Resets the text boxes and every flag, in both the grid and mdataset, to "N". Column 3 is YN
    ''' in flxLocation.
    ''' </summary>
    Private Sub clearForm()
        txtUserID.Text = ""
        txtUserName.Text = ""
        txtPwd.Text = ""
        txtCPwd.Text = ""
        chkIsActive.Checked = False

        Dim intLocCount As Integer
        Dim strLocationID As String
        Dim intShowgroupsCount As Integer
        Dim strLobID As String

        For intLocCount = 1 To Me.flxLocation.Rows - 1
            flxLocation.TextMatrix(intLocCount, 3) = "N"
        Next

        ' For each location, the GroupLocation view is filtered to that Loc_ID so its group rows
        ' can be set to "N". The last filter stays on the shared view after this loop.
        For intLocCount = 0 To mdataset.Tables("Location").Rows.Count - 1
            strLocationID = mdataset.Tables("Location").Rows(intLocCount)("Loc_ID").ToString
            mdataset.Tables("GroupLocation").DefaultView.RowFilter = "Loc_ID = '" & strLocationID & "' "
            For intShowgroupsCount = 0 To mdataset.Tables("GroupLocation").DefaultView.Count - 1
                Dim datRowView As DataRowView
                datRowView = mdataset.Tables("GroupLocation").DefaultView.Item(intShowgroupsCount)
                datRowView("YN") = "N"
                datRowView = Nothing
            Next
            mdataset.Tables("Location").Rows(intLocCount)("YN") = "N"
        Next

        ' The inner loop sets every GroupLocation row to "N" again for each division, so the
        ' result is the same however many divisions exist.
        For intLocCount = 0 To mdataset.Tables("fillDiv").Rows.Count - 1

            strLobID = mdataset.Tables("fillDiv").Rows(intLocCount)("Lob_ID").ToString

            For intShowgroupsCount = 0 To mdataset.Tables("GroupLocation").Rows.Count - 1
                Dim datRow As DataRow
                datRow = mdataset.Tables("GroupLocation").Rows(intShowgroupsCount)
                datRow("YN") = "N"
                datRow = Nothing

            Next

            mdataset.Tables("fillDiv").Rows(intLocCount)("LobActive") = "N"
        Next

        ' Dropping to the header row and then adding one row leaves a single empty data row, which
        ' flxList_DblClick ignores.
        flxList.Rows = 1
        flxList.Rows = 2
    End Sub

    ''' <summary>
    ''' Uses late binding on Control, so any control with the used properties will do. Grid
    ''' positions are in twips and are divided by 15, which assumes 15 twips per pixel. The Tag must
    ''' already hold a column index, set by VerticallyAlignControlOnGrid.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = flx.Top + (flx.CellTop / 15)
            Control.Height = flx.CellHeight / 15

            ' The control is filled from the current row's cell in the Tag column, according to
            ' its type; for a DateTimePicker an empty cell leaves its value unchanged.
            If TypeOf Control Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.Tag)

            ElseIf TypeOf Control Is ComboBox Then
                If flx.TextMatrix(flx.Row, Control.Tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.Tag)

                End If

            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.TextMatrix(flx.Row, Control.Tag) = "" Then
                Else
                    Control.value = flx.TextMatrix(flx.Row, Control.Tag)

                End If

            Else

                ' Any other control type is unchecked if it supports Checked, and an error from a
                ' control that does not is ignored.
                Try
                    Control.Checked = False
                Catch ex As Exception

                End Try


            End If

            ' The control is hidden whenever its row or column is scrolled out of view, so it
            ' never floats over the wrong cell.
            Control.Visible = flx.RowIsVisible(flx.Row) And flx.ColIsVisible(Control.Tag)

        Catch ex As Exception
            ' Any failure is re-raised with the form's type name and the failing method's name
            ' added to the message.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the column index in Tag and fits the control's width and left edge to that column.
    ''' For example, a ShowGroups width of 700 twips gives 700/15 ≈ 47 pixels, and a ColPos of 7900
    ''' gives a left edge 7930/15 ≈ 529 pixels right of the grid, the 30 twips being a small inset.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal cntl As Object, ByVal EnumValue As Integer, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)

        Try
            cntl.Tag = EnumValue
            cntl.Width = flx.ColWidth(EnumValue) / 15
            cntl.Left = flx.Left + (flx.ColPos(EnumValue) + 30) / 15
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Moves cmdShow to the clicked row; the Tag is already set from load, so this order is safe
    ''' here.
    ''' </summary>
    Private Sub flxLocation_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLocation.ClickEvent
        HorizontallyAlignControlOnGrid(cmdShow, Me.flxLocation)

        VerticallyAlignControlOnGrid(cmdShow, enLocation.ShowGroups, Me.flxLocation)

    End Sub

    ''' <summary>
    ''' Toggles a location only in Add or Edit mode (when Save is enabled), and only when the mouse
    ''' is over the YN column.
    ''' </summary>
    Private Sub flxLocation_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLocation.DblClick

        Try
            Dim MsgBoxLocalResult As MsgBoxResult

            If CmdSave.Enabled = True Then
                If Me.flxLocation.MouseCol = enLocation.YN Then

                    Call HorizontallyAlignControlOnGrid(cmdShow, flxLocation)
                    Me.ChangeYN(Me.flxLocation, enLocation.YN)

                    '-----------------------------------

                    If Me.flxLocation.TextMatrix(Me.flxLocation.Row, enLocation.YN) = "N" Then
                        MsgBoxLocalResult = MsgBox("This will lead to deleting all the group entries", MsgBoxStyle.OkCancel)
                        Select Case MsgBoxLocalResult
                            Case MsgBoxResult.Cancel
                                Call ChangeYN(Me.flxLocation, enLocation.YN)
                                Exit Sub
                            Case MsgBoxResult.Ok
                                Dim strLocationID As String
                                Dim intShowgroupsCount As Integer


                                Dim intLocationRow As Integer = 0
                                intLocationRow = Me.flxLocation.Row

                                ' Grid row r corresponds to Location table row r-1 because of the
                                ' header row; for example, grid row 1 is table row 0.
                                strLocationID = mdataset.Tables("Location").Rows(intLocationRow - 1)("Loc_ID").ToString
                                mdataset.Tables("GroupLocation").DefaultView.RowFilter = "Loc_ID = '" & strLocationID & "' "
                                For intShowgroupsCount = 0 To mdataset.Tables("GroupLocation").DefaultView.Count - 1
                                    Dim datRowView As DataRowView
                                    datRowView = mdataset.Tables("GroupLocation").DefaultView.Item(intShowgroupsCount)
                                    datRowView("YN") = "N"
                                    datRowView = Nothing

                                Next
                        End Select

                        '-------------------------------------------
                    Else

                        Dim dtbRownose As DataTable

                        ' Turning a location on writes "Y" straight into the matching Location
                        ' row. Item(0) assumes the grid's Loc_ID exists in the table; if it does
                        ' not, the exception is caught and shown.
                        dtbRownose = mdataset.Tables("Location")

                        dtbRownose.DefaultView.RowFilter = "Loc_ID = '" & flxLocation.TextMatrix(flxLocation.Row, enLocation.LocID) & "' "
                        dtbRownose.DefaultView.Item(0).Item("YN") = flxLocation.TextMatrix(flxLocation.Row, enLocation.YN)
                        dtbRownose = Nothing

                    End If

                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the grid's current column is the Y/N column. Any value other than "Y",
    ''' including blank, becomes "Y".
    ''' </summary>
    Public Sub ChangeYN(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intYNCol As Integer)
        With flx
            If .Col <> intYNCol Then Exit Sub

            If .TextMatrix(.Row, intYNCol) = "Y" Then
                .TextMatrix(.Row, intYNCol) = "N"
            Else
                .TextMatrix(.Row, intYNCol) = "Y"

            End If
        End With

    End Sub

    ''' <summary>
    ''' Opens the group editor modally on the same dataset for the current location (column 1 is
    ''' LocID). If that editor reports mchangeN, this row's location flag is set to "N".
    ''' </summary>
    Private Sub CmdShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShow.Click

        Dim FrmShowGroups As New frmUserGroup
        FrmShowGroups.mdataset = Me.mdataset
        FrmShowGroups.mstrUserID = Me.txtUserID.Text
        FrmShowGroups.mflag = mflag
        FrmShowGroups.mchangeN = Me.mchangeN
        FrmShowGroups.mstrLocationID = Me.flxLocation.TextMatrix(Me.flxLocation.Row, 1)

        FrmShowGroups.ShowDialog()

        If FrmShowGroups.mchangeN = True Then Me.flxLocation.TextMatrix(Me.flxLocation.Row, 3) = "N"

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        Dim dstuser As New DataSet
        Dim busUsers, busUserinf As New BusObj
        Dim msg As String = ""
        Dim intLOBcount, intRowCount As Integer

        intLOBcount = 0
        intRowCount = 0

        Try
            ' No discards the edit through Cancel, Cancel keeps editing, and Yes validates and
            ' saves.
            Select Case (MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message"))

                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Trim(txtUserID.Text) = "" Then
                        MsgBox("please enter a user ID ")
                        Exit Sub
                    End If

                    ' The trimmed ID must be exactly three characters; for example, " ab " trims
                    ' to "ab", which has length 2 and is rejected.
                    If Trim(txtUserID.Text).Length <> 3 Then
                        MsgBox("User ID should be three characters long ")
                        Exit Sub
                    End If

                    If Trim(txtUserName.Text) = "" Then
                        MsgBox("please enter user name ")
                        Exit Sub
                    End If

                    If Trim(txtPwd.Text) = "" Then
                        MsgBox("please enter password ")
                        Exit Sub
                    End If

                    If Trim(txtCPwd.Text) = "" Then
                        MsgBox("please confirm password ")
                        Exit Sub
                    End If

                    ' The two password boxes are compared untrimmed and case-sensitively, although
                    ' the earlier blank checks trim them.
                    If txtCPwd.Text.Equals(txtPwd.Text) = False Then
                        MsgBox("password confirmation error ")
                        Exit Sub
                    End If


                    'Validating LOB selection - At least one LOB has to be selected
                    Dim intLOBGridRowcount As Integer
                    ' Grid row 0 is the header, so counting starts at row 1; at least one division
                    ' and at least one location must be marked "Y".
                    For intLOBGridRowcount = 1 To flxDiv.Rows - 1
                        If flxDiv.TextMatrix(intLOBGridRowcount, enDiv.LobActive) = "Y" Then
                            intLOBcount += 1
                        End If
                    Next
                    If intLOBcount = 0 Then
                        MsgBox("You have to enter atleast one Division ")
                        Exit Sub
                    End If

                    'Validating Location selection - At least one Location has to be selected
                    Dim intLocationGridrowcount As Integer
                    For intLocationGridrowcount = 1 To flxLocation.Rows - 1
                        If flxLocation.TextMatrix(intLocationGridrowcount, enLocation.YN) = "Y" Then
                            intRowCount += 1
                        End If
                    Next
                    If intRowCount = 0 Then
                        MsgBox("You have to enter atleast one location ")
                        Exit Sub
                    End If

                    ' Only new users are checked; the add proceeds only when Check_exist returns a
                    ' message containing "successfully".
                    If isadd = 1 Then
                        msg = busUserinf.Check_exist(txtUserID.Text)
                        If msg.Contains("successfully") = False Then
                            MsgBox("sorry. cannot add this entry. Choose another userId")
                            Exit Sub
                        End If
                    End If

                    ' Must run before the save call, because it copies the grid flags and the user
                    ' row into mdataset, which is what gets sent.
                    CreateDatasetUserLocationDiv()

                    busUsers.Timeout = System.Threading.Timeout.Infinite
                    msg = busUsers.CmdSave_Click(Me.mdataset, gStrLocCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress)

                    MsgBox(msg)

                    ' The form is cleared only when the returned message contains this exact
                    ' spelling; any other message leaves the entries on screen.
                    If msg.Contains("sucessfully") = True Then
                        CmdCancel_Click(sender, e) 'calling the clear values function to clear each fields
                    End If
            End Select

            Me.txtUserID.Focus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' Validation failures leave through Exit Sub, so mflag stays True after them and is reset
        ' only on paths that reach this line.
        mflag = False

        dstuser = Nothing
        busUsers = Nothing
        busUsers = Nothing
    End Sub

    ''' <summary>
    ''' Toggles a division only in Add or Edit mode and only in the LobActive column. Confirming "N"
    ''' changes only the grid; the value reaches fillDiv when CreateDatasetUserLocationDiv runs at
    ''' save time.
    ''' </summary>
    Private Sub flxDiv_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxDiv.DblClick
        Dim strLocationID As String = ""
        Try
            Dim LocAtion As Integer
            Dim Divisionp As String
            Dim strMsg As MsgBoxResult
            If CmdSave.Enabled = True Then
                If Me.flxDiv.MouseCol = enDiv.LobActive Then
                    Call ChangeYN(Me.flxDiv, enDiv.LobActive)

                    If Me.flxDiv.TextMatrix(Me.flxDiv.Row, enDiv.LobActive) = "N" Then
                        strMsg = MsgBox("This will lead to deleting all the respective group entries for this Division", MsgBoxStyle.OkCancel)
                        Select Case strMsg
                            Case MsgBoxResult.Cancel
                                Call ChangeYN(Me.flxDiv, enDiv.LobActive)
                                Exit Sub
                            Case MsgBoxResult.Ok
                                Dim LocationRow As Integer = 0
                                Dim LobID As String = ""
                                LocationRow = Me.flxLocation.Row
                                LobID = Me.flxDiv.TextMatrix(Me.flxDiv.Row, enDiv.LobID)

                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Hides cmdShow on scroll, because its position was set for a row that has now moved.
    ''' </summary>
    Private Sub flxLocation_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLocation.Scroll
        Me.cmdShow.Visible = False
    End Sub

End Class
