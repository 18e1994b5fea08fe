Option Explicit On
Imports BusServices.bsTransporter
Imports BusServices
Imports System.Data.SqlClient
Imports System.Data
Imports Utilities
''' <summary>
''' Maintains transporter records on a two-tab form: the Details tab edits one record and the List
''' tab shows search results in an MSFlexGrid. Find builds a LIKE filter from the filled-in fields,
''' asks bsTransporter for matches, fills the grid and writes the whole result set to
''' Transporter.xml. A double-click reads that file back to load the chosen record's other fields.
''' Add and Edit set _StrMode, which Save reads to choose InsertData or UpdateData after
''' ValidateForm and setBsProperties. Buttons are enabled from rights flags loaded at startup, and
''' Cancel resets the form.
''' </summary>
Public Class FrmTransporter
    ''' <summary>
    ''' Holds "ADD" or "UPDATE", set by CmdAdd_Click and CmdEdit_Click and read by CmdSave_Click to
    ''' pick insert or update. Neither ClearForm nor CmdCancel_Click resets it, so it keeps the last
    ''' mode until Add or Edit runs again.
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' Rights flags, handed to SetRightsAndlabels1 at load. Each button handler exits early when
    ''' its flag is False, and every place that enables a button ANDs its flag in, so this code
    ''' never enables a button whose right is missing.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Must be assigned by the caller before Load runs, because Load passes it to
    ''' SetRightsAndlabels1 along with the rights flags.
    ''' </summary>
    Public strMnuItem As String


    ''' <summary>
    ''' Calls EnableMenus with this form whenever it closes, however it was closed.
    ''' </summary>
    Private Sub FrmTransporter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub


    ''' <summary>
    ''' Order matters here: rights go first because CmdCancel_Click enables Add and Find from them.
    ''' The grid columns are defined before Rows is cut back, and the state combo is filled last.
    ''' Any exception from these steps is shown in a message box, and the form still opens.
    ''' </summary>
    Private Sub FrmTransporter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Name must be writable both for entry and as a Find criterion read by PrepareSQL.
            txtTransporter_Name.ReadOnly = False
            CmdCancel_Click(sender, e)
            MainFgColName()
            ' Leaves only the header row that MainFgColName just labelled.
            flxTransporter.Rows = 1
            FillCombo()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Blanks every field and makes the code box enabled and writable again. This undoes the
    ''' read-only or disabled state left by Add, Edit or a grid double-click, so the code can be
    ''' typed as a Find filter. Errors go to txtInformation and are rethrown as
    ''' ApplicationException, tagged with the form type and failing method, for the calling handler
    ''' to show.
    ''' </summary>
    Private Sub ClearForm()
        Try
            txtTransporter_ID.Text = ""
            txtTransporter_Name.Text = ""
            txtTransporter_ID.Enabled = True
            txtTransporter_ID.ReadOnly = False
            txtPerson.Text = ""
            txtAdd1.Text = ""
            txtAdd2.Text = ""
            txtCity.Text = ""
            txtPin.Text = ""
            ' Clearing both Text and SelectedIndex keeps a stale state from carrying into the next
            ' record.
            icmbState_ID.Text = ""
            icmbState_ID.SelectedIndex = -1
            txtTel_No.Text = ""
            txtFax_No.Text = ""
            txtEmail_ID.Text = ""
            txtURL.Text = ""

            ' Also wipes status text such as "Adding", "Editing" or an earlier error.
            txtInformation.Text = ""
            TxtGSTNO.Text = ""
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out four grid columns. Column 0 is the leading column, 250 wide, reached as LastColumn
    ''' - 4 = 4 - 4 = 0. Columns 1 to 3 hold code, name and state at widths 1500, 3000 and 3000. Row
    ''' 0 gets the headers, so data rows start at 1, which FillFlxTransporter and the double-click
    ''' handler rely on.
    ''' </summary>
    Public Sub MainFgColName()
        Try
            Me.flxTransporter.Cols = 4
            Me.flxTransporter.ColWidth(flxTransporterCols.LastColumn - 4) = 250
            Me.flxTransporter.ColWidth(flxTransporterCols.TranporterID) = 1500
            Me.flxTransporter.ColWidth(flxTransporterCols.TransporterName) = 3000
            Me.flxTransporter.ColWidth(flxTransporterCols.StateName) = 3000
            Me.flxTransporter.ColAlignment(flxTransporterCols.TranporterID) = 1
            Me.flxTransporter.ColAlignment(flxTransporterCols.TransporterName) = 3
            Me.flxTransporter.ColAlignment(flxTransporterCols.StateName) = 1
            Me.flxTransporter.TextMatrix(0, flxTransporterCols.TranporterID) = "Transporter ID"
            Me.flxTransporter.TextMatrix(0, flxTransporterCols.TransporterName) = "Transporter Name"
            Me.flxTransporter.TextMatrix(0, flxTransporterCols.StateName) = "State"
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the state list from bsTransporter.OpenState into icmbState_ID. The four-slot array
    ''' names STATE_NAME and STATE_ID for the first two combo columns and leaves the last two empty.
    ''' This matches ColumnNum = 4 and the designer's ColumnWidth of "220;0;0;0", where only the
    ''' first column has any width.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim dsState As DataSet
            Dim objWsTrans As BusServices.bsTransporter
            Dim objutil As Utilities.Utilities

            dsState = New DataSet
            objWsTrans = New BusServices.bsTransporter
            objutil = New Utilities.Utilities

            dsState = objWsTrans.OpenState
            Dim arrColTrans(3) As String
            arrColTrans(0) = "STATE_NAME"
            arrColTrans(1) = "STATE_ID"
            arrColTrans(2) = ""
            arrColTrans(3) = ""

            objutil.Fill_IBISCombo(icmbState_ID, dsState, arrColTrans)
            dsState = Nothing
            objWsTrans = Nothing
            objutil = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enters add mode. The Enabled test matters because the Ctrl+A shortcut in
    ''' FrmTransporter_KeyPress calls this handler directly, past the button's own disabled state.
    ''' Add, Edit, Delete and Find are disabled, so only Save (when the save right is held) or
    ''' Cancel can end the mode.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If mblnCanAdd = False Or Me.CmdAdd.Enabled = False Then Exit Sub
        Try
            _StrMode = "ADD"
            tabTransporter.SelectedTab = sstabDetails
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = True And mblnCanSave
            CmdFind.Enabled = False
            GrpMain.Enabled = True
            txtTransporter_ID.Enabled = True
            ' The code box turns read-only and shows "<New>"; setBsProperties sends that text as
            ' txtTransporter_ID on insert.
            txtTransporter_ID.ReadOnly = True
            txtTransporter_ID.Text = "<New>"
            txtTransporter_Name.Focus()
            txtInformation.Text = "Adding"
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter walks focus down the entry order: code, name, person, both address lines, city, pin,
    ''' state, telephone, fax, e-mail, URL and finally the Save button. The handlers below repeat
    ''' this one step each.
    ''' </summary>
    Private Sub txtTransporter_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTransporter_ID.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtTransporter_Name.Focus()
    End Sub

    Private Sub txtTransporter_Name_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTransporter_Name.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtPerson.Focus()
    End Sub

    Private Sub txtPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPerson.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtAdd1.Focus()
    End Sub

    Private Sub txtAdd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAdd1.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtAdd2.Focus()
    End Sub

    Private Sub txtAdd2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAdd2.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtCity.Focus()
    End Sub

    Private Sub txtCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCity.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtPin.Focus()
    End Sub

    Private Sub txtPin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPin.KeyDown
        If (e.KeyCode = Keys.Enter) Then icmbState_ID.Focus()
    End Sub

    Private Sub icmbState_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbState_ID.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtTel_No.Focus()
    End Sub

    Private Sub txtTel_No_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTel_No.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtFax_No.Focus()
    End Sub

    Private Sub txtFax_No_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFax_No.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtEmail_ID.Focus()
    End Sub

    Private Sub txtEmail_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail_ID.KeyDown
        If (e.KeyCode = Keys.Enter) Then txtURL.Focus()
    End Sub

    Private Sub txtURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtURL.KeyDown
        If (e.KeyCode = Keys.Enter) Then CmdSave.Focus()
    End Sub

    ''' <summary>
    ''' Returns False unless name, state and GST number are all present. Each failed check shows a
    ''' message, focuses the offending control and exits, so one save attempt shows at most one
    ''' message. The state passes only when an item is selected and its col1 is non-empty. The code
    ''' and the other fields are not checked here.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Try
            ValidateForm = False
            If Trim(txtTransporter_Name.Text) = "" Then
                MsgBox("Enter Transporter Name ", MsgBoxStyle.Information, "Message")
                txtTransporter_Name.Focus()
                Exit Function
            End If
            If Not icmbState_ID.SelectedItem Is Nothing Then
                If icmbState_ID.SelectedItem.col1 = "" Then
                    MsgBox("Select Transporter's State  ", MsgBoxStyle.Information, "Message")
                    icmbState_ID.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Select Transporter's State  ", MsgBoxStyle.Information, "Message")
                icmbState_ID.Focus()
                Exit Function
            End If
            If Trim(TxtGSTNO.Text) = "" Then
                MsgBox("Enter GST/Registration No ", MsgBoxStyle.Information, "Message")
                TxtGSTNO.Focus()
                Exit Function
            End If
            ValidateForm = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Copies the form into a new ObjTransporter for the business layer and adds session values
    ''' from the g-prefixed globals and the form caption. Each text field has its single quotes
    ''' removed and is then trimmed, so " Ram's Cargo " becomes "Rams Cargo". It reads
    ''' icmbState_ID.SelectedItem directly, so ValidateForm must pass first, as CmdSave_Click
    ''' ensures.
    ''' </summary>
    Private Function setBsProperties() As BusServices.WsTransporter.ObjTransporter
        Try
            Dim ObjTransporter As New BusServices.WsTransporter.ObjTransporter
            With ObjTransporter
                .CompCode = gStrCompCode
                .icmbState_ID = icmbState_ID.SelectedItem.col2
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .Txtadd1 = Trim(Replace(txtAdd1.Text, "'", ""))
                .Txtadd2 = Trim(Replace(txtAdd2.Text, "'", ""))
                .txtCity = Trim(Replace(txtCity.Text, "'", ""))
                .txtEmail_ID = Trim(Replace(txtEmail_ID.Text, "'", ""))
                .txtFax_No = Trim(Replace(txtFax_No.Text, "'", ""))
                .txtPerson = Trim(Replace(txtPerson.Text, "'", ""))
                .TxtPin = Trim(Replace(txtPin.Text, "'", ""))
                .txtTel_No = Trim(Replace(txtTel_No.Text, "'", ""))
                .txtTransporter_ID = Trim(Replace(txtTransporter_ID.Text, "'", ""))
                .txtTransporter_Name = Trim(Replace(txtTransporter_Name.Text, "'", ""))
                .TxtURL = Trim(Replace(txtURL.Text, "'", ""))
                .TxtGSTNO = Trim(Replace(TxtGSTNO.Text, "'", ""))
                .UserId = gstrUserId
                .Caption = Me.Text
                .SystemIP = gstrSystemIPAddress
            End With
            setBsProperties = ObjTransporter
            ' Only the local variable is cleared; the function's return value still refers to the
            ' object.
            ObjTransporter = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Asks Yes/No/Cancel. Cancel leaves everything as it is. No skips saving but still falls
    ''' through to CmdCancel_Click, which discards the entries. Yes validates, builds the object and
    ''' sends it to InsertData or UpdateData according to _StrMode. A failed validation exits before
    ''' the reset, so the user can correct the field.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If mblnCanSave = False Or Me.CmdSave.Enabled = False Then Exit Sub
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
                Case MsgBoxResult.Yes
                    If ValidateForm() = False Then Exit Sub
                    Dim objWsTrans As BusServices.bsTransporter = New BusServices.bsTransporter
                    Dim objTrans As BusServices.WsTransporter.ObjTransporter = New BusServices.WsTransporter.ObjTransporter
                    Dim strRetMsg As String = ""
                    objTrans = setBsProperties()
                    If _StrMode = "ADD" Then
                        strRetMsg = objWsTrans.InsertData(objTrans)
                    ElseIf _StrMode = "UPDATE" Then
                        strRetMsg = objWsTrans.UpdateData(objTrans)
                    End If
                    ' The business layer reports the outcome as text. A reply starting with "ERR",
                    ' such as "ERROR: duplicate", gets a critical icon, and anything else an
                    ' information icon. Either way the form is reset afterwards.
                    If Not Mid(strRetMsg, 1, 3) = "ERR" Then
                        MsgBox(strRetMsg, MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox(strRetMsg, MsgBoxStyle.Critical, "Message")
                    End If
                    objWsTrans = Nothing
                    objTrans = Nothing
            End Select
            CmdCancel_Click(sender, e)
            CmdAdd.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Searches with the filter from PrepareSQL, passing gStrLocCode and an empty second argument,
    ''' then shows the List tab. The grid is emptied first; only a non-empty result refills it and
    ''' rewrites Transporter.xml, so with no matches the file keeps what it held before. Edit
    ''' stays disabled until a row is double-clicked.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If mblnCanFind = False Or Me.CmdFind.Enabled = False Then Exit Sub
        Try
            Dim madoResult As DataSet
            Dim objWsTrans As BusServices.bsTransporter
            Dim strFieldString As String = ""

            madoResult = New DataSet
            objWsTrans = New BusServices.bsTransporter
            strFieldString = PrepareSQL()

            madoResult = objWsTrans.OpenTransporters(gStrLocCode, "", strFieldString)
            flxTransporter.Rows = 1
            If madoResult.Tables(0).Rows.Count > 0 Then
                FillFlxTransporter(madoResult)
            End If
            CmdAdd.Enabled = True And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            tabTransporter.SelectedTab = sstabList
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a filter fragment from the search fields, using each control's Tag as the column name
    ''' and matching by prefix. Quotes inside a value are doubled, so a name of Ram's gives
    ''' SndTransporter.TRANSPORTER_NAME LIKE 'Ram''s%'. Empty fields are skipped, and an all-empty
    ''' form returns an empty string. The state, e-mail and GST boxes take no part in the filter.
    ''' </summary>
    Private Function PrepareSQL() As String
        Try
            PrepareSQL = ""
            If Trim(txtTransporter_ID.Text) <> "" Then
                PrepareSQL = PrepareSQL & txtTransporter_ID.Tag & " LIKE '" & Replace(Trim(txtTransporter_ID.Text), "'", "''") & "%'"
            End If
            If Trim(txtTransporter_Name.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtTransporter_Name.Tag & " LIKE '" & Replace(Trim(txtTransporter_Name.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtTransporter_Name.Tag & " LIKE '" & Replace(Trim(txtTransporter_Name.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtPerson.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtPerson.Tag & " LIKE '" & Replace(Trim(txtPerson.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtPerson.Tag & " LIKE '" & Replace(Trim(txtPerson.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtAdd1.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtAdd1.Tag & " LIKE '" & Replace(Trim(txtAdd1.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtAdd1.Tag & " LIKE '" & Replace(Trim(txtAdd1.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtAdd2.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtAdd2.Tag & " LIKE '" & Replace(Trim(txtAdd2.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtAdd2.Tag & " LIKE '" & Replace(Trim(txtAdd2.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtCity.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtCity.Tag & " LIKE '" & Replace(Trim(txtCity.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtCity.Tag & " LIKE '" & Replace(Trim(txtCity.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtPin.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtPin.Tag & " LIKE '" & Replace(Trim(txtPin.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtPin.Tag & " LIKE '" & Replace(Trim(txtPin.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtTel_No.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtTel_No.Tag & " LIKE '" & Replace(Trim(txtTel_No.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtTel_No.Tag & " LIKE '" & Replace(Trim(txtTel_No.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtFax_No.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtFax_No.Tag & " LIKE '" & Replace(Trim(txtFax_No.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtFax_No.Tag & " LIKE '" & Replace(Trim(txtFax_No.Text), "'", "''") & "%'"
                End If
            End If
            If Trim(txtURL.Text) <> "" Then
                If PrepareSQL = "" Then
                    PrepareSQL = PrepareSQL & txtURL.Tag & " LIKE '" & Replace(Trim(txtURL.Text), "'", "''") & "%'"
                Else
                    PrepareSQL = PrepareSQL & "And " & txtURL.Tag & " LIKE '" & Replace(Trim(txtURL.Text), "'", "''") & "%'"
                End If
            End If
            Return PrepareSQL
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Writes the full result set to Transporter.xml under gstrFilePath_IbisParameter before
    ''' filling the grid. The grid keeps only code, name and state, and flxTransporter_DblClick
    ''' reloads the other fields from that file. The grid restarts at the header row and grows one
    ''' row per record, so three records leave Rows at 4 with data in rows 1 to 3.
    ''' </summary>
    Private Sub FillFlxTransporter(ByVal madoTransporterRs As DataSet)
        Try
            Dim lngIndex As Long
            madoTransporterRs.WriteXml(gstrFilePath_IbisParameter & "Transporter.xml")
            Me.flxTransporter.Rows = 1
            For lngIndex = 0 To madoTransporterRs.Tables(0).Rows.Count - 1
                Me.flxTransporter.Rows = Me.flxTransporter.Rows + 1
                Me.flxTransporter.Row = Me.flxTransporter.Rows - 1
                Me.flxTransporter.TextMatrix(Me.flxTransporter.Row, flxTransporterCols.TranporterID) = madoTransporterRs.Tables(0).Rows(lngIndex)("Transporter_Id")
                Me.flxTransporter.TextMatrix(Me.flxTransporter.Row, flxTransporterCols.TransporterName) = madoTransporterRs.Tables(0).Rows(lngIndex)("Transporter_Name")
                Me.flxTransporter.TextMatrix(Me.flxTransporter.Row, flxTransporterCols.StateName) = madoTransporterRs.Tables(0).Rows(lngIndex)("State_Name")
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to idle: empty grid and fields, Details tab shown, and only Add and Find
    ''' enabled, subject to rights. It has no rights check of its own, so it runs from Load, from
    ''' the button and from Ctrl+R whenever the button is visible.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            flxTransporter.Rows = 1
            ClearForm()
            GrpMain.Enabled = True
            CmdAdd.Enabled = True And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True And mblnCanFind
            tabTransporter.SelectedTab = sstabDetails
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Control-key shortcuts, which reach the form first because the designer sets KeyPreview:
    ''' Ctrl+A (1) adds, Ctrl+E (5) edits, Ctrl+S (19) saves, Ctrl+F (6) finds and Ctrl+R (18)
    ''' cancels. Only Visible is tested here; the called handlers check their own Enabled state and
    ''' rights flags.
    ''' </summary>
    Private Sub FrmTransporter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible = True Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible = True Then CmdEdit_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible = True Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Edit can be reached only after a grid double-click, the one place that enables the Edit
    ''' button. The code box is disabled, so the code sent to UpdateData stays the one loaded from
    ''' the grid.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If mblnCanEdit = False Or Me.CmdEdit.Enabled = False Then Exit Sub
        Try
            _StrMode = "UPDATE"
            tabTransporter.SelectedTab = sstabDetails
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            CmdSave.Enabled = True And mblnCanSave
            CmdFind.Enabled = False
            GrpMain.Enabled = True
            txtTransporter_ID.Enabled = False
            txtTransporter_Name.Focus()

            txtInformation.Text = "Editing"
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected grid row into the Details tab for viewing. Code, name and state come from
    ''' the grid; the rest is read back from Transporter.xml and filtered on the code. Each optional
    ''' column is checked for existence and DBNull first, so a missing column or a null value shows
    ''' as an empty box. With only the header row there is nothing to pick, so it exits.
    ''' </summary>
    Private Sub flxTransporter_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flxTransporter.DblClick
        Try
            Dim madoResult As DataSet

            If flxTransporter.Rows = 1 Then
                Exit Sub
            End If

            txtTransporter_ID.Text = flxTransporter.TextMatrix(flxTransporter.Row, flxTransporterCols.TranporterID)
            txtTransporter_Name.Text = flxTransporter.TextMatrix(flxTransporter.Row, flxTransporterCols.TransporterName)
            ' The state is set from its display text, not by ID.
            icmbState_ID.Text = flxTransporter.TextMatrix(flxTransporter.Row, flxTransporterCols.StateName)

            madoResult = New DataSet
            madoResult.ReadXml(gstrFilePath_IbisParameter & "Transporter.xml")
            ' The filter compares text, so the trimmed grid code must equal the stored
            ' transporter_id.
            madoResult.Tables(0).DefaultView.RowFilter = "transporter_id='" & Trim(txtTransporter_ID.Text) & "'"
            ' When the code is not found in the file, only the grid values change and the other
            ' boxes keep their earlier text, such as search criteria.
            If madoResult.Tables(0).DefaultView.Count > 0 Then
                If madoResult.Tables(0).Columns("PERSON") Is Nothing Then
                    txtPerson.Text = ""
                Else
                    txtPerson.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("PERSON")) = True, "", madoResult.Tables(0).DefaultView(0)("PERSON"))
                End If
                If madoResult.Tables(0).Columns("ADD1") Is Nothing Then
                    txtAdd1.Text = ""
                Else
                    txtAdd1.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("ADD1")) = True, "", madoResult.Tables(0).DefaultView(0)("ADD1"))
                End If
                If madoResult.Tables(0).Columns("ADD2") Is Nothing Then
                    txtAdd2.Text = ""
                Else
                    txtAdd2.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("ADD2")) = True, "", madoResult.Tables(0).DefaultView(0)("ADD2"))
                End If
                If madoResult.Tables(0).Columns("CITY") Is Nothing Then
                    txtCity.Text = ""
                Else
                    txtCity.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("CITY")) = True, "", madoResult.Tables(0).DefaultView(0)("CITY"))
                End If
                If madoResult.Tables(0).Columns("pin") Is Nothing Then
                    txtPin.Text = ""
                Else
                    txtPin.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("PIN")) = True, "", madoResult.Tables(0).DefaultView(0)("PIN"))
                End If
                If madoResult.Tables(0).Columns("tel_no") Is Nothing Then
                    txtTel_No.Text = ""
                Else
                    txtTel_No.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("TEL_NO")) = True, "", madoResult.Tables(0).DefaultView(0)("TEL_NO"))
                End If
                If madoResult.Tables(0).Columns("FAX_NO") Is Nothing Then
                    txtFax_No.Text = ""
                Else
                    txtFax_No.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("FAX_NO")) = True, "", madoResult.Tables(0).DefaultView(0)("FAX_NO"))
                End If
                If madoResult.Tables(0).Columns("EMAIL_ID") Is Nothing Then
                    txtEmail_ID.Text = ""
                Else
                    txtEmail_ID.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("EMAIL_ID")) = True, "", madoResult.Tables(0).DefaultView(0)("EMAIL_ID"))
                End If
                If madoResult.Tables(0).Columns("URL") Is Nothing Then
                    txtURL.Text = ""
                Else
                    txtURL.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("URL")) = True, "", madoResult.Tables(0).DefaultView(0)("URL"))
                End If
                If madoResult.Tables(0).Columns("GST_NO") Is Nothing Then
                    TxtGSTNO.Text = ""
                Else
                    TxtGSTNO.Text = IIf(IsDBNull(madoResult.Tables(0).DefaultView(0)("GST_NO")) = True, "", madoResult.Tables(0).DefaultView(0)("GST_NO"))
                End If

            End If

            CmdAdd.Enabled = False
            CmdEdit.Enabled = True And mblnCanEdit
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True And mblnCanFind
            ' Disabling GrpMain keeps the record read-only until Edit enables it again; besides
            ' Edit, only a new Find is offered.
            GrpMain.Enabled = False
            tabTransporter.SelectedTab = sstabDetails
            txtTransporter_ID.ReadOnly = True
            txtTransporter_Name.Focus()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtFax_No_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFax_No.TextChanged

    End Sub

    ''' <summary>
    ''' Grid column indexes. No code fills column 0, and LastColumn equals the column count set in
    ''' MainFgColName, which subtracts 4 from it to reach column 0.
    ''' </summary>
    Private Enum flxTransporterCols As Integer
        TranporterID = 1
        TransporterName = 2
        StateName = 3
        LastColumn = 4
    End Enum

End Class
