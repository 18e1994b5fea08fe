#Region "IMPORTS"
Imports System
Imports System.Data
Imports BusServices
Imports Utilities
#End Region

''' <summary>
''' Windows form that keeps one in-memory DataSet, dstdetails, holding a Header table and a Details
''' table. The entry grid binds to Details, cmdAddDetails_Click appends invoice rows fetched from
''' WsCommissionOSVAT, and CmdSave_Click sends the whole DataSet back to that service. The button
''' handlers move the form between an idle state (CmdCancel_Click), adding (CmdAdd_Click), viewing a
''' saved entry picked on the List tab (dgrdOsVATDetails_DoubleClick) and editing it
''' (CmdEdit_Click). FrmOSVat_Load must run first, because it creates the tables that the other
''' handlers look up by name.
''' </summary>
Public Class FrmOSVat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The mblnCan* flags start False and are assigned nowhere in this class except by being passed
    ''' to Main.SetRightsAndlabels1 in Load; each action handler checks its own flag, so a flag that
    ''' stays False makes that action do nothing, even when it is invoked from the keyboard.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to Main.SetRightsAndlabels1 in Load, so it is read once, when the form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Set to "ADD" only by CmdAdd_Click and cleared when a saved entry is opened by double-click;
    ''' CmdSave_Click adds a new Header row only while it holds "ADD".
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' Holds the Header and Details tables built by GetHeader and GetDetails, plus the InvDetails
    ''' table that CmdSave_Click adds; dgrdOsVATDetails_DoubleClick replaces the whole object with
    ''' the DataSet returned by the service.
    ''' </summary>
    Dim dstdetails As New DataSet()
    Dim mdtType As New DataTable
    ''' <summary>
    ''' Filled from WsCommissionLink in Load; only its Agent table is used, to fill the agent combo.
    ''' </summary>
    Dim dstdata As New DataSet

    ''' <summary>
    ''' Runs once the form has closed, however it was closed, and hands the form to
    ''' Main.EnableMenus.
    ''' </summary>
    Private Sub FrmOSVat_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so it sees keys before the focused control; character codes
    ''' 1, 19 and 18 trigger Add, Save and Cancel. Only visibility is checked here: Add and Save
    ''' repeat their own rights and Enabled checks, but Cancel runs unconditionally.
    ''' </summary>
    Private Sub FrmOSVat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible Then CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmOSVat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub

    ''' <summary>
    ''' Builds the Header and Details tables, binds the entry grid to Details, adds its columns by
    ''' hand, and then leaves the form in the idle state through CmdCancel_Click.
    ''' </summary>
    Private Sub FrmOSVat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objMaster As New BusServices.WsCommissionLink.WsCommissionLink
            ' With auto-generation off, the grid shows only the columns added below, and each
            ' column finds its data through DataPropertyName.
            dgrdOSVAT.AutoGenerateColumns = False

            dstdata = objMaster.FrmCommissionLink_Load()
            Call Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Fillcombo reads the Agent table from the DataSet just returned, so this call must
            ' follow the service call.
            Call Fillcombo(dstdata)

            ' The tables must exist before the grid is bound and before CmdCancel_Click runs,
            ' because both look the tables up by name, and a missing table makes the lookup return
            ' Nothing and the call throw.
            Call GetHeader()
            Call GetDetails()

            ' The data source is set before the columns exist; each column picks up its data when
            ' it is added, through its DataPropertyName.
            dgrdOSVAT.DataSource = dstdetails.Tables("Details")

            ' Column names match the Details column names, because ValidateEntry, GetOSVAtDetails
            ' and SetGrid read the cells by these names.
            Dim TxtCol1 As New DataGridViewTextBoxColumn
            With TxtCol1
                .Name = "CommissionOSVAT_ID"
                .DataPropertyName = "CommissionOSVAT_ID"
                .Visible = False
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol1)

            Dim TxtCol2 As New DataGridViewTextBoxColumn
            With TxtCol2
                .Name = "DOC_ID"
                .DataPropertyName = "DOC_ID"
                .Visible = False
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol2)

            Dim TxtCol3 As New DataGridViewTextBoxColumn
            With TxtCol3
                .Name = "USER_DOC_NO"
                .DataPropertyName = "USER_DOC_NO"
                .HeaderText = "Invoice No"
                .Visible = True
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol3)

            Dim TxtCol4 As New DataGridViewTextBoxColumn
            With TxtCol4
                .Name = "DOC_DATE"
                .DataPropertyName = "DOC_DATE"
                .HeaderText = "Invoice Date"
                .Visible = True
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol4)

            Dim TxtCol5 As New DataGridViewTextBoxColumn
            With TxtCol5
                .Name = "ACC_ID"
                .DataPropertyName = "ACC_ID"
                .Visible = False
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol5)

            Dim TxtCol6 As New DataGridViewTextBoxColumn
            With TxtCol6
                .Name = "ACC_NAME"
                .DataPropertyName = "ACC_NAME"
                .HeaderText = "Customer Name"
                .Visible = True
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol6)

            Dim TxtCol7 As New DataGridViewTextBoxColumn
            With TxtCol7
                .Name = "VAT_AMOUNT"
                .DataPropertyName = "VAT_AMOUNT"
                .HeaderText = "Vat Amount"
                .Visible = True
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol7)

            Dim TxtCol8 As New DataGridViewTextBoxColumn
            With TxtCol8
                .Name = "DOC_VALUE"
                .DataPropertyName = "DOC_VALUE"
                .HeaderText = "Sale Amount"
                .Visible = True
                .ReadOnly = True
            End With
            dgrdOSVAT.Columns.Add(TxtCol8)


            ' The checkbox columns bind to IS_OS, IS_VAT and IS_FORM_RECEIVED, which GetDetails
            ' creates as String columns.
            Dim ChkColos As New DataGridViewCheckBoxColumn
            ChkColos = New DataGridViewCheckBoxColumn
            With ChkColos
                .Name = "IS_OS"
                .HeaderText = "Outstanding"
                .DataPropertyName = "IS_OS"
                .Width = 70
            End With
            dgrdOSVAT.Columns.Add(ChkColos)

            Dim ChkColvat As New DataGridViewCheckBoxColumn
            With ChkColvat
                .Name = "IS_VAT"
                .HeaderText = "Vat"
                .DataPropertyName = "IS_VAT"
                .Width = 70
            End With
            dgrdOSVAT.Columns.Add(ChkColvat)


            ' OSVAT_AMOUNT and RECEIVED_DATE are the only text columns left writable; the checkbox
            ' columns are editable by default.
            Dim TxtCol9 As New DataGridViewTextBoxColumn
            With TxtCol9
                .Name = "OSVAT_AMOUNT"
                .DataPropertyName = "OSVAT_AMOUNT"
                .HeaderText = "OS Vat Amount"
                .Visible = True
                .ReadOnly = False
            End With
            dgrdOSVAT.Columns.Add(TxtCol9)


            Dim ChkColform As New DataGridViewCheckBoxColumn
            With ChkColform
                .Name = "IS_FORM_RECEIVED"
                .HeaderText = "Form Received"
                .DataPropertyName = "IS_FORM_RECEIVED"
                .Width = 70
                .Visible = True
            End With
            dgrdOSVAT.Columns.Add(ChkColform)

            Dim TxtCol10 As New DataGridViewTextBoxColumn
            With TxtCol10
                .Name = "RECEIVED_DATE"
                .DataPropertyName = "RECEIVED_DATE"
                .HeaderText = "Received Date"
                .Visible = True
                .ReadOnly = False
            End With
            dgrdOSVAT.Columns.Add(TxtCol10)

            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True

            ' Resets the form to idle, which also overrides the button states set just above with
            ' the same values.
            Call CmdCancel_Click(sender, e)
            ' Suppresses the blank new row, because ValidateEntry and GetOSVAtDetails loop over
            ' every grid row up to RowCount.
            dgrdOSVAT.AllowUserToAddRows = False
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Binds the Agent table, showing ACC_NAME and returning ACC_ID as SelectedValue; with index -1
    ''' nothing is selected, so SelectedValue is Nothing until the user picks an agent.
    ''' </summary>
    Sub Fillcombo(ByVal dstdata As DataSet)
        Me.cmbPartyName.DataSource = dstdata.Tables("Agent")
        Me.cmbPartyName.DisplayMember = "ACC_NAME"
        Me.cmbPartyName.ValueMember = "ACC_ID"
        Me.cmbPartyName.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Schema of the Header table sent on save; in ADD mode CmdSave_Click fills one row with only
    ''' ACC_ID and DOC_DATE, leaving CommissionOSVAT_ID empty.
    ''' </summary>
    Private Sub GetHeader()
        Dim mdtheader As New DataTable
        With mdtheader.Columns
            .Add("CommissionOSVAT_ID", Type.GetType("System.String"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
        End With
        mdtheader.TableName = "Header"
        dstdetails.Tables.Add(mdtheader)
    End Sub
    ''' <summary>
    ''' Schema of the Details table the entry grid binds to; amounts are Double, while the flags and
    ''' the received date are kept as strings.
    ''' </summary>
    Private Sub GetDetails()
        Dim mdtdetails As New DataTable
        With mdtdetails.Columns
            .Add("CommissionOSVAT_ID", Type.GetType("System.String"))
            .Add("DOC_ID", Type.GetType("System.String"))
            .Add("USER_DOC_NO", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("ACC_NAME", Type.GetType("System.String"))
            .Add("VAT_AMOUNT", Type.GetType("System.Double"))
            .Add("DOC_VALUE", Type.GetType("System.Double"))
            .Add("IS_OS", Type.GetType("System.String"))
            .Add("IS_VAT", Type.GetType("System.String"))
            .Add("OSVAT_AMOUNT", Type.GetType("System.Double"))
            .Add("IS_FORM_RECEIVED", Type.GetType("System.String"))
            ' Kept as a String so that cmdAddDetails_Click can store "" when the service returns
            ' no date.
            .Add("RECEIVED_DATE", Type.GetType("System.String"))
        End With
        mdtdetails.TableName = "Details"
        dstdetails.Tables.Add(mdtdetails)
    End Sub
    ''' <summary>
    ''' Sets header text, width and alignment on columns found by name, so every name used here must
    ''' already exist in dgrdOSVAT, or the lookup returns Nothing and the call throws.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdOSVAT
            .Columns("DOC_ID").Visible = False
            .Columns("CommissionOSVAT_ID").Visible = False

            .Columns("USER_DOC_NO").HeaderText = "Invoice No"
            .Columns("USER_DOC_NO").ReadOnly = True
            .Columns("USER_DOC_NO").Width = 90

            .Columns("DOC_DATE").HeaderText = "Invoice Date"
            .Columns("DOC_DATE").ReadOnly = True
            .Columns("DOC_DATE").Width = 70

            .Columns("ACC_ID").Visible = False

            .Columns("ACC_NAME").HeaderText = "Customer Name"
            .Columns("ACC_NAME").ReadOnly = True
            .Columns("ACC_NAME").Width = 250

            .Columns("VAT_AMOUNT").HeaderText = "Vat Amount"
            .Columns("VAT_AMOUNT").ReadOnly = True
            .Columns("VAT_AMOUNT").Width = 90
            .Columns("VAT_AMOUNT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("DOC_VALUE").HeaderText = "Invoice Amount"
            .Columns("DOC_VALUE").ReadOnly = True
            .Columns("DOC_VALUE").Width = 90
            .Columns("DOC_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("OSVAT_AMOUNT").HeaderText = "OS/VAT Amount"
            .Columns("OSVAT_AMOUNT").Width = 70
            .Columns("OSVAT_AMOUNT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("IS_FORM_RECEIVED").HeaderText = "From Received"
            .Columns("IS_FORM_RECEIVED").Width = 90

            .Columns("RECEIVED_DATE").HeaderText = "Received Date"
            .Columns("RECEIVED_DATE").Width = 90
        End With

    End Sub
    ''' <summary>
    ''' Returns the form to the idle state: agent and invoice inputs enabled, only Add (if
    ''' permitted) and Find active, and no rows in Header or Details. _StrMode is not changed.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting

            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            cmbPartyName.Enabled = True
            cmdAddDetails.Enabled = True
            cmbPartyName.Focus()

            cmbPartyName.SelectedIndex = -1
            ' gStrLoginDate is used here, in cmdAddDetails_Click and on save as the default
            ' invoice date and header date.
            dtInvoiceDate.Value = gStrLoginDate

            txtInformation.Text = "Commission OS VAT with Held"

            ' Only the rows are cleared; the tables stay in dstdetails, so the grid remains bound
            ' to the same Details table. After a double-click these are the tables returned by the
            ' service.
            dstdetails.Tables("Header").Rows.Clear()
            dstdetails.Tables("Details").Rows.Clear()

            CMBINVOICE.Text = ""

            CMBINVOICE.Enabled = True
            dtInvoiceDate.Enabled = True
            cmdAddDetails.Enabled = True


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            ' Repeats the Enabled check because the keyboard path in KeyPress calls this handler
            ' directly rather than clicking the button.
            If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub

            _StrMode = "ADD"
            ' CmdCancel_Click disables Save, so it must run before Save is enabled again below.
            CmdCancel_Click(sender, e)

            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False

            cmdAddDetails.Enabled = True
            cmbPartyName.Enabled = True


            txtInformation.Text = "Adding Commission OS Vat Amount "

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True only if an agent is named, the grid has rows, and every row has Outstanding or
    ''' Vat ticked and a non-zero OS/VAT amount. It stops at the first failure, shows a message, and
    ''' returns False. For example, a row with IS_OS "True", IS_VAT "False" and amount 0 fails on
    ''' the amount check.
    ''' </summary>
    Function ValidateEntry() As Boolean
        Try
            Dim i As Integer
            ValidateEntry = False

            ' Typed text that matches no agent leaves SelectedValue as Nothing, so it fails here
            ' as well.
            If Trim(cmbPartyName.Text) = "" OrElse cmbPartyName.SelectedValue Is Nothing Then
                MsgBox("Select Party Name ", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If

            If dstdetails.Tables("Details").Rows.Count = 0 Then
                MsgBox("No Records Exits in grid", MsgBoxStyle.Information, "Message")
                Exit Function
            Else
                For i = 0 To dgrdOSVAT.RowCount() - 1
                    If dgrdOSVAT.Rows(i).Cells("IS_OS").Value = False And dgrdOSVAT.Rows(i).Cells("IS_VAT").Value = False Then
                        MsgBox("Please Select Vat Or Outstanding on Invoice No :" & dgrdOSVAT.Rows(i).Cells("USER_DOC_NO").Value, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                    If dgrdOSVAT.Rows(i).Cells("OSVAT_AMOUNT").Value = 0 Then
                        MsgBox("OutStanding/Vat Amount should not be zero or balnk." & vbCrLf & "Please check Invoice No:" & dgrdOSVAT.Rows(i).Cells("USER_DOC_NO").Value, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                Next
            End If

            ValidateEntry = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            Me.Cursor = Cursors.Default
            ' Any exception is rethrown with the form's type name and the failing method name
            ' appended; CmdSave_Click catches it and shows the message.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the typed invoice number and date through the service and appends the first
    ''' matching row to Details. If nothing matches, it shows a message instead; either way it
    ''' clears the invoice input afterwards.
    ''' </summary>
    Private Sub cmdAddDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddDetails.Click
        Dim drdetails As DataRow
        Try
            Dim dsinvoice As New DataSet
            Dim dvcomm As New WsCommissionOSVAT.WsCommissionOSVAT
            dgrdOSVAT.AutoGenerateColumns = False
            ' The invoice combo's Text, which is the displayed USER_DOC_NO, is sent, not its
            ' DOC_ID value; a number typed outside the list is looked up as well.
            dsinvoice = dvcomm.GetInvoiceDetails(CMBINVOICE.Text, dtInvoiceDate.Value)
            If dsinvoice.Tables("Invoice").Rows.Count > 0 Then
                drdetails = dstdetails.Tables("Details").NewRow
                With dsinvoice.Tables("Invoice").Rows(0)
                    drdetails("DOC_ID") = .Item("DOC_ID")
                    drdetails("USER_DOC_NO") = .Item("USER_DOC_NO")
                    drdetails("DOC_DATE") = .Item("DOC_DATE")
                    drdetails("ACC_ID") = .Item("ACC_ID")
                    drdetails("ACC_NAME") = .Item("ACC_NAME")
                    ' Val turns numeric text into a Double and returns 0 for text without a
                    ' leading number, so "1250.50" becomes 1250.5 and "abc" becomes 0.
                    drdetails("VAT_AMOUNT") = Val(.Item("VAT_AMOUNT"))
                    drdetails("DOC_VALUE") = Val(.Item("DOC_VALUE"))
                    drdetails("IS_OS") = .Item("IS_OS")
                    drdetails("IS_VAT") = .Item("IS_VAT")
                    drdetails("OSVAT_AMOUNT") = Val(.Item("OSVAT_AMOUNT"))
                    drdetails("IS_FORM_RECEIVED") = .Item("IS_FORM_RECEIVED")

                    ' A null received date is stored as "", which the String column accepts.
                    If Not IsDBNull(.Item("RECEIVED_DATE")) Then
                        drdetails("RECEIVED_DATE") = .Item("RECEIVED_DATE")
                    Else
                        drdetails("RECEIVED_DATE") = ""
                    End If
                    ' Nothing checks whether the invoice is already in the grid, so adding the
                    ' same number twice gives two rows.
                    dstdetails.Tables("Details").Rows.Add(drdetails)
                End With
            Else
                MsgBox("Please enter proper Invoice No.", MsgBoxStyle.Information, "Message")
            End If
            dgrdOSVAT.AllowUserToDeleteRows = True
            dgrdOSVAT.AllowUserToAddRows = False
            dgrdOSVAT.Refresh()
            ' Marks every Details row as Unchanged, so row state does not record which rows were
            ' added; the save sends a freshly built InvDetails table regardless.
            dstdetails.Tables("Details").AcceptChanges()
            CMBINVOICE.Text = ""
            dtInvoiceDate.Value = gStrLoginDate
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks for confirmation, validates, builds InvDetails from the grid, adds a Header row in ADD
    ''' mode, and sends dstdetails to the service. The returned text decides the message style and
    ''' whether the form is reset.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try

            If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub

            Me.Cursor = Cursors.AppStarting
            Dim dtblinvoicedata As New DataTable
            Dim dtb As New DataTable
            Dim StrError As String
            Dim osvatcomm As New WsCommissionOSVAT.WsCommissionOSVAT()
            Dim slip As String = ""

            ' Cancel discards the entry through the Cancel button, No leaves it untouched, and
            ' only Yes saves.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Message")
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateEntry() Then Exit Sub
                    txtInformation.Text = "Saving Information"

                    ' Removes any InvDetails left by an earlier attempt; adding a second table
                    ' with the same name would throw.
                    If dstdetails.Tables.Contains("InvDetails") Then dstdetails.Tables.Remove("InvDetails")
                    ' The copy of the bound table supplies the schema; GetOSVAtDetails then clears
                    ' its rows and refills them from the grid cells in display order.
                    dtblinvoicedata = DirectCast(dgrdOSVAT.DataSource, DataTable).Copy()
                    dtb = dtblinvoicedata.DefaultView.ToTable().Copy()
                    dtb.TableName = "InvDetails"
                    dstdetails.Tables.Add(dtb)
                    Call GetOSVAtDetails()
                    ' In edit mode the Header rows are the ones that came from the service on
                    ' double-click. Each Yes in ADD mode replaces the Header row with a fresh one.
                    If _StrMode = "ADD" Then
                        dstdetails.Tables("Header").Rows.Clear()
                        Dim drcomm As DataRow
                        drcomm = dstdetails.Tables("Header").NewRow()
                        drcomm("ACC_ID") = cmbPartyName.SelectedValue
                        ' "Doc_Date" resolves to the DOC_DATE column, because DataTable column
                        ' lookup by name falls back to a case-insensitive match.
                        drcomm("Doc_Date") = gStrLoginDate
                        dstdetails.Tables("Header").Rows.Add(drcomm)
                    End If
                    StrError = osvatcomm.CmdSave_Click(dstdetails)
                    ' A reply beginning with "ERR" is shown as an error, but the form is reset
                    ' only when the reply contains "Saved Successfully.".
                    If Mid(StrError, 1, 3) = "ERR" Then
                        MsgBox(StrError, MsgBoxStyle.Critical, "Error Message")
                    Else
                        MsgBox(StrError, MsgBoxStyle.Information, "Message")
                    End If
                    If StrError.Contains("Saved Successfully.") Then
                        CmdCancel.PerformClick()
                    End If
                    ' Runs after every confirmed save attempt, whether it succeeded or not.
                    CmdEdit.Enabled = mblnCanEdit
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the InvDetails rows from the grid cells, one row per grid row. ACC_NAME is not
    ''' copied, so it stays null in every InvDetails row. Any failure is captured and rethrown after
    ''' the Try as an ApplicationException naming the form and method.
    ''' </summary>
    Private Sub GetOSVAtDetails()
        Dim DtRw As DataRow
        Dim oException As Exception = Nothing
        Try
            dstdetails.Tables("InvDetails").Rows.Clear()
            For i = 0 To dgrdOSVAT.RowCount() - 1
                DtRw = dstdetails.Tables("InvDetails").NewRow
                With dgrdOSVAT.Rows(i)
                    DtRw("CommissionOSVAT_ID") = .Cells("CommissionOSVAT_ID").Value
                    DtRw("DOC_ID") = .Cells("DOC_ID").Value
                    ' Concatenating with "" turns a missing value into an empty string instead of
                    ' a null.
                    DtRw("USER_DOC_NO") = .Cells("USER_DOC_NO").Value & ""
                    DtRw("DOC_DATE") = "" & .Cells("DOC_DATE").Value
                    DtRw("ACC_ID") = .Cells("ACC_ID").Value
                    DtRw("VAT_AMOUNT") = .Cells("VAT_AMOUNT").Value
                    DtRw("DOC_VALUE") = .Cells("DOC_VALUE").Value
                    DtRw("IS_OS") = .Cells("IS_OS").Value
                    DtRw("IS_VAT") = .Cells("IS_VAT").Value
                    DtRw("OSVAT_AMOUNT") = .Cells("OSVAT_AMOUNT").Value
                    DtRw("IS_FORM_RECEIVED") = .Cells("IS_FORM_RECEIVED").Value
                    DtRw("RECEIVED_DATE") = .Cells("RECEIVED_DATE").Value
                End With
                dstdetails.Tables("InvDetails").Rows.Add(DtRw)
            Next
        Catch ex As Exception
            oException = ex
        End Try
        If Not oException Is Nothing Then
            Throw New ApplicationException(oException.Message + vbCrLf + TypeName(Me) + ":" + oException.TargetSite.Name)
        End If
        oException = Nothing
    End Sub
    Private Sub FillDetails()

    End Sub


    ''' <summary>
    ''' Loads the saved entries of the selected agent into the List tab grid and switches to that
    ''' tab; if none are found, it shows a message and resets the form.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim dsdetails As DataSet
        Dim objdetails As WsCommissionOSVAT.WsCommissionOSVAT


        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub

        dsdetails = New DataSet
        objdetails = New WsCommissionOSVAT.WsCommissionOSVAT
        Me.Cursor = Cursors.AppStarting
        Try
            ' SelectedValue is Nothing when no agent is selected, and it is passed to the service
            ' as it is.
            dsdetails = objdetails.OpenOSVAT(cmbPartyName.SelectedValue)
            ' Emptiness is judged on the first returned table, while the grid binds to the table
            ' named OSVAT.
            If dsdetails.Tables(0).Rows.Count > 0 Then
                Me.dgrdOsVATDetails.DataSource = dsdetails.Tables("OSVAT")
                ' This grid auto-generates its columns, so they carry the names of the returned
                ' columns and are hidden or retitled by those names.
                With dgrdOsVATDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_ID").HeaderText = "Acc Id."
                    .Columns("ACC_ID").ReadOnly = True

                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("Acc_Name").Width = 250

                    .Columns("DOC_DATE").HeaderText = "OSVATCommission Date"
                    .Columns("DOC_DATE").ReadOnly = True

                    .Columns("COMMISSIONOSVAT_ID").Visible = False
                End With

                dgrdOsVATDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"
                Me.dgrdOsVATDetails.Visible = True
                TabOSVAT.SelectedTab = Me.tpOSVATlist
            Else
                Call MsgBox("Record Not Found...", MsgBoxStyle.Information, "CALDEMEX")
                CmdCancel_Click(sender, e)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " + ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the saved entry under the current List row: fetches its Header and Details by agent
    ''' and entry id, shows them on the entry tab, and locks the header inputs for viewing.
    ''' </summary>
    Private Sub dgrdOsVATDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdOsVATDetails.DoubleClick
        Try
            Dim objListEcomm As New BusServices.WsCommissionOSVAT.WsCommissionOSVAT
            With dgrdOsVATDetails.CurrentRow
                ' Replaces the whole dstdetails object, so from here on Cancel, Save and
                ' ValidateEntry work on the tables returned by the service, which must be named
                ' Header and Details. A missing current row throws and is reported by the Catch.
                dstdetails = objListEcomm.GetOSVATDetails(.Cells("ACC_ID").Value.ToString(), .Cells("COMMISSIONOSVAT_ID").Value)
            End With
            ListData(dstdetails)
            _StrMode = ""
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = False
            ' Leaves Edit enabled whatever mblnCanEdit holds; CmdEdit_Click still checks that flag
            ' before switching to edit.
            CmdEdit.Enabled = True
            CMBINVOICE.Enabled = False
            dtInvoiceDate.Enabled = False
            cmdAddDetails.Enabled = False
            TabOSVAT.SelectedTab = Me.tpOSVat
            txtInformation.Text = "View OS Vat Commission Details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows the agent name from the first Header row and rebinds the entry grid to the Details
    ''' table; an empty Header table throws and is reported as a message.
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            With dstdetails.Tables("Header").Rows(0)
                ' Setting Text on the bound combo selects the agent whose display name matches, if
                ' there is one.
                cmbPartyName.Text = .Item("ACC_NAME")
            End With
            With dstdetails
                dgrdOSVAT.DataSource = .Tables("Details")
                dgrdOSVAT.AllowUserToAddRows = False
                dgrdOSVAT.AllowUserToResizeRows = False
                dgrdOsVATDetails.Refresh()

            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub dgrdOSVAT_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOSVAT.CellEndEdit

    End Sub

    ''' <summary>
    ''' With this handler attached, the grid does not show its own error dialog for bad cell values.
    ''' Only the OS/VAT amount column gets a message; for that column, a non-numeric value moves
    ''' focus back to the cell and cancels.
    ''' </summary>
    Private Sub dgrdOSVAT_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdOSVAT.DataError
        If dgrdOSVAT.CurrentRow Is Nothing Then Exit Sub

        Try
            If e.ColumnIndex = dgrdOSVAT.Columns("OSVAT_AMOUNT").Index Then
                If Not IsNumeric(dgrdOSVAT.Rows(e.RowIndex).Cells("OSVAT_AMOUNT").Value) Then
                    MsgBox("Eneter proper OutStanding/Vat Amount", MsgBoxStyle.Information, "Message")
                    dgrdOSVAT.CurrentCell = dgrdOSVAT("OSVAT_AMOUNT", e.RowIndex)
                    e.Cancel = True
                    Exit Try
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            e.Cancel = True
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only the button states change: the invoice inputs locked on double-click stay disabled, so
    ''' editing happens in the grid cells, and _StrMode keeps its last value.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True
            txtInformation.Text = "Editing Commission OS VAT With Held "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs each time focus leaves the agent combo after validation, reloading that agent's
    ''' invoices for the login date into the invoice combo, which shows USER_DOC_NO and holds
    ''' DOC_ID.
    ''' </summary>
    Private Sub cmbPartyName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPartyName.Validated
        Try
            Dim dsdetails As New DataSet
            Dim objdetails As New WsCommissionOSVAT.WsCommissionOSVAT
            dsdetails = objdetails.GetInvoicesInOSVAT(cmbPartyName.SelectedValue, gStrLoginDate)
            CMBINVOICE.DataSource = dsdetails.Tables("Invoice")
            CMBINVOICE.DisplayMember = "USER_DOC_NO"
            CMBINVOICE.ValueMember = "DOC_ID"
            ' Clears the selection so that no invoice is preselected; cmdAddDetails_Click later
            ' reads the typed or picked text.
            CMBINVOICE.SelectedIndex = -1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
