''' <summary>
''' Records advance commission payments for a party, one grid row per invoice product. Load fills
''' the party, location and division combos and builds empty Header and Details tables in
''' dstdetails, with the grid bound to Details. The user sets the filters and leaves the to-date
''' picker to load invoices, then leaves the invoice combo to load its products. Add to list fetches
''' the checked products, works out commission, cash discount and advance for each one, and appends
''' the rows. Grid edits recompute the totals, and Save builds one header row from those totals and
''' sends the whole dataset to the service. Find lists saved payments for the party, and
''' double-clicking one loads it read-only into the same grid.
''' </summary>
Public Class FrmAdvancePayment
    ''' <summary>
    ''' Rights flags. Load passes them to SetRightsAndlabels1 and the form reads them afterwards to
    ''' decide which buttons may be enabled and which commands may run.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 during Load, so it must be set before the form
    ''' is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Set to "ADD" only by CmdAdd_Click; CmdSave_Click builds a new header row when it holds "ADD"
    ''' and otherwise updates the existing first header row. Nothing shown resets it, so it stays
    ''' "ADD" after the first Add.
    ''' </summary>
    Dim _StrMode As String
    ''' <summary>
    ''' Holds the "Header" and "Details" tables that are saved together. CmdAdd_Click and the list
    ''' double-click replace the whole DataSet, so any control bound to the old Details table must
    ''' be rebound afterwards.
    ''' </summary>
    Dim dstdetails As New DataSet
    ''' <summary>
    ''' mdtInvoice supplies the invoice combo column in FillInvoiceDetails and mdtProduct supplies
    ''' the product combo column in Fillproduct.
    ''' </summary>
    Dim mdtPaymentTemplate, mdtInvoice, mdtProduct, mdtProductdtls, mdtCommission As New DataTable
    Private Sub FrmAdvancePayment_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Control-key shortcuts arrive as control characters: Ctrl+A is 1, Ctrl+S is 19, Ctrl+F is 6
    ''' and Ctrl+R is 18. Each shortcut runs its button's handler only while that button is visible,
    ''' and the handlers check their own Enabled state and rights.
    ''' </summary>
    Private Sub FrmAdvancePayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Visible Then
                CmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Visible Then
                CmdSave_Click(sender, e)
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

    Private Sub FrmAdvancePayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As DataSet
            Dim objService As New BusServices.WsCommissionLink.WsCommissionLink
            dt = New DataSet
            dt = objService.FrmCommissionLink_Load()
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Fillcombo(dt)
            GetHeader()
            GetDetails()
            dgrdAdvPayment.DataSource = dstdetails.Tables("Details")
            SetGrid()
            dgrdAdvPayment.AllowUserToAddRows = False
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Binds each combo to its table from the load DataSet and clears the selection. SelectedValue
    ''' stays Nothing until the user picks an entry, and that value is what the invoice lookup and
    ''' Find send to the service.
    ''' </summary>
    Public Sub Fillcombo(ByVal dstdata As DataSet)
        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        cmbPartyName.SelectedIndex = -1

        CmbLocation.DataSource = dstdata.Tables("Location")
        CmbLocation.DisplayMember = "Loc_name"
        CmbLocation.ValueMember = "LOC_ID"
        CmbLocation.SelectedIndex = -1

        CmbDivision.DataSource = dstdata.Tables("Division")
        CmbDivision.DisplayMember = "LOB_NAME"
        CmbDivision.ValueMember = "LOB_ID"
        CmbDivision.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Builds one Details row for each product row the service returns for the selected invoice,
    ''' checked products and party. Example: SALES_AMT 1000 with ADVANCE 5 gives a commission of 50.
    ''' With CASH_DISCPER 3 the cash discount is (1000 - 50) * 0.03 = 28.5. With NET_AMT 1050 the
    ''' advance is 1050 - 50 - 28.5 = 971.5.
    ''' </summary>
    Private Sub cmdAddtolist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddtolist.Click
        Try
            Dim edrow As DataRow
            Dim cashdiscPer1, commperAmt As Double
            Dim dsproductsAmt As New DataSet
            Dim objService As New BusServices.WsAdvancePayment.WsAdvancePayment
            Dim product1, product2, order As String
            product1 = ""
            product2 = ""
            order = ""
            ' Each checked item is a bound row read by column name. The product ids are quoted and
            ' joined, so two checked items give ('P1', 'P2'). With nothing checked the text is
            ' just "()".
            For Each obj As Object In ChkProductName.CheckedItems
                If product1 = "" Then
                    product1 = "'" & obj("PROD_ID") & "'"
                Else
                    product1 = product1 & ", " & "'" & obj("PROD_ID") & "'"
                End If
            Next
            product1 = "(" & product1 & ")"
            dsproductsAmt = objService.GetProductDetails(CMBINVOICE.SelectedValue, product1, cmbPartyName.SelectedValue)
            For i As Integer = 0 To dsproductsAmt.Tables("Productdtls").Rows.Count - 1
                edrow = dstdetails.Tables("Details").NewRow
                Dim dr As DataRow = dsproductsAmt.Tables("Productdtls").Rows(i)
                edrow("DOC_ID") = dr("DOC_ID")
                edrow("USER_DOC_NO") = dr("USER_DOC_NO")
                edrow("DOC_DATE") = dr("DOC_DATE")
                edrow("PROD_ID") = dr("PROD_ID")
                edrow("PROD_CODE") = dr("PROD_CODE")
                edrow("PROD_NAME") = dr("PROD_NAME")
                edrow("QTY") = dr("QTY")
                edrow("RATE") = dr("RATE")
                edrow("DISC_PRICE") = dr("DISC_PRICE")
                edrow("SALES_AMT") = dr("SALES_AMT")
                edrow("ELE_VALUE") = dr("ELE_VALUE")
                edrow("NET_AMT") = dr("NET_AMT")
                edrow("COMMISSION_PER") = dr("ADVANCE")
                commperAmt = Math.Round((dr("SALES_AMT") * (dr("ADVANCE") / 100)), 4)
                edrow("COMMISSION_AMT") = commperAmt
                ' The order's cash discount percent is taken from the first ORDER row and applied
                ' to the sale value less commission. When that percent is not above zero, 2% is
                ' used instead, so (1000 - 50) * 0.02 = 19.
                If dsproductsAmt.Tables("ORDER").Rows(0)("CASH_DISCPER") > 0 Then
                    cashdiscPer1 = Math.Round((dr("SALES_AMT") - commperAmt) * (dsproductsAmt.Tables("ORDER").Rows(0)("CASH_DISCPER") / 100), 4)
                Else
                    cashdiscPer1 = Math.Round((dr("SALES_AMT") - commperAmt) * (0.02), 4)
                End If
                edrow("CASH_DISC") = cashdiscPer1
                edrow("CHQ_NO") = TxtChqNo.Text
                ' The receipt date follows the cheque: with no cheque number it is stored as
                ' DBNull, otherwise it is the cheque date picker's value.
                If TxtChqNo.Text = "" Then
                    edrow("RECEIPT_DATE") = DBNull.Value
                Else
                    edrow("RECEIPT_DATE") = DtChqDate.Value
                End If
                edrow("EXCESS_SHORT_AMT") = Val(dr("EXCESS_SHORT_AMT"))
                edrow("ADD_SUB") = dr("ADD_SUB")
                ' This first advance ignores EXCESS_SHORT_AMT and ADD_SUB. The excess or short
                ' amount is applied only when CellEndEdit recomputes the row.
                edrow("ADVANCE_AMT") = dr("NET_AMT") - commperAmt - cashdiscPer1
                dstdetails.Tables("Details").Rows.Add(edrow)
            Next
            CMBINVOICE.Text = "" : CMBPRODUCT.Text = ""
            dgrdAdvPayment.AllowUserToDeleteRows = True
            dgrdAdvPayment.AllowUserToAddRows = False
            dgrdAdvPayment.Refresh()
            ' Clearing the product list forces the invoice combo to be validated again before more
            ' products can be added. AcceptChanges marks the new rows as unchanged before the
            ' totals are refreshed.
            ChkProductName.DataSource = Nothing
            dstdetails.Tables("Details").AcceptChanges()
            Call Getamount()
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FillInvoiceDetails(ByVal dtDetails As DataTable, ByVal dtInvoice As DataTable)
        Dim objService As New BusServices.WsAdvancePayment.WsAdvancePayment
        Try
            dgrdAdvPayment.DataSource = Nothing
            dgrdAdvPayment.Columns.Clear()
            dgrdAdvPayment.AutoGenerateColumns = False
            dgrdAdvPayment.DataSource = dtDetails
            'Invoice
            Dim cmbbIntial As New DataGridViewComboBoxColumn
            mdtInvoice.DefaultView.Sort = "USER_DOC_NO"
            cmbbIntial.DataSource = mdtInvoice.DefaultView.ToTable.Copy
            cmbbIntial.DisplayMember = "USER_DOC_NO"
            cmbbIntial.ValueMember = "DOC_ID"
            cmbbIntial.Name = "USER_DOC_NO"
            cmbbIntial.HeaderText = "Invoice No"
            cmbbIntial.DataPropertyName = "DOC_ID"
            cmbbIntial.Visible = True
            cmbbIntial.Width = 125
            cmbbIntial.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            dgrdAdvPayment.Columns.Add(cmbbIntial)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Defines the schema of the header row that CmdSave_Click fills in ADD mode: the party, the
    ''' document date and the five totals.
    ''' </summary>
    Private Sub GetHeader()
        Dim dtblheader As New DataTable
        With dtblheader.Columns
            .Add("AdvancePay_ID", Type.GetType("System.String"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
            .Add("TotalSale_Amt", Type.GetType("System.Double"))
            .Add("TotalNet_Amt", Type.GetType("System.Double"))
            .Add("TotalComm_Amt", Type.GetType("System.Double"))
            .Add("TotalCashDisc_Amt", Type.GetType("System.Double"))
            .Add("TotalAdv_Amt", Type.GetType("System.Double"))
        End With
        dtblheader.TableName = "Header"
        dstdetails.Tables.Add(dtblheader)
    End Sub

    ''' <summary>
    ''' Defines the Details schema that the grid auto-generates its columns from and that SetGrid
    ''' formats by name. The commission, cash discount, excess and advance columns are typed String,
    ''' which is why the totals are summed through Val.
    ''' </summary>
    Private Sub GetDetails()
        Dim dtblheader As New DataTable
        With dtblheader.Columns
            .Add("ADVANCEPAY_ID", Type.GetType("System.String"))
            .Add("DOC_ID", Type.GetType("System.String"))
            .Add("USER_DOC_NO", Type.GetType("System.String"))
            .Add("DOC_DATE", Type.GetType("System.DateTime"))
            .Add("PROD_ID", Type.GetType("System.String"))
            .Add("PROD_CODE", Type.GetType("System.String"))
            .Add("PROD_NAME", Type.GetType("System.String"))
            .Add("QTY", Type.GetType("System.Double"))
            .Add("RATE", Type.GetType("System.Double"))
            .Add("DISC_PRICE", Type.GetType("System.Double"))
            .Add("SALES_AMT", Type.GetType("System.Double"))
            .Add("ELE_VALUE", Type.GetType("System.Double"))
            .Add("NET_AMT", Type.GetType("System.Double"))
            .Add("COMMISSION_PER", Type.GetType("System.String"))
            .Add("COMMISSION_AMT", Type.GetType("System.String"))
            .Add("CASH_DISC", Type.GetType("System.String"))
            .Add("CHQ_NO", Type.GetType("System.String"))
            .Add("RECEIPT_DATE", Type.GetType("System.DateTime"))
            .Add("ADD_SUB", Type.GetType("System.String"))
            .Add("EXCESS_SHORT_AMT", Type.GetType("System.String"))
            .Add("ADVANCE_AMT", Type.GetType("System.String"))
        End With
        dtblheader.TableName = "Details"
        dstdetails.Tables.Add(dtblheader)
    End Sub

    ''' <summary>
    ''' Expects a grid bound to a table with every Details column name, because a missing name
    ''' throws. Only CASH_DISC, CHQ_NO, RECEIPT_DATE and EXCESS_SHORT_AMT stay editable, and those
    ''' are the cells CellEndEdit reacts to.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdAdvPayment

            .Columns("DOC_ID").Visible = False
            .Columns("ADVANCEPAY_ID").Visible = False
            .Columns("USER_DOC_NO").HeaderText = "Invoice No"
            .Columns("USER_DOC_NO").ReadOnly = True
            .Columns("USER_DOC_NO").Width = 90
            .Columns("DOC_DATE").HeaderText = "Invoice Date"
            .Columns("DOC_DATE").ReadOnly = True
            .Columns("DOC_DATE").Width = 70
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").ReadOnly = True
            .Columns("PROD_CODE").Width = 70
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").ReadOnly = True
            .Columns("PROD_NAME").Width = 170
            .Columns("QTY").HeaderText = "Qty"
            .Columns("QTY").ReadOnly = True
            .Columns("QTY").Width = 70
            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RATE").HeaderText = "Rate"
            .Columns("RATE").ReadOnly = True
            .Columns("RATE").Width = 70
            .Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DISC_PRICE").HeaderText = "Disc Rate"
            .Columns("DISC_PRICE").ReadOnly = True
            .Columns("DISC_PRICE").Width = 70
            .Columns("DISC_PRICE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SALES_AMT").HeaderText = "Sale Value"
            .Columns("SALES_AMT").Width = 70
            .Columns("SALES_AMT").ReadOnly = True
            .Columns("SALES_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ELE_VALUE").Visible = False
            .Columns("NET_AMT").HeaderText = "Net Value"
            .Columns("NET_AMT").Width = 70
            .Columns("NET_AMT").ReadOnly = True
            .Columns("NET_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("COMMISSION_PER").HeaderText = "Advance %"
            .Columns("COMMISSION_PER").ReadOnly = True
            .Columns("COMMISSION_PER").Width = 70
            .Columns("COMMISSION_PER").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("COMMISSION_AMT").HeaderText = "Commission Amt"
            .Columns("COMMISSION_AMT").ReadOnly = True
            .Columns("COMMISSION_AMT").Width = 70
            .Columns("COMMISSION_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("CASH_DISC").HeaderText = "Cash Disc Value"
            .Columns("CASH_DISC").Width = 70
            .Columns("CASH_DISC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("CHQ_NO").HeaderText = "Chq.No"
            .Columns("CHQ_NO").Width = 70
            .Columns("CHQ_NO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("RECEIPT_DATE").HeaderText = "Receipt Date"
            .Columns("RECEIPT_DATE").Width = 70
            .Columns("RECEIPT_DATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ADD_SUB").HeaderText = "+/-"
            .Columns("ADD_SUB").Width = 30
            .Columns("ADD_SUB").ReadOnly = True
            .Columns("ADD_SUB").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("EXCESS_SHORT_AMT").HeaderText = "Excess/Short"
            .Columns("EXCESS_SHORT_AMT").Width = 70
            .Columns("EXCESS_SHORT_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ADVANCE_AMT").HeaderText = "Advance Value"
            .Columns("ADVANCE_AMT").ReadOnly = True
            .Columns("ADVANCE_AMT").Width = 70
            .Columns("ADVANCE_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub

    ''' <summary>
    ''' Resets the form to its idle state without touching dstdetails itself. It clears the rows of
    ''' both tables, so the empty grid stays bound, and puts the date pickers back to the login
    ''' date.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Cursor = Cursors.AppStarting
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = True
            cmbPartyName.Enabled = True
            cmdAddtolist.Enabled = True
            cmbPartyName.Focus()
            cmbPartyName.SelectedIndex = -1
            CmbLocation.Text = ""
            CmbDivision.Text = ""
            TxtTotalSalesAmt.Text = ""
            TxtTotalNetAmt.Text = ""
            TxtTotalAdvanceAmt.Text = ""
            TxtTotalCashDiscAmt.Text = ""
            TxtTotalCommAmt.Text = ""
            dtFromDate.Value = gStrLoginDate
            dtToDate.Value = gStrLoginDate
            txtInformation.Text = "Advance Payment"
            dstdetails.Tables("Header").Rows.Clear()
            dstdetails.Tables("Details").Rows.Clear()
            dgrdAdvPaymentDetails.DataSource = Nothing
            ChkProductName.DataSource = Nothing
            TxtChqNo.Text = "" : DtChqDate.Value = gStrLoginDate
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Calls CmdCancel_Click first to clear the screen, then replaces dstdetails with a fresh pair
    ''' of tables. This discards any dataset loaded from a saved record, whose columns do not match
    ''' the ones SetGrid expects. Save becomes available only from here.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            If mblnCanAdd = False Or CmdAdd.Enabled = False Then Exit Sub
            _StrMode = "ADD"
            CmdCancel_Click(sender, e)
            dstdetails = New DataSet
            GetHeader()
            GetDetails()
            dgrdAdvPayment.DataSource = dstdetails.Tables("Details")
            SetGrid()
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            cmdAddtolist.Enabled = True
            cmbPartyName.Enabled = True
            txtInformation.Text = "Add Addvance Commission Payment "
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns False and moves focus to the party combo when no party name is entered. Any
    ''' unexpected error is rethrown as an ApplicationException that carries this form's type name
    ''' and the failing method's name.
    ''' </summary>
    Public Function ValidateEntry() As Boolean
        Try
            ValidateEntry = False
            If Trim(cmbPartyName.Text) = "" Then
                MsgBox("Select Party Name ", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If
            ValidateEntry = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Adds up five columns over every grid row and shows the sums in the total boxes. Val turns
    ''' blank or non-numeric cells into 0, so two rows with advances "971.5" and "" total 971.5.
    ''' </summary>
    Private Sub GetTotal()
        Dim rowindex As DataGridViewRow
        Dim Adv_Amt, Cash_Disc, Comm_Amt, Net_Amt, Sales_Amt As Double
        For Each rowindex In dgrdAdvPayment.Rows
            Sales_Amt = Val(Sales_Amt) + Val(rowindex.Cells("Sales_Amt").Value)
            Net_Amt = Val(Net_Amt) + Val(rowindex.Cells("Net_Amt").Value)
            Comm_Amt = Val(Comm_Amt) + Val(rowindex.Cells("Commission_Amt").Value)
            Cash_Disc = Val(Cash_Disc) + Val(rowindex.Cells("Cash_Disc").Value)
            Adv_Amt = Val(Adv_Amt) + Val(rowindex.Cells("Advance_Amt").Value)
        Next
        TxtTotalSalesAmt.Text = Val(Sales_Amt)
        TxtTotalNetAmt.Text = Val(Net_Amt)
        TxtTotalCommAmt.Text = Val(Comm_Amt)
        TxtTotalCashDiscAmt.Text = Val(Cash_Disc)
        TxtTotalAdvanceAmt.Text = Val(Adv_Amt)
    End Sub
    ''' <summary>
    ''' Asks Yes, No or Cancel. Cancel clears the form through the Cancel button and No leaves
    ''' everything as it was. Yes validates the party, writes the totals into the header and sends
    ''' dstdetails, with both tables, to the service.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim _DtabdetTable, _DtabdetData As DataTable
        Dim objService As BusServices.WsAdvancePayment.WsAdvancePayment
        Dim strMessage As String
        Dim edrow As DataRow
        Try
            If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            _DtabdetTable = New DataTable
            _DtabdetData = New DataTable
            objService = New BusServices.WsAdvancePayment.WsAdvancePayment
            strMessage = ""
            Select Case MsgBox("Save ?", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If ValidateEntry() = False Then Exit Sub
                    txtInformation.Text = "Saving Information"
                    _DtabdetTable = CType(dgrdAdvPayment.DataSource, DataTable).Copy
                    _DtabdetData = _DtabdetTable.DefaultView.ToTable.Copy
                    If _StrMode = "ADD" Then
                        ' In ADD mode the header always holds exactly one row. It is built from
                        ' the text boxes, so the totals must be current, which Getamount and
                        ' GetTotal keep them.
                        dstdetails.Tables("Header").Rows.Clear()
                        edrow = dstdetails.Tables("Header").NewRow
                        edrow("ACC_ID") = cmbPartyName.SelectedValue
                        edrow("Doc_Date") = gStrLoginDate
                        edrow("TotalSale_Amt") = Val(TxtTotalSalesAmt.Text)
                        edrow("TotalNet_Amt") = Val(TxtTotalNetAmt.Text)
                        edrow("TotalComm_Amt") = Val(TxtTotalCommAmt.Text)
                        edrow("TotalCashDisc_Amt") = Val(TxtTotalCashDiscAmt.Text)
                        edrow("TotalAdv_Amt") = Val(TxtTotalAdvanceAmt.Text)
                        dstdetails.Tables("Header").Rows.Add(edrow)
                    Else

                        With dstdetails.Tables("Header").Rows(0)
                            .Item("TotalSaleAmt") = Val(TxtTotalSalesAmt.Text)
                            .Item("TotalNetAmt") = Val(TxtTotalNetAmt.Text)
                            .Item("TotalCommnAmt") = Val(TxtTotalCommAmt.Text)
                            .Item("TotalCashDiscAmt") = Val(TxtTotalCashDiscAmt.Text)
                            .Item("TotalAdvanceAmt") = Val(TxtTotalAdvanceAmt.Text)
                        End With
                    End If
                    strMessage = objService.CmdSave_Click(dstdetails)
                    ' The service's reply text decides what happens: a reply starting with "ERR"
                    ' is shown as an error, and a reply containing "Saved Successfully." clears
                    ' the form for the next entry.
                    If Mid(strMessage, 1, 3) = "ERR" Then
                        MsgBox(strMessage, MsgBoxStyle.Critical, "Error Message")
                    Else
                        MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    End If
                    If strMessage.Contains("Saved Successfully.") = True Then
                        CmdCancel_Click(sender, e)
                    End If
                    Me.Cursor = Cursors.Default
                    CmdEdit.Enabled = mblnCanEdit
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Asks the service for saved advance payments of the selected party. The row count is read
    ''' from the first returned table, while the list grid is bound to the "AdvPayment" table and
    ''' expects its ACC_ID, ACC_NAME, AdvPayment_Date and AdvancePay_ID columns.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub
        Dim dststate As New DataSet
        Dim objData As New BusServices.WsAdvancePayment.WsAdvancePayment
        Me.Cursor = Cursors.AppStarting
        Try
            dststate = objData.CmdFind_Click(cmbPartyName.SelectedValue)
            If dststate.Tables(0).Rows.Count > 0 Then
                dgrdAdvPaymentDetails.DataSource = dststate.Tables("AdvPayment")
                With dgrdAdvPaymentDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("ACC_NAME").Width = 250
                    .Columns("AdvPayment_Date").HeaderText = " Advance Payment Date"
                    .Columns("AdvPayment_Date").ReadOnly = True
                    .Columns("AdvPayment_Date").Width = 100
                    .Columns("AdvancePay_ID").Visible = False
                End With

                dgrdAdvPaymentDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"
                dgrdAdvPaymentDetails.Visible = True
                TabPayment.SelectedTab = tpAdvancePaymentlist
            Else
                MsgBox("Records Not Found...", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the payment on the current list row by its ACC_ID and ADVANCEPAY_ID, replacing
    ''' dstdetails with the service's dataset, and switches to the entry tab in view mode. Edit and
    ''' Delete end up disabled because they are set False after the rights-based assignments.
    ''' </summary>
    Private Sub dgrdAdvPaymentDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdAdvPaymentDetails.DoubleClick
        Dim objService As BusServices.WsAdvancePayment.WsAdvancePayment
        Try
            objService = New BusServices.WsAdvancePayment.WsAdvancePayment
            With dgrdAdvPaymentDetails.CurrentRow
                dstdetails = objService.GetAdvPaymentDetails(.Cells("ACC_ID").Value.ToString, .Cells("ADVANCEPAY_ID").Value)

            End With
            Call ListData(dstdetails)
            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = False
            cmdAddtolist.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = True
            CmdEdit.Enabled = False
            CmdDelete.Enabled = False
            TabPayment.SelectedTab = tpAdvance
            txtInformation.Text = "View Advance Payment Details"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the totals from the first header row, whose column names differ from the local Header
    ''' schema, such as TotalSaleAmt and TOTALADVANCEAMT. It then binds the Details table read-only,
    ''' so that table must carry every column SetGrid names.
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            With dstdetails.Tables("Header").Rows(0)
                cmbPartyName.Text = .Item("ACC_NAME")
                TxtTotalSalesAmt.Text = .Item("TotalSaleAmt")
                TxtTotalNetAmt.Text = .Item("TotalNetAmt")
                TxtTotalCommAmt.Text = .Item("TotalCommnAmt")
                TxtTotalCashDiscAmt.Text = .Item("TotalCashDiscAmt")
                TxtTotalAdvanceAmt.Text = .Item("TOTALADVANCEAMT")

            End With
            dgrdAdvPayment.DataSource = dstdetails.Tables("Details")
            dgrdAdvPayment.AllowUserToAddRows = False
            dgrdAdvPayment.AllowUserToDeleteRows = True
            dgrdAdvPayment.AllowUserToResizeRows = False
            dgrdAdvPayment.ReadOnly = True
            SetGrid()
            dgrdAdvPayment.Refresh()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Double-clicking the +/- cell flips "+" to "-" and back. Any other value is left as it is.
    ''' ADVANCE_AMT picks up the new sign only when CellEndEdit next recomputes the row.
    ''' </summary>
    Private Sub dgrdAdvPayment_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdAdvPayment.CellDoubleClick

        Try
            If e.ColumnIndex = dgrdAdvPayment.Columns("ADD_SUB").Index Then
                If dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value = "+" Then
                    dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value = "-"
                ElseIf dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value = "-" Then
                    dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value = "+"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")

        End Try
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Runs after any cell edit. A non-numeric cash discount or excess value stops the handler
    ''' before anything is recomputed. Otherwise ADVANCE_AMT is rebuilt from NET_AMT less commission
    ''' less cash discount, so the excess is applied once rather than added again on every edit.
    ''' </summary>
    Private Sub dgrdAdvPayment_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdAdvPayment.CellEndEdit
        Dim dstproducts, dsproducts As New DataSet
        Dim objcall As New BusServices.WsAdvancePayment.WsAdvancePayment
        If e.ColumnIndex = dgrdAdvPayment.Columns("CASH_DISC").Index Then
            If IsNumeric(dgrdAdvPayment.CurrentRow.Cells("CASH_DISC").Value) = False Then
                MsgBox("Enter Proper Value")
                Exit Sub
            End If

            With dgrdAdvPayment.CurrentRow
                ' Cash discount edit: with NET_AMT 1050, COMMISSION_AMT 50 and a new CASH_DISC of
                ' 30, the advance becomes 970.
                .Cells("ADVANCE_AMT").Value = Math.Round((dgrdAdvPayment.CurrentRow.Cells("NET_AMT").Value - dgrdAdvPayment.CurrentRow.Cells("COMMISSION_AMT").Value - dgrdAdvPayment.CurrentRow.Cells("CASH_DISC").Value), 4)
            End With
            Call GetTotal()
        End If
        If e.ColumnIndex = dgrdAdvPayment.Columns("EXCESS_SHORT_AMT").Index Then
            If IsNumeric(dgrdAdvPayment.CurrentRow.Cells("EXCESS_SHORT_AMT").Value) = False Then
                MsgBox("Enter Proper Value")
                Exit Sub

            End If
        End If
        dgrdAdvPayment.CurrentRow.Cells("ADVANCE_AMT").Value = Math.Round(Val(dgrdAdvPayment.CurrentRow.Cells("NET_AMT").Value) - Val(dgrdAdvPayment.CurrentRow.Cells("COMMISSION_AMT").Value) - Val(dgrdAdvPayment.CurrentRow.Cells("CASH_DISC").Value), 4)
        ' A positive excess or short amount moves the advance by its +/- sign. For example, 971.5
        ' with 10 and "+" gives 981.5, and with "-" gives 961.5. Zero or negative amounts leave
        ' the base advance as it is.
        If dgrdAdvPayment.CurrentRow.Cells("EXCESS_SHORT_AMT").Value > 0 Then
            If dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value.ToString = "+" Then
                dgrdAdvPayment.CurrentRow.Cells("ADVANCE_AMT").Value = Val(dgrdAdvPayment.CurrentRow.Cells("ADVANCE_AMT").Value) + dgrdAdvPayment.CurrentRow.Cells("EXCESS_SHORT_AMT").Value
            ElseIf dgrdAdvPayment.CurrentRow.Cells("ADD_SUB").Value.ToString = "-" Then
                dgrdAdvPayment.CurrentRow.Cells("ADVANCE_AMT").Value = Val(dgrdAdvPayment.CurrentRow.Cells("ADVANCE_AMT").Value) - dgrdAdvPayment.CurrentRow.Cells("EXCESS_SHORT_AMT").Value
            End If
        End If
        Call GetTotal()
    End Sub
    ''' <summary>
    ''' Adds a combo column bound on PROD_ID that shows product names, taken from a copy of
    ''' mdtProduct sorted by name.
    ''' </summary>
    Private Sub Fillproduct()
        Dim Product As New DataGridViewComboBoxColumn
        mdtProduct.DefaultView.Sort = "PROD_NAME"
        Product.DataSource = mdtProduct.DefaultView.ToTable.Copy
        Product.DisplayMember = "PROD_NAME"
        Product.ValueMember = "PROD_ID"
        Product.DataPropertyName = "PROD_ID"
        Product.Name = "PROD_NAME"
        Product.HeaderText = "Product Name"
        Product.Width = 200
        Product.Visible = True
        Product.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
        dgrdAdvPayment.Columns.Add(Product)
    End Sub
    Private Sub Fillproductdtls(ByVal dtProductdtls As DataTable, ByVal dtCommission As DataTable)
        dgrdAdvPayment.AutoGenerateColumns = False
        dgrdAdvPayment.DataSource = dtProductdtls
        dgrdAdvPayment.DataSource = dtCommission

        Dim Qty As New DataGridViewTextBoxColumn
        Qty.Name = "QTY"
        Qty.HeaderText = "Qty"
        Qty.DataPropertyName = "QTY"
        Qty.Width = 60
        Qty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Qty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(Qty)

        Dim Rate As New DataGridViewTextBoxColumn
        Rate.Name = "Rate"
        Rate.HeaderText = "Price"
        Rate.DataPropertyName = "Rate"
        Rate.Width = 60
        Rate.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Rate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(Rate)

        Dim SaleAmt As New DataGridViewTextBoxColumn
        SaleAmt.Name = "SALES_AMT"
        SaleAmt.HeaderText = "Sales Amt"
        SaleAmt.DataPropertyName = "Sales_Amt"
        SaleAmt.Width = 100
        SaleAmt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        SaleAmt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(SaleAmt)

        Dim NetAmt As New DataGridViewTextBoxColumn
        NetAmt.Name = "NET_AMT"
        NetAmt.HeaderText = "Net Amt"
        NetAmt.DataPropertyName = "Net_Amt"
        NetAmt.Width = 100
        NetAmt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        NetAmt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(NetAmt)

        Dim ComPer As New DataGridViewTextBoxColumn
        ComPer.Name = "ADVANCE"
        ComPer.HeaderText = "Commission Percentage"
        ComPer.DataPropertyName = "ADVANCE"
        ComPer.Width = 100
        ComPer.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        ComPer.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(ComPer)

        Dim ComAmt As New DataGridViewTextBoxColumn
        ComAmt.Name = "COMMISSION_AMT"
        ComAmt.HeaderText = "Commission Amount"
        ComAmt.DataPropertyName = "COMMISSION_AMT"
        ComAmt.Width = 100
        ComAmt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        ComAmt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(ComAmt)

        Dim Cashdisc As New DataGridViewTextBoxColumn
        Cashdisc.Name = "CASH_DISC"
        Cashdisc.HeaderText = "Cash Discount"
        Cashdisc.DataPropertyName = "CASH_DISC"
        Cashdisc.Width = 100
        Cashdisc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Cashdisc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(Cashdisc)

        Dim Advance As New DataGridViewTextBoxColumn
        Advance.Name = "ADVANCE_AMT"
        Advance.HeaderText = "Advance Amt"
        Advance.DataPropertyName = "ADVANCE_AMT"
        Advance.Width = 100
        Advance.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Advance.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgrdAdvPayment.Columns.Add(Advance)
    End Sub
    ''' <summary>
    ''' Same totalling as GetTotal, run after rows are added to the list so that the text boxes Save
    ''' reads from are up to date.
    ''' </summary>
    Private Sub Getamount()
        Dim rw As DataGridViewRow
        Dim advance, cashdisc, Comm_Amt, Net_Amt, Sales_Amt As Double
        For Each rw In dgrdAdvPayment.Rows
            Sales_Amt = Val(Sales_Amt) + Val(rw.Cells("Sales_Amt").Value)
            Net_Amt = Val(Net_Amt) + Val(rw.Cells("Net_Amt").Value)
            Comm_Amt = Val(Comm_Amt) + Val(rw.Cells("COMMISSION_AMT").Value)
            cashdisc = Val(cashdisc) + Val(rw.Cells("CASH_DISC").Value)
            advance = Val(advance) + Val(rw.Cells("ADVANCE_AMT").Value)
        Next
        TxtTotalSalesAmt.Text = Val(Sales_Amt)
        TxtTotalNetAmt.Text = Val(Net_Amt)
        TxtTotalCommAmt.Text = Val(Comm_Amt)
        TxtTotalCashDiscAmt.Text = Val(cashdisc)
        TxtTotalAdvanceAmt.Text = Val(advance)
    End Sub

    ''' <summary>
    ''' Leaving the to-date picker loads the invoices for the chosen location, division, date range
    ''' and party, with type "Advance". The filters should therefore be set before this date. The
    ''' invoice combo starts with no selection.
    ''' </summary>
    Private Sub dtToDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.Validated
        Dim dstuser As New DataSet
        Dim objService As New BusServices.WsAdvancePayment.WsAdvancePayment
        Dim strType As String
        strType = "Advance"
        dstuser = objService.frmAdvancePayment_Load(CmbLocation.SelectedValue, CmbDivision.SelectedValue, dtFromDate.Value, dtToDate.Value, cmbPartyName.SelectedValue, strType)
        CMBINVOICE.DataSource = dstuser.Tables("Invoice")
        CMBINVOICE.DisplayMember = "USER_DOC_NO"
        CMBINVOICE.ValueMember = "DOC_ID"
        CMBINVOICE.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Leaving the invoice combo loads that invoice's products into the checked list. Add to list
    ''' reads PROD_ID from each checked entry.
    ''' </summary>
    Private Sub CMBINVOICE_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMBINVOICE.Validated
        Dim objService As New BusServices.WsAdvancePayment.WsAdvancePayment
        Dim dstuser As New DataSet
        dstuser = objService.GetProduct(CMBINVOICE.SelectedValue)
        ChkProductName.DataSource = dstuser.Tables("Products")
        ChkProductName.DisplayMember = "PROD_NAME"
        ChkProductName.ValueMember = "PROD_ID"
    End Sub

    ''' <summary>
    ''' Handling this event stops the grid's default error dialog. Only an invalid receipt date gets
    ''' a message, and focus goes back to that cell; data errors in other columns pass silently.
    ''' </summary>
    Private Sub dgrdAdvPayment_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdAdvPayment.DataError
        If e.ColumnIndex = dgrdAdvPayment.Columns("RECEIPT_DATE").Index Then
            If Not IsDate(dgrdAdvPayment.Rows(e.RowIndex).Cells("RECEIPT_DATE").Value) Then
                MsgBox("Enter Proper Receipt Date", MsgBoxStyle.Information, "Message")
                dgrdAdvPayment.CurrentCell = dgrdAdvPayment("RECEIPT_DATE", e.RowIndex)
            End If
        End If
    End Sub
End Class
