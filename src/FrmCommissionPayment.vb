''' <summary>
''' Lets a user pick an agent and a commission type, load that agent's order or invoice lines from
''' the WsCommissionPay service, tick lines and save them as one payment, or find and reopen a past
''' payment. Load binds the combos, builds the empty Header table in dstdetails and resets the form
''' through CmdCancel_Click. From there, CmdAdd sets ADD mode, CmdView fills dgrdCommission,
''' CellEndEdit keeps the total boxes in step with the ticks, and CmdSave sends dstdetails with a
''' Header row and a Details table of the ticked lines. CmdFind lists past payments on the List tab,
''' and a double-click replaces dstdetails with a stored payment and shows it read-only on the
''' Payment tab. dstdetails, _StrMode and the rights flags are the state these handlers share.
''' </summary>
Public Class FrmCommissionPayment
    ''' <summary>
    ''' Rights flags handed to Main.SetRightsAndlabels1 at load. The Add, Save and Find handlers
    ''' check their flag as well as the button's Enabled state, so the keyboard shortcuts can't get
    ''' past a missing right.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key passed to Main.SetRightsAndlabels1 in Load, so the caller must set it before
    ''' the form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Set to "ADD" only by CmdAdd_Click. In that mode CmdSave_Click appends a new Header row; any
    ''' other value makes it overwrite the totals in the first Header row of the loaded payment.
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' Dataset sent to the service on save. Its Header table comes from GetHeader, and its Details
    ''' table is rebuilt on every save from the ticked grid rows. A double-click swaps it for the
    ''' service's stored payment, which must then carry the same two tables for ListData, the save
    ''' and CmdCancel_Click.
    ''' </summary>
    Dim dstdetails As New DataSet
    Private Sub FrmCommissionPayment_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Works because KeyPreview is set in the designer, so the form sees these keys before the
    ''' focused control. Codes 1, 19, 6 and 18 are the control characters of Ctrl+A, Ctrl+S, Ctrl+F
    ''' and Ctrl+R, mapped to Add, Save, Find and Cancel. Only Visible is checked here; the Add,
    ''' Save and Find handlers do their own rights and Enabled checks.
    ''' </summary>
    Private Sub FrmCommissionPayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible = True Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible = True Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. Rights must be read before the reset, since CmdCancel_Click sets
    ''' CmdAdd.Enabled from mblnCanAdd, and GetHeader must run before it, since the reset clears the
    ''' Header table's rows. Any failure goes to the status box and a message box, and the form
    ''' stays open.
    ''' </summary>
    Private Sub FrmCommissionPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dstdataset As DataSet
            Dim objdata As New BusServices.WsCommissionLink.WsCommissionLink
            dstdataset = New DataSet
            dstdataset = objdata.FrmCommissionLink_Load()
            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Fillcombo(dstdataset)
            GetHeader()
            CmdCancel_Click(sender, e)
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Binds the Agent and CommissionType tables so that SelectedValue yields ACC_ID and
    ''' CommissionType_ID, which the view, find and save calls send to the service. SelectedIndex -1
    ''' leaves nothing chosen, so ValidateEntry's blank-text checks stop a save made without a
    ''' choice.
    ''' </summary>
    Sub Fillcombo(ByVal dstdata As DataSet)
        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        cmbPartyName.SelectedIndex = -1

        cmbCommissionType.DataSource = dstdata.Tables("CommissionType")
        cmbCommissionType.DisplayMember = "CommissionType_Name"
        cmbCommissionType.ValueMember = "CommissionType_ID"
        cmbCommissionType.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Sends the chosen agent and type IDs to the service and expects a table named "Commission" in
    ''' the reply. With rows, the grid is bound and shaped by SetGrid, and both combos are locked so
    ''' the lines on screen keep matching the IDs that SetGrid and the save read. With no rows, the
    ''' form is reset through CmdCancel_Click.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Try
            Dim dstdata As New DataSet
            Dim objCom As New BusServices.WsCommissionPay.WsCommissionPay
            dstdata = objCom.CmdView_Click(CStr(cmbPartyName.SelectedValue), CStr(cmbCommissionType.SelectedValue))
            If dstdata.Tables("Commission").Rows.Count > 0 Then
                dgrdCommission.DataSource = dstdata.Tables("Commission")
                SetGrid()
                dgrdCommission.AllowUserToAddRows = False
                dgrdCommission.AllowUserToDeleteRows = False
                cmbCommissionType.Enabled = False
                cmbPartyName.Enabled = False
            Else
                MsgBox("Data not available for selected Suppiler", MsgBoxStyle.Information, "Message")
                CmdCancel_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shapes dgrdCommission for the chosen type, so the bound table must carry the columns of that
    ''' layout. Column lookups by name ignore case, which is why "Chk" and "CHK" reach the same
    ''' column. A name missing from the table returns Nothing, and the property set then throws;
    ''' both callers catch this.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdCommission
            .RowHeadersWidth = 20
            ' A SelectedValue equal to 1 shows the order columns. Any other value, e.g. 2, hides
            ' ORDER_NO and the link IDs and shows the invoice number and date instead.
            If cmbCommissionType.SelectedValue = 1 Then
                .Columns("CHK").HeaderText = "Select Order"
                .Columns("CHK").Width = 50

                .Columns("ORDERBDS_ID").Visible = False

                .Columns("ORDER_NO").HeaderText = "Order No"
                .Columns("ORDER_NO").Width = 70

                .Columns("ORDER_DATE").HeaderText = "Order Date"
                .Columns("ORDER_DATE").Width = 70
            Else
                .Columns("CHK").HeaderText = "Select Invoice"
                .Columns("CHK").Width = 50

                .Columns("ORDER_NO").Visible = False
                .Columns("ORDERBDS_ID").Visible = False

                .Columns("INV_NO").HeaderText = "Invoice No."
                .Columns("INV_NO").Width = 70

                .Columns("INV_DATE").HeaderText = "Invoice Date"
                .Columns("INV_DATE").Width = 70

                .Columns("CommissionLinkDtls_id").Visible = False
                .Columns("CommissionLink_id").Visible = False
            End If
            .Columns("ORDERBDSDETAILS_ID").Visible = False
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").Width = 70

            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").Width = 170

            .Columns("QTY").HeaderText = "Qty"
            .Columns("QTY").Width = 70
            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("RATE").HeaderText = "Rate"
            .Columns("RATE").Width = 70
            .Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("VALUE").HeaderText = "Value"
            .Columns("VALUE").Width = 90
            .Columns("VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("BDS").HeaderText = "BDS %"
            .Columns("BDS").Width = 50
            .Columns("BDS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("BDS_AMT").HeaderText = "BDS Amount"
            .Columns("BDS_AMT").Width = 90
            .Columns("BDS_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TDS").HeaderText = "TDS %"
            .Columns("TDS").Width = 50
            .Columns("TDS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TDS_AMT").HeaderText = "TDS Amount"
            .Columns("TDS_AMT").Width = 90
            .Columns("TDS_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("ServiceTax").HeaderText = "ST %"
            .Columns("ServiceTax").Width = 50
            .Columns("ServiceTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("ST_AMT").HeaderText = "ST Amount"
            .Columns("ST_AMT").Width = 90
            .Columns("ST_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub
    ''' <summary>
    ''' Rescans every row rather than adjusting by the edited cell, so unticking a row removes its
    ''' amounts as well. The totals refresh only when a cell leaves edit mode, not at the moment a
    ''' box is clicked.
    ''' </summary>
    Private Sub dgrdCommission_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdCommission.CellEndEdit
        Try

            Dim dblBDs As Double = Nothing, dblNet_Amt As Double = Nothing, dblST_Amt As Double = Nothing, dblTDS_Amt As Double = Nothing
            For Each dr As DataGridViewRow In dgrdCommission.Rows
                If dr.Cells("CHK").Value = True Then
                    dblBDs = Val(dblBDs) + Val(dr.Cells("BDS_AMT").Value)
                    dblTDS_Amt = Val(dblTDS_Amt) + Val(dr.Cells("TDS_AMT").Value)
                    dblST_Amt = Val(dblST_Amt) + Val(dr.Cells("ST_AMT").Value)
                    dblNet_Amt = Val(dblNet_Amt) + Val(dr.Cells("VALUE").Value)
                End If
            Next
            txtBDSAmt.Text = Val(dblBDs)
            txtTDSAmt.Text = Val(dblTDS_Amt)
            txtSTAmt.Text = Val(dblST_Amt)
            txtNetAmt.Text = Val(dblNet_Amt)
            ' Net is the sum of VALUE, and this box is BDS minus TDS plus ST. For example, ticked
            ' rows with BDS_AMT 100 and 50, TDS_AMT 10 and 5, ST_AMT 12 and 6 and VALUE 1000 and
            ' 500 give 150, 15, 18, a net of 1500, and 150 - 15 + 18 = 153 here.
            txtBDSTDSAmt.Text = Val(txtBDSAmt.Text) - Val(txtTDSAmt.Text) + Val(txtSTAmt.Text)
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the form to its idle state and is reused by Load, Add, an empty View, and a
    ''' successful or cancelled save. Find is always re-enabled and Add follows the rights flag. The
    ''' date goes back to gStrLoginDate, and both grids are unbound.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            CmdAdd.Enabled = mblnCanAdd

            cmbPartyName.Enabled = True
            dtComPayDate.Enabled = True
            cmbCommissionType.Enabled = True

            cmbPartyName.Focus()
            cmbPartyName.SelectedIndex = -1
            cmbCommissionType.SelectedIndex = -1
            dtComPayDate.Value = gStrLoginDate

            txtBDSAmt.Text = ""
            txtBDSTDSAmt.Text = ""
            txtTDSAmt.Text = ""
            txtSTAmt.Text = ""
            txtNetAmt.Text = ""
            txtInformation.Text = ""
            dgrdCommission.DataSource = Nothing

            cmbCommissionType.Text = ""
            dgrdPayCommDetails.DataSource = Nothing

            ' Empties the Header table so the next ADD save sends only its own row. This requires
            ' dstdetails to hold a Header table, whether built by GetHeader or returned by the
            ' service.
            dstdetails.Tables("Header").Rows.Clear()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets the form first, then opens it for a new payment: Save on, Add and Find off until the
    ''' next reset.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
            _StrMode = "ADD"
            CmdCancel_Click(sender, e)
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            cmbCommissionType.Enabled = True
            cmbPartyName.Enabled = True
            txtInformation.Text = "Commission Pay "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns False when the agent text or type text is blank, or when no row has its chk cell
    ''' ticked. It shows a message and focuses the offending control, reporting only the first
    ''' problem found in that order. Any exception is rethrown as an ApplicationException carrying
    ''' the message, the form's type name and the failing method, which CmdSave_Click's handler then
    ''' shows.
    ''' </summary>
    Public Function ValidateEntry() As Boolean
        Try
            ValidateEntry = False
            Dim blnReturnValue As Boolean
            If Trim(cmbPartyName.Text) = "" Then
                MsgBox("Select Party Name ", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If
            If Trim(cmbCommissionType.Text) = "" Then
                MsgBox("Select Commission Type", MsgBoxStyle.Information, "Message")
                cmbCommissionType.Focus()
                Exit Function
            End If
            For Each dgrdrow As DataGridViewRow In dgrdCommission.Rows
                If dgrdrow.Cells("chk").Value = "True" Then
                    blnReturnValue = True
                    Exit For
                End If
            Next
            If blnReturnValue = False Then
                MsgBox("Please Select atleast one Invoice for payment", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            ValidateEntry = True

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Builds the empty Header table that an ADD save fills. It is added to dstdetails once, at
    ''' load; a second call would throw, since the dataset already holds a table named "Header". The
    ''' ADD save leaves OrdInv_ID and CommissionType_Name unset.
    ''' </summary>
    Private Sub GetHeader()
        Dim objHeader As New DataTable
        With objHeader.Columns
            .Add("OrdInv_ID", System.Type.GetType("System.String"))
            .Add("ACC_ID", System.Type.GetType("System.String"))
            .Add("Payment_DATE", System.Type.GetType("System.DateTime"))
            .Add("CommissionType_ID", System.Type.GetType("System.String"))
            .Add("CommissionType_Name", System.Type.GetType("System.String"))
            .Add("TotalBDS_Amt", System.Type.GetType("System.Double"))
            .Add("TotalTDS_Amt", System.Type.GetType("System.Double"))
            .Add("TotalBDSTDS_Amt", System.Type.GetType("System.Double"))
            .Add("TotalNet_Amt", System.Type.GetType("System.Double"))
            .Add("TotalST_Amt", System.Type.GetType("System.Double"))
        End With
        objHeader.TableName = "Header"
        dstdetails.Tables.Add(objHeader)
    End Sub
    ''' <summary>
    ''' Asks Yes/No/Cancel: No leaves everything as it is, Cancel resets the form, and Yes validates
    ''' and then saves. Because the rights flag and the button state are both checked, Ctrl+S can't
    ''' save outside Add mode.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            Dim dtDetailsview As New DataTable
            Dim dtDetails As New DataTable
            Dim Objdata As New BusServices.WsCommissionPay.WsCommissionPay
            Dim Res As String = ""
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Message")
                Case MsgBoxResult.Yes
                    If ValidateEntry() = False Then Exit Sub
                    txtInformation.Text = "Saving Information"
                    ' The grid's table is copied before filtering, so the RowFilter doesn't hide
                    ' the unticked rows on screen. ToTable then copies only the ticked rows into a
                    ' separate Details table, replacing any left from an earlier attempt.
                    dtDetailsview = DirectCast(dgrdCommission.DataSource, DataTable).Copy
                    dtDetailsview.DefaultView.RowFilter = "CHK = TRUE"
                    dtDetails = dtDetailsview.DefaultView.ToTable.Copy
                    dtDetails.TableName = "Details"
                    If dstdetails.Tables.Contains("Details") Then dstdetails.Tables.Remove("Details")
                    dstdetails.Tables.Add(dtDetails)
                    ' In ADD mode, a header row is built from the combos, the date and the total
                    ' boxes. DataRow lookup falls back to ignoring case, so "Payment_Date" finds
                    ' Payment_DATE.
                    If _StrMode = "ADD" Then
                        Dim objrw As DataRow
                        dstdetails.Tables("Header").Rows.Clear()
                        objrw = dstdetails.Tables("Header").NewRow
                        objrw("ACC_ID") = cmbPartyName.SelectedValue
                        objrw("CommissionType_ID") = cmbCommissionType.SelectedValue
                        objrw("Payment_Date") = dtComPayDate.Value
                        objrw("TotalBDS_Amt") = Val(txtBDSAmt.Text)
                        objrw("TotalTDS_Amt") = Val(txtTDSAmt.Text)
                        objrw("TotalST_Amt") = Val(txtSTAmt.Text)
                        objrw("TotalBDSTDS_Amt") = Val(txtBDSTDSAmt.Text)
                        objrw("TotalNet_Amt") = Val(txtNetAmt.Text)
                        dstdetails.Tables("Header").Rows.Add(objrw)
                    Else
                        With dstdetails.Tables("Header").Rows(0)
                            .Item("TOatlBDS_AMT") = Val(txtBDSAmt.Text)
                            .Item("TotalTDS_AMT") = Val(txtTDSAmt.Text)
                            .Item("TotalST_AMT") = Val(txtSTAmt.Text)
                            .Item("TotalBDSTDS_AMT") = Val(txtBDSTDSAmt.Text)
                            .Item("TotalNET_AMT") = Val(txtNetAmt.Text)
                        End With
                    End If
                    ' The service answers with text. A reply starting with "ERR" is shown as an
                    ' error. Only a reply containing "Saved Successfully." resets the form, so
                    ' after any other reply the entries stay on screen for another attempt.
                    Res = Objdata.CmdSave_Click(dstdetails)
                    If Mid(Res, 1, 3) = "ERR" Then
                        MsgBox(Res, MsgBoxStyle.Critical, "Error Message")
                    Else
                        MsgBox(Res, MsgBoxStyle.Information, "Message")
                    End If
                    If Res.Contains("Saved Successfully.") Then
                        CmdCancel.PerformClick()
                    End If
                    Me.Cursor = Cursors.Default
                    CmdEdit.Enabled = mblnCanEdit
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
            End Select

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Looks up past payments for whatever agent and type are currently selected, sending the
    ''' values as they stand. It binds the reply to the List grid, hides the ID columns that the
    ''' double-click later reads, and switches to the List tab.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub
        Dim dstdata As New DataSet
        Dim objdata As New BusServices.WsCommissionPay.WsCommissionPay
        Me.Cursor = Cursors.AppStarting
        Try
            dstdata = objdata.CmdFind_Click(CStr(cmbPartyName.SelectedValue), CStr(cmbCommissionType.SelectedValue))
            If dstdata.Tables(0).Rows.Count > 0 Then
                dgrdPayCommDetails.DataSource = dstdata.Tables("Commision")
                With dgrdPayCommDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_ID").HeaderText = "Acc Id."
                    .Columns("ACC_ID").ReadOnly = True

                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("ACC_NAME").Width = 250

                    .Columns("Payment_DATE").HeaderText = "Payment Date"
                    .Columns("Payment_DATE").ReadOnly = True

                    .Columns("CommissionType_Name").HeaderText = "Commission Type"
                    .Columns("CommissionType_Name").ReadOnly = True

                    .Columns("CommissionType_ID").Visible = False
                    .Columns("OrdInv_ID").Visible = False
                End With
                dgrdPayCommDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"
                dgrdPayCommDetails.Visible = True

                Me.TabOrderBDS.SelectedTab = TabOrderList
            Else
                MsgBox("Record Not Found...", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the stored payment for the current list row, keyed by its hidden ACC_ID, OrdInv_ID and
    ''' CommissionType_ID cells, and replaces dstdetails with the reply, so a later save or reset
    ''' works on that dataset. With no current row, or a non-numeric OrdInv_ID, the lookup throws
    ''' and is caught here. The selection fields are then locked and Save turned off.
    ''' </summary>
    Private Sub dgrdPayCommDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdPayCommDetails.DoubleClick
        Try
            Dim objdata As New BusServices.WsCommissionPay.WsCommissionPay
            Dim dr As DataGridViewRow = dgrdPayCommDetails.CurrentRow
            dstdetails = objdata.GetCommissionDetails(dr.Cells("ACC_ID").Value.ToString, CInt(dr.Cells("OrdInv_ID").Value), dr.Cells("CommissionType_ID").Value.ToString)
            dr = Nothing
            ListData(dstdetails)
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = False
            dtComPayDate.Enabled = False
            cmbCommissionType.Enabled = False

            CmdView.Enabled = True
            CmdSave.Enabled = False
            CmdFind.Enabled = False
            CmdEdit.Enabled = mblnCanEdit

            Me.TabOrderBDS.SelectedTab = TabOrder
            txtInformation.Text = "View Payment Details"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Shows the first Header row and binds the Details table. The parameter shadows the field but
    ''' is the same dataset. The combos get text rather than a value, and SetGrid reads
    ''' cmbCommissionType.SelectedValue, so the stored type name must match a list item for the
    ''' right layout.
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            With dstdetails.Tables("Header").Rows(0)
                cmbPartyName.Text = .Item("ACC_NAME")
                dtComPayDate.Value = .Item("Payment_DATE")
                cmbCommissionType.Text = .Item("CommissionType_Name")
                txtBDSAmt.Text = .Item("TotalBDS_Amt")
                txtTDSAmt.Text = .Item("TotalTDS_Amt")
                txtSTAmt.Text = .Item("TotalST_Amt")
                txtBDSTDSAmt.Text = .Item("TotalBDSTDS_Amt")
                txtNetAmt.Text = .Item("TotalNet_Amt")
            End With
            dgrdCommission.DataSource = dstdetails.Tables("Details")
            dgrdCommission.AllowUserToAddRows = False
            dgrdCommission.AllowUserToDeleteRows = False
            dgrdCommission.AllowUserToResizeRows = False
            ' Read-only means ticks can't change, so CellEndEdit never recomputes the stored
            ' totals shown above.
            dgrdCommission.ReadOnly = True
            SetGrid()
            dgrdCommission.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
