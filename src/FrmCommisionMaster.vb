Imports BusServices
''' <summary>
''' Edits an agent's commission terms for one date period, kept in the shared DataSet dstdetails as
''' a one-row "Header" table and a "Details" table with one row per product. Load fills the combos,
''' builds both tables, binds the Details grid and then resets the screen through CmdCancel_Click,
''' which needs those tables to exist. Add to List and Update change Details rows locally; Save
''' rebuilds the Header row from the header fields and sends the whole dataset to the service in one
''' call. Find lists matching periods on the List tab, and a double-click there replaces dstdetails
''' with the dataset the service returns. Which actions are possible at any time depends on the
''' button Enabled states that each handler sets and on the rights flags.
''' </summary>
Public Class FrmCommisionMaster
    ''' <summary>
    ''' Rights flags passed to SetRightsAndlabels1 at load; each command handler tests its flag
    ''' together with the button's Enabled state, because the keyboard shortcuts can call a handler
    ''' whose button is disabled.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 when the form loads.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' CmdAdd_Click is the only place that sets this, to "ADD". In that mode cmdAddtolist_Click
    ''' also asks the service whether the product already has terms in the period.
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' False while the combos are being bound during load, so the product/code sync handlers do
    ''' nothing until the data is in place.
    ''' </summary>
    Dim _FormLoad As Boolean
    ''' <summary>
    ''' Working dataset holding the "Header" and "Details" tables; the grid, validation, Add to
    ''' List, Update and Save all read or change it.
    ''' </summary>
    Dim dstdetails As New DataSet


    Private Sub FrmCommisionMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is set on the form, so these control characters reach the form before the focused
    ''' control: 1 is Ctrl+A (Add), 19 is Ctrl+S (Save), 5 is Ctrl+E (Edit), 6 is Ctrl+F (Find), 18
    ''' is Ctrl+R (Cancel). Only Visible is checked here; each handler then checks its own Enabled
    ''' state and rights flag.
    ''' </summary>
    Private Sub FrmCommisionMaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then
                CmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then
                cmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 5 Then
            If CmdEdit.Visible Then
                CmdEdit_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Visible Then
                CmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then
            If CmdCancel.Visible Then
                CmdCancel_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub FrmCommisionMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.AppStarting
        Try
            Dim dsBDSS As DataSet
            Dim strOption As String
            Dim wsBDSS As New BusServices.WsCommissionMaster.WsCommissionMaster

            ' Keeps the SelectedIndexChanged handlers inactive while Fillcombo sets the data
            ' sources, since binding fires those events.
            _FormLoad = False
            dsBDSS = New DataSet
            strOption = "HDOF"
            ' The returned dataset must contain "Agent" and "Product" tables for Fillcombo.
            dsBDSS = wsBDSS.FrmCommisionMaster_Load("HDOF")

            SetRightsAndlabels1(Me.strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            Fillcombo(dsBDSS)
            ' Both tables must be added before the grid is bound and before CmdCancel_Click clears
            ' their rows.
            GetHeader()
            GetDetails()
            dgrdComision.DataSource = dstdetails.Tables("Details")
            ' setGrid looks up the Details columns by name, so it has to run after the grid is
            ' bound.
            setGrid()
            _FormLoad = True
            dgrdComision.Columns("PROD_ID").Visible = False
            dgrdComision.Columns("COMMISSION_ID").Visible = False
            dgrdComision.AllowUserToAddRows = False
            ' Puts the form into its idle state: header fields cleared, dates set to the login
            ' date, only Find and (if permitted) Add enabled.
            CmdCancel_Click(sender, e)
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Each product combo gets its own copy of the Product table, sorted by name for cmbProduct and
    ''' by code for cmbProductCode. This means a combo's SelectedIndex is also the row index in its
    ''' own DataSource table, which the sync handlers depend on. Example: products B (code 1) and A
    ''' (code 2) give cmbProduct rows [A, B] and cmbProductCode rows [1, 2].
    ''' </summary>
    Public Sub Fillcombo(ByVal dstdata As DataSet)
        cmbAgentName.DataSource = dstdata.Tables("Agent")
        cmbAgentName.DisplayMember = "ACC_NAME"
        cmbAgentName.ValueMember = "ACC_ID"
        ' SelectedIndex -1 leaves each combo with no selection after binding.
        cmbAgentName.SelectedIndex = -1
        dstdata.Tables("Product").DefaultView.Sort = "Prod_name"
        ' ToTable writes rows in the view's current sort order, and Copy detaches them before the
        ' sort is changed for the code combo.
        cmbProduct.DataSource = dstdata.Tables("Product").DefaultView.ToTable.Copy
        cmbProduct.DisplayMember = "PROD_NAME"
        cmbProduct.ValueMember = "PROD_ID"
        cmbProduct.SelectedIndex = -1
        dstdata.Tables("Product").DefaultView.Sort = "Prod_Code"
        cmbProductCode.DataSource = dstdata.Tables("Product").DefaultView.ToTable.Copy
        cmbProductCode.DisplayMember = "PROD_CODE"
        cmbProductCode.ValueMember = "PROD_ID"
        cmbProductCode.SelectedIndex = -1
    End Sub


    Private Sub cmbProductCode_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProductCode.SelectionChangeCommitted
        Dim product_Name As String
        ' Reads the name from the code combo's own sorted table, then selects the first name item
        ' that FindString matches by prefix (case-insensitive). In the example above, picking code
        ' 1 (index 0) reads "B" and selects index 1 in cmbProduct.
        product_Name = DirectCast(cmbProductCode.DataSource, DataTable).Rows(cmbProductCode.SelectedIndex)("Prod_Name")
        cmbProduct.SelectedIndex = cmbProduct.FindString(product_Name)
    End Sub

    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        If _FormLoad Then
            ' The hidden TextBox1 and TextBox2 hold the ids from the two combos.
            TextBox1.Text = cmbProduct.SelectedValue
            ' Index 0 sets the other combo's Text from row 0; any other index sets the other combo's
            ' Text, which in turn raises that combo's SelectedIndexChanged.
            If cmbProduct.SelectedIndex = 0 Then
                cmbProductCode.Text = DirectCast(cmbProduct.DataSource, DataTable).Rows(0)("PROD_CODE")
            Else
                cmbProductCode.Text = DirectCast(cmbProduct.DataSource, DataTable).Rows(cmbProduct.SelectedIndex)("PROD_CODE")
            End If
        End If
    End Sub

    Private Sub cmbProductCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProductCode.SelectedIndexChanged
        If _FormLoad Then
            TextBox2.Text = cmbProductCode.SelectedValue
            If cmbProductCode.SelectedIndex = 0 Then
                cmbProduct.Text = DirectCast(cmbProductCode.DataSource, DataTable).Rows(0)("PROD_NAME")
            Else
                cmbProduct.Text = DirectCast(cmbProductCode.DataSource, DataTable).Rows(cmbProductCode.SelectedIndex)("PROD_NAME")
            End If
        End If
    End Sub

    Private Sub cmbProduct_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectionChangeCommitted
        Dim ProductCode As String
        ' Mirror of the code-combo handler: looks up the code in cmbProduct's name-sorted table
        ' and selects the first code item that begins with it.
        ProductCode = DirectCast(cmbProduct.DataSource, DataTable).Rows(cmbProduct.SelectedIndex)("Prod_Code")
        cmbProductCode.SelectedIndex = cmbProductCode.FindString(ProductCode)
    End Sub
    ''' <summary>
    ''' Clears only the per-product entry fields and unlocks the header controls. Header values and
    ''' the Details rows are kept, so clearing after Add to List or Update does not lose the list.
    ''' </summary>
    Public Sub clearform()
        Try
            cmbProduct.Text = ""
            cmbProductCode.Text = ""
            txtOrderBDS.Clear()
            txtInvoiceBDS.Clear()
            txtIncentive.Clear()
            txtPaymentComision.Clear()
            txtAdvance.Clear()
            TxtTargetQty.Clear()
            TxtTargetValue.Clear()
            TxtTargetRemarks.Clear()
            cmbAgentName.Enabled = True
            cmdAddtolist.Visible = True
            dtFromDate.Enabled = True
            dtToDate.Enabled = True
            dgrdComision.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        Dim intRes As Integer
        Dim _strActionType As String
        Dim wsBDSS As BusServices.WsCommissionMaster.WsCommissionMaster
        Dim StrMsg As String
        Dim drNew As DataRow

        Try
            ' Checking both conditions stops Ctrl+S from saving when rights are missing or the
            ' form is not in Add or Edit mode.
            If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub

            Me.Cursor = Cursors.AppStarting
            wsBDSS = New BusServices.WsCommissionMaster.WsCommissionMaster
            StrMsg = ""
            ' Cancel resets the whole form, No leaves the entries as they are, and Yes saves.
            intRes = MsgBox("Save ?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Message")
            Select Case intRes
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateHeader() Then
                        Exit Sub
                    End If
                    txtInformation.Text = "Saving Information"
                    ' The Header table is dropped and rebuilt empty on every save, so exactly one
                    ' header row is sent. This also replaces a Header table that came from the
                    ' service with this form's column layout.
                    dstdetails.Tables("Header").Rows.Clear()
                    dstdetails.Tables.Remove("Header")
                    GetHeader()
                    drNew = dstdetails.Tables("Header").NewRow
                    drNew.Item("ACC_ID") = cmbAgentName.SelectedValue
                    drNew.Item("ACC_NAME") = cmbAgentName.Text
                    drNew.Item("FROM_DATE") = dtFromDate.Value
                    drNew.Item("TO_DATE") = dtToDate.Value
                    ' Val returns 0 for empty or non-numeric text and reads leading digits only,
                    ' so "" becomes 0 and "30x" becomes 30.
                    drNew.Item("CREDIT_PERIOD") = Val(txtCreditPeriod.Text)
                    drNew.Item("REMARKS") = txtRemarks.Text
                    dstdetails.Tables("Header").Rows.Add(drNew)
                    ' These values are set after Rows.Add, on the same row object. DataTable
                    ' column lookup falls back to a case-insensitive match, so "Interest" and
                    ' "GSTTax" map to the INTEREST and GSTTAX columns.
                    drNew.Item("Interest") = Val(TXTINTEREST.Text)
                    drNew.Item("TDS") = Val(TXTTDS.Text)
                    drNew.Item("GSTTax") = Val(TXTGSTTAX.Text)
                    ' Marks every detail row Unchanged before the dataset is sent.
                    dstdetails.Tables("Details").AcceptChanges()

                    StrMsg = wsBDSS.cmdSave_Click(dstdetails)
                    MsgBox(StrMsg, MsgBoxStyle.Information, "Message")
                    ' The reply text is always shown; the form resets only when the reply contains
                    ' this exact phrase.
                    If StrMsg.Contains("Saved Successfully.") Then
                        CmdCancel.PerformClick()
                    End If
                    Me.Cursor = Cursors.Default
                    ' Re-applies the Edit rights after a save; when the save succeeded, the Cancel
                    ' click above has already disabled Edit and it stays disabled.
                    CmdEdit.Enabled = mblnCanEdit And Not StrMsg.Contains("Saved Successfully.")
            End Select

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Checks the entry fields before a product row is added: an agent must be chosen, both product
    ''' name and code must have text, and the product's id must not already be in Details. For
    ''' example, adding a product whose PROD_ID is already in the list shows "already Exists" and
    ''' returns False.
    ''' </summary>
    Public Function ValidateDetails() As Boolean

        Try
            ValidateDetails = False
            If Trim(cmbAgentName.Text) = "" Then
                MsgBox("Select Agent Name", MsgBoxStyle.Information, "Message")
                cmbAgentName.Focus()
                Exit Function
            End If

            If Trim(cmbProduct.Text) = "" Or Trim(cmbProductCode.Text) = "" Then
                MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                cmbProduct.Focus()
                Exit Function
            End If

            For i As Integer = 0 To dstdetails.Tables("Details").Rows.Count - 1
                ' Compares the stored string PROD_ID with the combo's SelectedValue using late
                ' binding.
                If dstdetails.Tables("Details").Rows(i)("PROD_ID") = cmbProduct.SelectedValue Then
                    MsgBox("This Product is already Exists")
                    Exit Function
                End If
            Next

            ValidateDetails = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            ' Rethrows as ApplicationException, adding the form's type name and the failing
            ' method's name; the caller's Catch shows it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Me.Cursor = Cursors.Default
    End Function
    ''' <summary>
    ''' Only the agent is required for a save. Dates, credit period and taxes are not checked here.
    ''' </summary>
    Public Function ValidateHeader() As Boolean

        Try
            ValidateHeader = False
            If Trim(cmbAgentName.Text) = "" Then
                MsgBox("Select Agent Name", MsgBoxStyle.Information, "Message")
                cmbAgentName.Focus()
                Exit Function
            End If
            ValidateHeader = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Schema for the single header row sent on save. Adding the table fails if dstdetails already
    ''' has a "Header" table, which is why Save removes the old one first.
    ''' </summary>
    Public Sub GetHeader()
        Dim dttbl As New DataTable
        With dttbl.Columns
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("ACC_NAME", Type.GetType("System.String"))
            .Add("FROM_DATE", Type.GetType("System.DateTime"))
            .Add("TO_DATE", Type.GetType("System.DateTime"))
            .Add("CREDIT_PERIOD", Type.GetType("System.Double"))
            .Add("REMARKS", Type.GetType("System.String"))
            .Add("INTEREST", Type.GetType("System.Double"))
            .Add("TDS", Type.GetType("System.Double"))
            .Add("GSTTAX", Type.GetType("System.Double"))
        End With
        dttbl.TableName = "Header"
        dstdetails.Tables.Add(dttbl)

    End Sub
    ''' <summary>
    ''' Schema for the product rows. The rates and targets are Double and are filled through Val,
    ''' and COMMISSION_ID and PROD_ID are hidden in the grid.
    ''' </summary>
    Private Sub GetDetails()
        Dim dttbl As New DataTable
        With dttbl.Columns
            .Add("COMMISSION_ID", Type.GetType("System.String"))
            .Add("PROD_ID", Type.GetType("System.String"))
            .Add("PROD_CODE", Type.GetType("System.String"))
            .Add("PROD_NAME", Type.GetType("System.String"))
            .Add("ORDERBDS", Type.GetType("System.Double"))
            .Add("INVBDS", Type.GetType("System.Double"))
            .Add("PAYMENTCOMM", Type.GetType("System.Double"))
            .Add("INCENTIVE", Type.GetType("System.Double"))
            .Add("ADVANCE", Type.GetType("System.Double"))
            .Add("TARGET_QTY", Type.GetType("System.Double"))
            .Add("TARGET_VALUE", Type.GetType("System.Double"))
            .Add("TARGET_REMARKS", Type.GetType("System.String"))
        End With
        dttbl.TableName = "Details"
        dstdetails.Tables.Add(dttbl)
    End Sub

    ''' <summary>
    ''' Copies the double-clicked row into the entry fields so that Update can write them back.
    ''' Setting the combos' Text fires the sync handlers. A double-click on the header row gives
    ''' RowIndex -1, and the Catch shows the resulting error.
    ''' </summary>
    Private Sub dgrdComison_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdComision.CellDoubleClick

        Try
            Dim Drow As DataGridViewRow = dgrdComision.Rows(e.RowIndex)
            cmbProductCode.Text = Drow.Cells("PROD_CODE").Value.ToString
            cmbProduct.Text = Drow.Cells("PROD_NAME").Value.ToString
            txtOrderBDS.Text = Val(Drow.Cells("ORDERBDS").Value)
            txtInvoiceBDS.Text = Val(Drow.Cells("INVBDS").Value)
            txtAdvance.Text = Val(Drow.Cells("ADVANCE").Value)
            txtIncentive.Text = Val(Drow.Cells("INCENTIVE").Value)
            txtPaymentComision.Text = Val(Drow.Cells("PAYMENTCOMM").Value)
            TxtTargetQty.Text = Val(Drow.Cells("TARGET_QTY").Value)
            TxtTargetValue.Text = Val(Drow.Cells("TARGET_VALUE").Value)
            TxtTargetRemarks.Text = Drow.Cells("TARGET_REMARKS").Value.ToString
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdAddtolist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddtolist.Click
        Dim drNew As DataRow
        Dim wsda As BusServices.WsCommissionMaster.WsCommissionMaster
        Dim Msg As Boolean

        Try
            wsda = New BusServices.WsCommissionMaster.WsCommissionMaster
            ' In Add mode, the service is asked whether this agent, period and product already
            ' have terms, before the local duplicate check.
            If _StrMode = "ADD" Then
                Msg = wsda.DoesPartyExists(cmbAgentName.SelectedValue, dtFromDate.Value, dtToDate.Value, cmbProduct.SelectedValue)
                If Msg Then
                    MsgBox("Product Commission details are already exists in this Period.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If

            If Not ValidateDetails() Then
                Exit Sub
            End If
            drNew = dstdetails.Tables("Details").NewRow
            drNew.Item("PROD_ID") = cmbProduct.SelectedValue
            drNew.Item("Prod_Code") = cmbProductCode.Text.ToString
            drNew.Item("PROD_NAME") = cmbProduct.Text
            drNew.Item("ORDERBDS") = Val(txtOrderBDS.Text)
            drNew.Item("INVBDS") = Val(txtInvoiceBDS.Text)
            drNew.Item("PAYMENTCOMM") = Val(txtPaymentComision.Text)
            drNew.Item("INCENTIVE") = Val(txtIncentive.Text)
            drNew.Item("ADVANCE") = Val(txtAdvance.Text)
            drNew.Item("TARGET_QTY") = Val(TxtTargetQty.Text)
            drNew.Item("TARGET_VALUE") = Val(TxtTargetValue.Text)
            drNew.Item("TARGET_REMARKS") = TxtTargetRemarks.Text
            ' txtRemarks.Tag holds the Commission_ID of a loaded record and is "" otherwise.
            ' CmdCancel_Click sets it, so ToString has a value to convert.
            If Not txtRemarks.Tag.ToString = "" Then
                drNew.Item("Commission_ID") = txtRemarks.Tag
            End If
            dstdetails.Tables("Details").Rows.Add(drNew)

            dgrdComision.AllowUserToDeleteRows = True
            dgrdComision.AllowUserToAddRows = False
            dgrdComision.ReadOnly = True
            clearform()
            dgrdComision.Refresh()
            ' New rows are accepted straight away, so the Details table shows no pending additions
            ' when it is sent.
            dstdetails.Tables("Details").AcceptChanges()
            ' Once a product is listed, the agent and dates are locked so that every detail row
            ' belongs to the same agent and period. clearform, called above, unlocks them, so
            ' these lines have to come after it.
            cmbAgentName.Enabled = False
            dtFromDate.Enabled = False
            dtToDate.Enabled = False
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtCreditPeriod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCreditPeriod.KeyPress
        ' The credit period box (MaxLength 3) is passed to AllowNumbersOnly; the rate boxes below
        ' go through Numeric_n_Decimals with the same limit and decimal arguments.
        AllowNumbersOnly(e)
    End Sub

    Private Sub txtOrderBDS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderBDS.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtOrderBDS.Text, 9999.0, 2, False)
    End Sub

    Private Sub txtInvoiceBDS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInvoiceBDS.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtInvoiceBDS.Text, 9999.0, 2, False)
    End Sub
    Private Sub txtInterest_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTINTEREST.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", TXTINTEREST.Text, 9999.0, 2, False)
    End Sub
    Private Sub txtPaymentComision_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPaymentComision.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtPaymentComision.Text, 9999.0, 2, False)
    End Sub

    Private Sub txtIncentive_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIncentive.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtIncentive.Text, 9999.0, 2, False)
    End Sub

    Private Sub txtAdvance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdvance.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtAdvance.Text, 9999.0, 2, False)
    End Sub
    Private Sub txtTDS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTTDS.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", TXTTDS.Text, 9999.0, 2, False)
    End Sub
    Private Sub txtServiceTax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTGSTTAX.KeyPress
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", TXTGSTTAX.Text, 9999.0, 2, False)
    End Sub
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        ' Find is allowed only with rights and while the button is enabled, which is only in the
        ' idle state.
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Dim BDSSInfo As New DataSet
        Dim wsBDSS As New BusServices.WsCommissionMaster.WsCommissionMaster
        Me.Cursor = Cursors.AppStarting
        Try
            ' Searches by the selected agent and the two dates.
            BDSSInfo = wsBDSS.OpenCommision(cmbAgentName.SelectedValue, dtFromDate.Value, dtToDate.Value)

            ' The row count is read from the first table, but the grid is bound by name. Table
            ' name lookup ignores case when no exact match exists, so "CommisSion" matches a
            ' "Commission" table.
            If BDSSInfo.Tables(0).Rows.Count > 0 Then
                dgrdComDetails.DataSource = BDSSInfo.Tables("CommisSion")
                With dgrdComDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_ID").HeaderText = "Acc Id."
                    .Columns("ACC_ID").ReadOnly = True

                    .Columns("ACC_NAME").HeaderText = "Agent Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("ACC_NAME").Width = 250

                    .Columns("FROM_DATE").HeaderText = "From Date"
                    .Columns("FROM_DATE").ReadOnly = True
                    .Columns("TO_DATE").HeaderText = "To. Date"
                    .Columns("TO_DATE").ReadOnly = True

                    ' The id and tax columns are hidden. They are still in each row, and the row
                    ' double-click handler reads ACC_ID and COMMISSION_ID from them.
                    .Columns("COMMISSION_ID").Visible = False
                    .Columns("TDS").Visible = False
                    .Columns("Interest").Visible = False
                    .Columns("ServiceTax").Visible = False

                End With
                dgrdComDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"
                dgrdComDetails.Visible = True
                TabCommision.SelectedTab = tabList
            Else
                MsgBox("Record Not Found...", MsgBoxStyle.Information)
                ' With no match, only the detail entry fields are cleared; the search criteria
                ' stay as entered.
                Me.clearform()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub dgrdComdetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdComDetails.DoubleClick
        Dim wsb As BusServices.WsCommissionMaster.WsCommissionMaster
        Try
            wsb = New BusServices.WsCommissionMaster.WsCommissionMaster
            Dim Drow As DataGridViewRow = dgrdComDetails.CurrentRow
            ' The field dstdetails is replaced by the service's dataset, so its Header and Details
            ' tables become the ones that are edited and later saved. CurrentRow is Nothing when
            ' the grid is empty, and the Catch reports the error.
            dstdetails = wsb.GetCommision(Drow.Cells("ACC_ID").Value.ToString, CDate(Drow.Cells("FROM_DATE").Value.ToString), _
                                          CDate(Drow.Cells("TO_DATE").Value.ToString), Drow.Cells("COMMISSION_ID").Value)
            Drow = Nothing
            ListData(dstdetails)

            ' View mode: entry is locked and Save is off. Edit is enabled unconditionally two
            ' lines below, but CmdEdit_Click still checks mblnCanEdit.
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd

            cmbAgentName.Enabled = False
            cmdAddtolist.Enabled = False
            CmdUpdate.Enabled = False
            dtFromDate.Enabled = False
            dtToDate.Enabled = False

            CmdUpdate.Visible = True
            CmdSave.Enabled = False
            CmdEdit.Enabled = True
            CmdFind.Enabled = False
            TabCommision.SelectedTab = tabDetails
            txtInformation.Text = "View Product Tax Details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills the header controls and the Details grid from a loaded dataset. The parameter shadows
    ''' the field of the same name, and here both refer to the same object. The Header table must
    ''' have a row 0 and the columns read below, including ServiceTax and Commission_ID. DBNull
    ''' values become "".
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            Dim dtrMain As DataRow = dstdetails.Tables("Header").Rows(0)
            cmbAgentName.Text = dtrMain.Item("ACC_NAME")
            dtFromDate.Value = dtrMain.Item("FROM_DATE")
            dtToDate.Value = dtrMain.Item("TO_DATE")
            txtCreditPeriod.Text = IIf(IsDBNull(dtrMain.Item("CREDIT_PERIOD")), "", dtrMain.Item("CREDIT_PERIOD"))
            txtRemarks.Text = IIf(IsDBNull(dtrMain.Item("REMARKS")), "", dtrMain.Item("REMARKS"))
            TXTTDS.Text = IIf(IsDBNull(dtrMain.Item("TDS")), "", dtrMain.Item("TDS"))
            TXTINTEREST.Text = IIf(IsDBNull(dtrMain.Item("INTEREST")), "", dtrMain.Item("Interest"))
            TXTGSTTAX.Text = IIf(IsDBNull(dtrMain.Item("ServiceTax")), "", dtrMain.Item("ServiceTax"))
            ' Keeps the loaded Commission_ID so that Add to List can stamp it on new rows.
            txtRemarks.Tag = IIf(IsDBNull(dtrMain.Item("Commission_ID")), "", dtrMain.Item("Commission_ID"))
            dtrMain = Nothing
            ' Rebinding to the service's Details table means setGrid needs the same column names
            ' as GetDetails.
            dgrdComision.DataSource = dstdetails.Tables("Details")
            dgrdComision.AllowUserToAddRows = False
            dgrdComision.AllowUserToDeleteRows = True
            dgrdComision.AllowUserToResizeRows = False
            dgrdComision.ReadOnly = True
            setGrid()
            cmbProduct.Focus()
            dgrdComision.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the form to idle. Load and CmdAdd_Click both call this, so it clears the rows of the
    ''' current Header and Details tables without removing the tables. _StrMode is not changed here.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting
            clearform()

            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            CmdAdd.Enabled = mblnCanAdd
            cmbAgentName.Focus()
            dgrdComision.ReadOnly = True
            cmbAgentName.SelectedIndex = -1
            ' gStrLoginDate is the default period for both ends, so a new record starts as a
            ' single-day period.
            dtFromDate.Value = gStrLoginDate
            dtToDate.Value = gStrLoginDate
            txtCreditPeriod.Text = ""
            txtRemarks.Text = ""
            ' "" here (rather than Nothing) keeps the Tag.ToString call in cmdAddtolist_Click from
            ' failing.
            txtRemarks.Tag = ""
            TXTTDS.Text = ""
            TXTINTEREST.Text = ""
            TXTGSTTAX.Text = ""
            cmdAddtolist.Enabled = True
            CmdUpdate.Enabled = True
            dstdetails.Tables("Details").Rows.Clear()
            dstdetails.Tables("Header").Rows.Clear()
            ' Unbinding clears the List tab of earlier find results.
            dgrdComDetails.DataSource = Nothing
            cmbAgentName.Enabled = True
            dtFromDate.Enabled = True
            dtToDate.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the entry fields into the grid's current row. Because the grid is bound, this changes
    ''' the matching Details row. No duplicate-product check is made, unlike Add to List. CurrentRow
    ''' is Nothing on an empty grid, and the Catch reports the error.
    ''' </summary>
    Private Sub CmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpdate.Click
        Try
            Dim Drow As DataGridViewRow = dgrdComision.CurrentRow
            Drow.Cells("PROD_ID").Value = cmbProduct.SelectedValue
            Drow.Cells("PROD_CODE").Value = cmbProductCode.Text
            Drow.Cells("PROD_NAME").Value = cmbProduct.Text
            Drow.Cells("ORDERBDS").Value = Val(txtOrderBDS.Text)
            Drow.Cells("INVBDS").Value = Val(txtInvoiceBDS.Text)
            Drow.Cells("PAYMENTCOMM").Value = Val(txtPaymentComision.Text)
            Drow.Cells("INCENTIVE").Value = Val(txtIncentive.Text)
            Drow.Cells("ADVANCE").Value = Val(txtAdvance.Text)
            Drow.Cells("TARGET_QTY").Value = Val(TxtTargetQty.Text)
            Drow.Cells("TARGET_VALUE").Value = Val(TxtTargetValue.Text)
            Drow.Cells("TARGET_REMARKS").Value = TxtTargetRemarks.Text
            Drow = Nothing
            dgrdComision.Refresh()
            clearform()
            ' Accepts the edit so the row is Unchanged before save.
            DirectCast(dgrdComision.DataSource, DataTable).AcceptChanges()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Captions, widths and alignment for the Details grid. Every column named here must exist in
    ''' the bound table, or the lookup throws.
    ''' </summary>
    Private Sub setGrid()
        With dgrdComision
            .RowHeadersWidth = 20

            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").Width = 70

            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").Width = 250

            .Columns("ORDERBDS").HeaderText = "Order BDS %"
            .Columns("ORDERBDS").Width = 70
            .Columns("ORDERBDS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("INVBDS").HeaderText = "Invoice BDS %"
            .Columns("INVBDS").Width = 70
            .Columns("INVBDS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PAYMENTCOMM").HeaderText = "Payment Com %"
            .Columns("PAYMENTCOMM").Width = 70
            .Columns("PAYMENTCOMM").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("INCENTIVE").HeaderText = "Incentive %"
            .Columns("INCENTIVE").Width = 70
            .Columns("INCENTIVE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("ADVANCE").HeaderText = "Advance"
            .Columns("ADVANCE").Width = 70
            .Columns("ADVANCE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TARGET_QTY").HeaderText = "Target Qty"
            .Columns("TARGET_QTY").Width = 100
            .Columns("TARGET_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TARGET_VALUE").HeaderText = "Target Value"
            .Columns("TARGET_VALUE").Width = 100
            .Columns("TARGET_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("TARGET_REMARKS").HeaderText = "Target Remarks"
            .Columns("TARGET_REMARKS").Width = 200

            .Columns("COMMISSION_ID").Visible = False
            .Columns("PROD_ID").Visible = False
        End With
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub
            ' The mode is set before the reset; CmdCancel_Click leaves _StrMode as it is.
            _StrMode = "ADD"
            CmdCancel_Click(sender, e)

            ' Add mode: Save is on and Add and Find are locked until Cancel or a successful save.
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            txtInformation.Text = "Adding Product Tax details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enables Add to List, Update and Save for the loaded record. _StrMode keeps its last value,
    ''' so the service existence check in Add to List applies only if Add was the last mode set.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try
            If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
            cmdAddtolist.Enabled = True
            CmdUpdate.Enabled = True
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            CmdEdit.Enabled = False
            CmdCancel.Enabled = True
            txtInformation.Text = "Editing Order "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only warns. e.Cancel stays False, so focus still leaves the control and Save does not check
    ''' the dates again.
    ''' </summary>
    Private Sub dtToDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtToDate.Validating
        If dtFromDate.Value > dtToDate.Value Then
            MsgBox("To Date cannot be less than From Date.", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
    End Sub

End Class
