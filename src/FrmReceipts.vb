''' <summary>
''' Lets a user record a receipt against a bounced cheque, either as a new entry or by finding and
''' editing an existing one, through a WinForms screen backed by the WsReceipts service. Load
''' applies the user's rights and fills the location and division lists; picking a location then
''' loads its customers. In Add mode, the Details button looks up an invoice and its bounced cheque
''' and copies their IDs into the Tag properties of txtInvAmt and txtBounceChqNo. Find builds a
''' filter string, lists matches in dgFind, and a double-click copies the chosen row back into the
''' fields. Save totals the entered amounts and calls either the insert or the update service,
''' depending on the mode string that Add or Edit sets.
''' </summary>
Public Class FrmReceipts

#Region "Variable"

    ''' <summary>
    ''' Rights flags that are passed to SetRightsAndlabels1 on Load; ClearForm, cmdAdd_Click and
    ''' CmdEdit_Click combine them with button state, so a false flag keeps the matching button
    ''' disabled.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key that the caller sets before the form loads; it is handed to
    ''' SetRightsAndlabels1 to decide the rights flags.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' "ADD" or "EDIT"; CmdSave_Click inserts when this is "ADD" and updates otherwise, and
    ''' ClearForm does not reset it, but it also disables Save until Add or Edit runs again.
    ''' </summary>
    Private _StrMode As String

#End Region



    ''' <summary>
    ''' Keyboard shortcuts are read as control characters: Ctrl+A (1) adds, Ctrl+S (19) saves,
    ''' Ctrl+F (6) finds and Ctrl+R (18) cancels. The first three only fire when their button is
    ''' enabled, so the shortcuts obey the same rights and mode state as the buttons.
    ''' </summary>
    Private Sub FrmReceipts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If cmdAdd.Enabled = True Then
                cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Enabled = True Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then
            If cmdFind.Enabled = True Then
                cmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmReceipts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ws As New BusServices.bsMiscelleanous, strFilePath As String

            strFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Rights must be applied before ClearForm, because ClearForm reads mblnCanAdd and
            ' mblnCanFind to enable the Add and Find buttons.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ClearForm()
            FillLocation()
            FillDivision()
            ' Binding a DataSource selects the first row, so the combos are set back to no
            ' selection to make the user choose explicitly.
            CmbLoc.SelectedIndex = -1
            CmbLob.SelectedIndex = -1
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerNo.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


#Region "Add"

    ''' <summary>
    ''' Runs Validatefield first, then asks the service whether this invoice number, date and
    ''' location already have a receipt. If one exists, the user must confirm (Yes is 6, No is 7)
    ''' before the details are loaded; otherwise they load straight away.
    ''' </summary>
    Private Sub CmdDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDetails.Click

        Dim ws As New BusServices.WsReceipts.WsReceipts
        Dim dsInv As New DataSet
        Dim dsCheck As New DataSet
        Try
            If Validatefield() = False Then Exit Sub
            dsCheck = ws.CheckExits(txtInvNo.Text, DtpInvDate.Value, CmbLoc.SelectedValue)
            If dsCheck.Tables(0).Rows.Count > 0 Then

                Select Case MsgBox("This Bounce Chq No Already exits in Receipts,Do you wish to continue....?", MsgBoxStyle.YesNo, "Message")
                    Case 6
                        GetBounceInvDetails()
                        Exit Sub
                    Case 7
                        Exit Sub
                End Select
            Else
                GetBounceInvDetails()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the bounced-invoice row for the chosen location, division, invoice number and date.
    ''' When the service returns no rows, the fields are left unchanged and no message is shown.
    ''' </summary>
    Public Sub GetBounceInvDetails()
        Dim ws As New BusServices.WsReceipts.WsReceipts
        Dim dsInv As New DataSet

        dsInv = ws.BounceInvDetails(CmbLoc.SelectedValue, CmbLob.SelectedValue, txtInvNo.Text, DtpInvDate.Value)

        If dsInv.Tables("BounceInvDetails").Rows.Count > 0 Then
            FillBounceInvDetails(dsInv)
        End If
    End Sub
    ''' <summary>
    ''' Checks, in order, location, division, a non-blank invoice number and a checked invoice date.
    ''' At the first gap it shows a message, focuses that control and returns False, so only one
    ''' problem is reported per click.
    ''' </summary>
    Function Validatefield() As Boolean
        Validatefield = True
        Try
            If CmbLoc.SelectedIndex = -1 Then
                MsgBox("Please Select Location", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Validatefield = False
                CmbLoc.Focus()
                Exit Function
            End If
            If CmbLob.SelectedIndex = -1 Then
                MsgBox("Please Select Division", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Validatefield = False
                CmbLob.Focus()
                Exit Function
            End If
            If Trim(txtInvNo.Text) = "" Then
                MsgBox("Enter Inv No", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Validatefield = False
                txtInvNo.Focus()
                Exit Function
            End If
            If DtpInvDate.Checked = False Then
                MsgBox("Select Inv Date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Validatefield = False
                DtpInvDate.Focus()
                Exit Function
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    ''' <summary>
    ''' Copies only the first row of BounceInvDetails into the form. INV_ID goes into txtInvAmt.Tag
    ''' and BOUNCE_DOC_ID into txtBounceChqNo.Tag; these two Tags are the keys that CmdSave_Click
    ''' later sends to the insert or update service.
    ''' </summary>
    Private Function FillBounceInvDetails(ByVal dsBounceDetails As DataSet)
        Try

            ' The customer number and name combos are both bound on ACC_ID, so setting the same
            ' value keeps them pointing at the same customer.
            CmbCustomerNo.SelectedValue = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("ACC_ID")
            CmbCustomerName.SelectedValue = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("ACC_ID")
            txtInvAmt.Text = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("INV_AMT")
            txtInvAmt.Tag = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("INV_ID")
            txtBounceChqNo.Tag = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("BOUNCE_DOC_ID")
            txtBounceChqNo.Text = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("CHQ_NO")
            DtpBounceChqDate.Value = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("CHQ_DT")

            txtChqAmt.Text = dsBounceDetails.Tables("BounceInvDetails").Rows(0).Item("CHQ_AMT")


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    ''' <summary>
    ''' Despite the name, passing True enables the bounce-cheque and customer fields and passing
    ''' False locks them; a found record is shown with them locked.
    ''' </summary>
    Private Function disableMenus(ByVal status As Boolean)
        Try
            CmbCustomerNo.Enabled = status
            CmbCustomerName.Enabled = status
            txtInvAmt.Enabled = status
            txtBounceChqNo.Enabled = status
            DtpBounceChqDate.Enabled = status
            txtChqAmt.Enabled = status
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function
    Private Sub FillLocation()
        Dim objDocument As New BusServices.WsReceipts.WsReceipts
        Dim dataSet_Location As New DataSet
        Dim dataSet_BL As New DataSet
        Dim dataTable_Location As New DataTable
        Try

            ' The list is limited to the global location code, and the combo gets a copy of the
            ' table's default view.
            dataSet_Location = objDocument.FillLocation(gStrLocCode)

            CmbLoc.DataSource = dataSet_Location.Tables("Location").DefaultView.ToTable
            CmbLoc.DisplayMember = "LOC_NAME"
            CmbLoc.ValueMember = "LOC_ID"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub FillDivision()
        Dim objDocument As New BusServices.WsReceipts.WsReceipts
        Dim dataSet_LOB As New DataSet
        Dim dataSet_BL As New DataSet
        Dim dataTable_LOB As New DataTable
        Try

            ' Divisions are also limited by the global location code, not by the location picked
            ' in CmbLoc.
            dataSet_LOB = objDocument.FillDivision(gStrLocCode)

            CmbLob.DataSource = dataSet_LOB.Tables("Division").DefaultView.ToTable
            CmbLob.DisplayMember = "LOB_NAME"
            CmbLob.ValueMember = "LOB_ID"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads customers for the selected location, or passes an empty code when none is selected.
    ''' Each combo gets its own ToTable copy, so the number and name lists do not share a binding
    ''' position and must be kept in step by setting both to the same ACC_ID.
    ''' </summary>
    Private Sub FillCustomer()
        Dim objDocument As New BusServices.WsReceipts.WsReceipts
        Dim dataSet_Customer As New DataSet
        Dim strLocCode As String
        Try
            If CmbLoc.SelectedIndex = -1 Then
                strLocCode = ""
            Else
                strLocCode = CmbLoc.SelectedValue

            End If
            dataSet_Customer = objDocument.FillCustomer(strLocCode)

            CmbCustomerNo.DataSource = dataSet_Customer.Tables("Customer").DefaultView.ToTable
            CmbCustomerNo.DisplayMember = "ACC_CODE"
            CmbCustomerNo.ValueMember = "ACC_ID"

            CmbCustomerName.DataSource = dataSet_Customer.Tables("Customer").DefaultView.ToTable
            CmbCustomerName.DisplayMember = "ACC_NAME"
            CmbCustomerName.ValueMember = "ACC_ID"
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerName.SelectedIndex = -1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Resets every entry field and returns the screen to browse state: dates go back to the login
    ''' date but stay unchecked, Add and Find follow the rights flags, and Save is off until Add or
    ''' Edit. The bounce fields are unlocked again because a found record may have left them locked.
    ''' </summary>
    Public Sub ClearForm()
        Dim blnCanAdd As Boolean = True
        Try
            txtReceiptNo.Clear()
            txtReceiptNo.ReadOnly = False
            dtpReceiptDate.Checked = False
            dtpReceiptDate.Enabled = True
            CmbLoc.SelectedIndex = -1
            txtBounceChqNo.Clear()
            DtpBounceChqDate.Checked = False
            CmbCustomerNo.SelectedIndex = -1
            CmbCustomerName.SelectedIndex = -1
            txtInvAmt.Clear()
            txtBounceChqNo.Clear()
            DtpBounceChqDate.Checked = False
            txtChqAmt.Clear()
            txtRecChqNo.Clear()
            dtpRecChq_date.Checked = False
            dtpRecChq_date.Value = gStrLoginDate
            dtpReceiptDate.Value = gStrLoginDate
            txtRecChq_Amt.Clear()
            txtBounceCharge.Clear()
            txtnstCharge.Clear()
            txtCashDisc.Clear()

            cmdAdd.Enabled = blnCanAdd And mblnCanAdd
            cmdFind.Enabled = blnCanAdd And mblnCanFind
            CmdSave.Enabled = False
            CmbLob.SelectedIndex = -1
            txtInvNo.Clear()
            DtpInvDate.Checked = False
            DtpInvDate.Value = gStrLoginDate
            disableMenus(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


#End Region

#Region "Find"
    ''' <summary>
    ''' Builds a filter from whichever search fields are filled. Each one appends its own " AND ..."
    ''' clause, so the result begins with AND and is Nothing when no field is set. For example,
    ''' location L1 and customer C9 give " AND [SndDocument].[LOC_ID]='L1' AND
    ''' [SndTransact].[ACC_ID]='C9'". Failures are rethrown with the form type and method name
    ''' added.
    ''' </summary>
    Public Function BuildString() As String
        Dim objUtility As New Utilities.Utilities
        Try
            If dtpReceiptDate.Checked = True Then
                BuildString = BuildString & " AND   [BOUNCE_LETTER].[LETTER_DATE]= " & objUtility.DateInDBFormat(dtpReceiptDate.Value.ToShortDateString) & ""
            End If
            If CmbLoc.SelectedItem IsNot Nothing Then
                BuildString = BuildString & " AND [SndDocument].[LOC_ID]='" & CmbLoc.SelectedValue & "'"
            End If
            If Trim(txtBounceChqNo.Text) <> "" Then
                ' Single quotes in the cheque number are doubled so they stay inside the SQL
                ' string literal.
                BuildString = BuildString & "AND [SndPayInSlipData].[CHQ_NO]='" & Replace(txtBounceChqNo.Text, "'", "''") & "'"
            End If
            If DtpBounceChqDate.Checked = True Then
                BuildString = BuildString & " AND   [SndPayInSlipData].[CHQ_DT]= " & objUtility.DateInDBFormat(DtpBounceChqDate.Value.ToShortDateString) & ""
            End If
            ' The customer number and name combos carry the same ACC_ID, so when both are selected
            ' the same clause is added twice.
            If CmbCustomerNo.SelectedItem IsNot Nothing Then
                BuildString = BuildString & " AND [SndTransact].[ACC_ID]='" & CmbCustomerNo.SelectedValue & "'"
            End If
            If CmbCustomerName.SelectedItem IsNot Nothing Then
                BuildString = BuildString & " AND [SndTransact].[ACC_ID]='" & CmbCustomerName.SelectedValue & "'"
            End If
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Copies the grid into a DataSet, filters it to the clicked row's DOC_ID and checks with
    ''' InvDetails that the document still exists before filling the form. It then switches to the
    ''' details tab, enables Edit and locks the bounce fields.
    ''' </summary>
    Private Sub dgFind_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFind.DoubleClick
        Dim ws As New BusServices.WsReceipts.WsReceipts, dvw As DataView
        Dim dsFind As New DataSet
        Dim dsInvDetails As New DataSet

        dsInvDetails = dgridViewTodstGrid(dgFind)

        Try
            If dsInvDetails.Tables("BounceInvDetails").Rows.Count > 0 Then
                ' The filter narrows DefaultView to the clicked document, so FillHeader's row 0 is
                ' that document, not simply the first row in the grid.
                dsInvDetails.Tables("BounceInvDetails").DefaultView.RowFilter = "DOC_ID = '" & dgFind.CurrentRow.Cells("DOC_ID").Value.ToString & "'"
                dvw = dsInvDetails.Tables("BounceInvDetails").DefaultView
                dsFind = ws.InvDetails(gStrCompCode, dgFind.CurrentRow.Cells("DOC_ID").Value.ToString)
                If dsFind.Tables(0).Rows.Count > 0 Then
                    FillHeader(dvw)
                    tbConfirmationLetter.SelectedTab = tbDetails
                    CmdEdit.Enabled = True
                    disableMenus(False)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the form from the first row of the view. The column names must match the grid columns
    ''' that cmdFind_Click hides, since those hidden columns are where these values come from. The
    ''' values arrive as text from the grid copy and are converted implicitly into dates and text
    ''' fields.
    ''' </summary>
    Public Sub FillHeader(ByVal dftView As DataView)
        Dim drView As DataRowView
        Try

            drView = dftView.Item(0)
            ''fo bounce details
            txtBounceChqNo.Tag = drView("BOUNCE_DOC_ID")
            txtReceiptNo.Text = drView("REF_NO")
            dtpReceiptDate.Value = drView("REF_DATE")
            dtpReceiptDate.Checked = True
            ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so this does
            ' not reload the customer list.
            CmbLoc.SelectedValue = drView("LOC_ID")
            CmbCustomerNo.SelectedValue = drView("ACC_ID")
            CmbCustomerName.SelectedValue = drView("ACC_ID")
            txtInvAmt.Text = drView("DOC_AMT")
            txtBounceChqNo.Text = drView("BOUNCE_CHQ_NO")
            DtpBounceChqDate.Value = drView("BOUNCE_CHQ_DT")
            DtpBounceChqDate.Checked = True
            txtRecChqNo.Text = drView("CHQ_NO")
            dtpRecChq_date.Value = drView("CHQ_DATE")
            txtRecChq_Amt.Text = drView("CHQ_AMT")
            txtBounceCharge.Text = drView("BOUNCE_CHRG")
            txtnstCharge.Text = drView("INTEREST_CHRG")
            txtCashDisc.Text = drView("CASH_DISC")
            txtChqAmt.Text = drView("BOUNCE_AMT")
            CmbLob.SelectedValue = drView("LOB_ID")
            txtInvNo.Text = drView("USER_DOC_NO")
            DtpInvDate.Value = drView("DOC_DATE")
            DtpInvDate.Checked = True
            ' DOC_ID becomes txtInvAmt.Tag, the invoice key that UpdateBounceInv receives on Save.
            txtInvAmt.Tag = drView("DOC_ID")


            drView = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid contents as a table named BounceInvDetails, with one column per grid
    ''' column named after it and filled by column index. Every column is created without a type, so
    ''' values are held as text. On any error it shows a message and returns Nothing.
    ''' </summary>
    Private Function dgridViewTodstGrid(ByVal dgv As DataGridView) As DataSet
        Dim Dstg As New DataSet

        Try
            Dstg.Tables.Add("BounceInvDetails")
            For Each Clm As DataGridViewColumn In dgv.Columns
                Dim dc As New DataColumn(Clm.Name)
                Dstg.Tables("BounceInvDetails").Columns.Add(dc)
            Next

            Dim dr As DataRow
            Dim coln As Integer
            coln = dgv.Columns.Count - 1
            Dim row As Integer
            For row = 0 To dgv.Rows.Count - 1
                dr = Dstg.Tables("BounceInvDetails").Rows.Add()
                For Each Clm As DataGridViewColumn In dgv.Columns
                    dr.Item(Clm.Index) = dgv.Rows(row).Cells(Clm.Index).Value
                Next
            Next
            Return Dstg
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Return Nothing
        End Try
    End Function


#End Region

#Region "Validation"
    ''' <summary>
    ''' Receipt-side checks run in order: cheque number, a checked cheque date no later than the
    ''' login date, then receipt amount, bounce charge, interest charge and cash discount, which
    ''' must each be non-empty. The first failure shows a message and returns False. Non-numeric
    ''' text passes here and only fails later in CDbl.
    ''' </summary>
    Public Function ValidateData() As Boolean
        ValidateData = False
        Try

            If txtRecChqNo.Text = "" Then
                MessageBox.Show("Please Enter cheque No.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtRecChqNo.Focus()
                Exit Function
            End If
            If dtpRecChq_date.Checked = False Then
                MessageBox.Show("Please Select cheque date.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                dtpRecChq_date.Focus()
                Exit Function
            End If
            If dtpRecChq_date.Checked = True Then
                If dtpRecChq_date.Value > gStrLoginDate Then
                    MessageBox.Show("Receipt Date cannot be greater than Login Date.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
            End If


            If txtRecChq_Amt.Text = "" Then
                MessageBox.Show("Please Enter Receipt Amt.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtRecChq_Amt.Focus()
                Exit Function
            End If
            If txtBounceCharge.Text = "" Then
                MessageBox.Show("Please Enter Bounce Charge.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtBounceCharge.Focus()
                Exit Function
            End If
            If txtnstCharge.Text = "" Then
                MessageBox.Show("Please Enter Interest Charge.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If txtCashDisc.Text = "" Then
                MessageBox.Show("Please Enter Cash Disc.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtCashDisc.Focus()
                Exit Function
            End If

            ValidateData = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            ValidateData = False
        End Try
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Fires only when the user changes the location, not when code sets it, and refreshes the
    ''' customer combos for the new location.
    ''' </summary>
    Private Sub CmbLoc_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLoc.SelectionChangeCommitted
        Try

            FillCustomer()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
    End Sub
#End Region

#Region "keypress"
    Private Sub txtRecChqNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecChqNo.KeyPress
        AllowNumbersOnly(e)
    End Sub
#End Region

#Region "Button Click"

#Region "Add_Click"
    ''' <summary>
    ''' Returns early unless the user has the add right and the button is enabled, which also covers
    ''' the Ctrl+A shortcut. It clears the form and sets ADD mode before CheckDocDate; a non-empty
    ''' message from that check stops the add with the button states left as ClearForm set them.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim blnCanAdd As Boolean = True
        Dim dtDocDate As DateTime
        Dim objbsMisc As BusServices.bsMiscelleanous
        Dim objutils As Utilities.Utilities
        Dim strErrorMessage As String
        If Not (Me.mblnCanAdd) Or Not (Me.cmdAdd.Enabled) Then
            Exit Sub
        End If
        Try
            objutils = New Utilities.Utilities
            objbsMisc = New BusServices.bsMiscelleanous
            ClearForm()

            _StrMode = "ADD"
            strErrorMessage = objbsMisc.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtDocDate, gStrLOBCode)
            If strErrorMessage <> "" Then
                Cursor = Cursors.Arrow
                MsgBox(strErrorMessage & "" & objutils.DateInUIFormat(dtDocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If


            ' A new receipt shows the placeholder "New" and a fixed login-date receipt date, and
            ' neither can be edited.
            txtReceiptNo.Text = "New"
            txtReceiptNo.ReadOnly = True
            dtpReceiptDate.Value = gStrLoginDate
            dtpReceiptDate.Checked = True
            dtpReceiptDate.Enabled = False

            cmdFind.Enabled = False
            CmdSave.Enabled = blnCanAdd And mblnCanSave
            cmdAdd.Enabled = False
            CmdDetails.Enabled = True
            disableMenus(True)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

#Region "Edit_Click"
    ''' <summary>
    ''' Only changes the mode and the buttons. Fields that a found record locked through
    ''' disableMenus stay locked, so an edit changes the receipt cheque and charge fields.
    ''' </summary>
    Private Sub CmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles CmdEdit.Click
        Dim blnCanAdd As Boolean = True
        Try
            _StrMode = "EDIT"
            cmdFind.Enabled = False
            CmdSave.Enabled = blnCanAdd And mblnCanSave
            cmdAdd.Enabled = False
            CmdDetails.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


#End Region

#Region "Save_Click"
    ''' <summary>
    ''' Asks to save, runs ValidateData, then shows the total for a second confirmation; each No
    ''' answer (7) leaves without saving. Insert or update is chosen by _StrMode, and the form is
    ''' cleared only when the service reply contains "Successfully", so on failure the entered data
    ''' stays for correction.
    ''' </summary>
    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click
        Dim ws As New BusServices.WsReceipts.WsReceipts
        Dim dblTotalReceiptAmt As Double
        Dim strResult As String
        Try

            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case 6

                    Cursor = Cursors.WaitCursor
                    If Not ValidateData() Then
                        Cursor = Cursors.Arrow
                        CmdSave.Enabled = True
                        Exit Sub
                    End If
                    ' Val reads the leading number and gives 0 for blank text; for example 1000,
                    ' 50, 20 and 10 give a total of 1080.
                    dblTotalReceiptAmt = Val(txtRecChq_Amt.Text) + Val(txtBounceCharge.Text) + Val(txtnstCharge.Text) + Val(txtCashDisc.Text)

                    Select Case MsgBox("Receipt Amt  =" & CStr(dblTotalReceiptAmt) & " ", MsgBoxStyle.YesNo)
                        Case 6
                            ''code to update the records

                            If _StrMode = "ADD" Then
                                ' The CDbl conversions throw on text that is not a number; the
                                ' Catch then restores the cursor and shows the error.
                                strResult = ws.InsertBounceInv(txtInvAmt.Tag, txtBounceChqNo.Tag, txtReceiptNo.Text, dtpReceiptDate.Value, txtRecChqNo.Text, dtpRecChq_date.Value, CDbl(txtRecChq_Amt.Text), CDbl(txtBounceCharge.Text), CDbl(txtnstCharge.Text), CDbl(txtCashDisc.Text), gstrUserId)
                            Else
                                strResult = ws.UpdateBounceInv(txtInvAmt.Tag, txtBounceChqNo.Tag, txtRecChqNo.Text, dtpRecChq_date.Value, CDbl(txtRecChq_Amt.Text), CDbl(txtBounceCharge.Text), CDbl(txtnstCharge.Text), CDbl(txtCashDisc.Text), gstrUserId)
                            End If
                            MsgBox(strResult, MsgBoxStyle.Information, "Message")

                            If strResult.Contains("Successfully") Then
                                ClearForm()
                            End If
                        Case 7
                            Cursor = Cursors.Arrow
                            Exit Sub
                    End Select
                Case 7
                    Exit Sub
            End Select
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

#Region "Find_Click"

    ''' <summary>
    ''' Needs a location, then sends the company code, the trimmed receipt number (a single space
    ''' when blank) and BuildString's filter to FindBounceInvEntry. Matching rows fill dgFind on the
    ''' view tab. Errors are rethrown rather than shown in a message box.
    ''' </summary>
    Private Sub cmdFind_Click(sender As System.Object, e As System.EventArgs) Handles cmdFind.Click
        Dim ws As New BusServices.WsReceipts.WsReceipts, ds As New DataSet
        Dim dtReceiptDate As Date, strReceiptNo As String
        Try
            If CmbLoc.SelectedIndex = -1 Then
                MsgBox("Please Select Location", MsgBoxStyle.Information, "Message")
                CmbLoc.Focus()
                Exit Sub
            End If
            If Trim(txtReceiptNo.Text) <> "" Then
                strReceiptNo = Trim(txtReceiptNo.Text)
            Else
                strReceiptNo = ""
            End If
            If dtpReceiptDate.Checked = True Then
                dtReceiptDate = dtpReceiptDate.Value
            Else
                dtReceiptDate = "01/01/1899"
            End If

            ds = ws.FindBounceInvEntry(gStrCompCode, IIf(txtReceiptNo.Text = "", " ", Trim(txtReceiptNo.Text)), BuildString())

            If ds.Tables(0).Rows.Count > 0 Then
                dgFind.DataSource = ds.Tables(0)
                tbConfirmationLetter.SelectedTab = tbView

                dgFind.Columns("REF_NO").HeaderText = "Ref No"
                dgFind.Columns("REF_DATE").HeaderText = "Ref Date"
                dgFind.Columns("ACC_NAME").HeaderText = "Customer"
                dgFind.Columns("LOC_NAME").HeaderText = "Location"
                dgFind.Columns("DOC_AMT").HeaderText = "Amt"
                dgFind.Columns("USER_DOC_NO").HeaderText = "Doc No"
                dgFind.Columns("DOC_DATE").HeaderText = "Doc Date"
                dgFind.Columns("BOUNCE_CHQ_NO").HeaderText = "Bounce Chq No"
                dgFind.Columns("BOUNCE_CHQ_DT").HeaderText = "Bounce Chq Date"

                For i As Integer = 0 To dgFind.Columns.Count - 1
                    Dim dcf As DataGridViewColumn = dgFind.Columns(i)
                    ' These columns are hidden, not removed, because dgridViewTodstGrid copies
                    ' every grid column and FillHeader reads IDs, charges and cheque fields from
                    ' them.
                    If dcf.Name = "DOC_ID" Or dcf.Name = "LOB_ID" Or dcf.Name = "BOUNCE_DOC_ID" Or dcf.Name = "ACC_ID" Or dcf.Name = "ACC_CODE" Or dcf.Name = "LOC_ID" Or dcf.Name = "REMARKS" Or dcf.Name = "BANK" Or dcf.Name = "BRANCH" Or dcf.Name = "BOUNCE_CHQ_AMT" Or dcf.Name = "CHQ_NO" Or dcf.Name = "CHQ_DT" Or dcf.Name = "CHQ_AMT" Or dcf.Name = "BOUNCE_CHRG" Or dcf.Name = "INTEREST_CHRG" Or dcf.Name = "CASH_DISC" Or dcf.Name = "BOUNCE_AMT" Or dcf.Name = "CHQ_DATE" Then
                        dcf.Visible = False
                    End If
                Next
            End If

        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Resets the fields and buttons through ClearForm; _StrMode keeps its last value, but Save
    ''' stays disabled until Add or Edit sets the mode again.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancel.Click
        ClearForm()
    End Sub
#End Region

End Class
