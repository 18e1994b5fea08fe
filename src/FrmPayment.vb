Imports DosPrinting
''' <summary>
''' Payment screen class. It keeps one working DataSet, dstdetails, holding a "Header" table and a
''' "Payment" table. The grid, the total boxes and the save call all read from or write to these two
''' tables. Totals are never stored while the user edits; they are recomputed into the read-only
''' text boxes, and CmdSave_Click reads them back from those boxes.
''' </summary>
Public Class FrmPayment
    ''' <summary>
    ''' The mblnCan* flags are handed to SetRightsAndlabels1 during Load, before any handler reads
    ''' them. Each Add/Edit/Save/Find/Delete handler checks its flag together with the button's
    ''' Enabled state, so the keyboard shortcuts obey the same rights as the buttons.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key, set by the caller before the form loads and passed to SetRightsAndlabels1.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Holds "ADD" or "EDIT". CmdSave_Click uses it to choose between adding a new header row and
    ''' updating the loaded one. In "EDIT", dgrdPayment_CellEndEdit stops recomputing interest, so a
    ''' stored interest amount is kept.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' Working DataSet sent to the save service. Load creates its "Header" and "Payment" tables. A
    ''' double-click on the list replaces the whole object with the service result, and
    ''' CmdSave_Click swaps its "Payment" table for the ticked rows only.
    ''' </summary>
    Dim dstdetails As DataSet = New DataSet
    ''' <summary>
    ''' Both flags are reset to False on every grid cell edit. GetOSVatAmount reads them to decide
    ''' which total box to write. cmdVATDeduction_Click sets blnVATDeduct.
    ''' </summary>
    Dim blnOSDeduct As Boolean
    Dim blnVATDeduct As Boolean
    ''' <summary>
    ''' Totals returned by the OS and VAT reimbursement dialogs. The OS total reaches the net through
    ''' txtOSReimburse. GetOSVatReimbursmentAmount adds the VAT total to the net amount, and the ADD
    ''' branch of CmdSave_Click adds it to the header OS total.
    ''' </summary>
    Public TotalOSAmt As Double
    Public TotalVatAmt As Double
    ''' <summary>
    ''' Shared with each FrmOSVATDetails dialog and later passed to the save service, so
    ''' reimbursement picks made in a dialog travel with the payment.
    ''' </summary>
    Public dsReimbursement As DataSet = New DataSet
    ''' <summary>
    ''' Set to True by ValidateEntry once at least one invoice row is ticked.
    ''' </summary>
    Public blnOSDedchk As Boolean
#Region "form events"
    ''' <summary>
    ''' EnableMenus(Me) is called when the form closes.
    ''' </summary>
    Private Sub FrmPayment_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys reach the form even while a child control has focus. Codes
    ''' 1, 19, 6 and 18 are the ASCII control characters for Ctrl+A, Ctrl+S, Ctrl+F and Ctrl+R. Each
    ''' runs Add, Save, Find or Cancel, and only if that button is visible. The called handlers also
    ''' check rights and Enabled.
    ''' </summary>
    Private Sub FrmPayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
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

    ''' <summary>
    ''' Startup order matters. The agent list comes from the commission service, rights are applied,
    ''' and then the two empty tables are built. Only after that is the grid bound and formatted,
    ''' because SetGrid looks up columns by name and throws if the bound table lacks any of them. On
    ''' any failure the message is shown both in the status box and in a dialog.
    ''' </summary>
    Private Sub FrmPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim dstdata As DataSet
            Dim Details As New BusServices.WsCommissionLink.WsCommissionLink
            dstdata = New DataSet
            dstdata = Details.FrmCommissionLink_Load()
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, _
                                  mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            Call Fillcombo(dstdata)
            GetHeader()
            GetDetails()
            ' The empty "Payment" table is bound here so that SetGrid has its columns to format
            ' before any agent is viewed.
            dgrdPayment.DataSource = dstdetails.Tables("Payment")
            SetGrid()

            dgrdPayment.AllowUserToAddRows = False
            ' The payment date starts at the login date. CmdCancel_Click restores it to the same
            ' value.
            dtPaymentDate.Value = gStrLoginDate
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Procedures / Functions "
    ''' <summary>
    ''' Binds agents by name with the account id as value. Other calls such as GetCreditPeriod,
    ''' CmdView_Click and CmdFind_Click send SelectedValue to the services.
    ''' </summary>
    Public Sub Fillcombo(ByVal dstdata As DataSet)
        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        ' Binding would otherwise select the first agent. Setting -1 leaves the combo empty, so
        ' ValidateEntry forces a real choice.
        cmbPartyName.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Loads the selected agent's eligible invoice lines from the payment service and binds them in
    ''' place of the empty table. It then shows each line's age against the payment date. With no
    ''' rows, it tells the user and resets the whole form through CmdCancel_Click. The deduction
    ''' buttons are re-enabled first, so a new view allows deductions again.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            Dim dstCom As New DataSet
            Dim objWsComm As New BusServices.WsPayment.WsPayment
            Dim strIsRTGS As String
            Dim intDateDiff As Integer
            cmdVATDeduction.Enabled = True
            cmdOSDeduction.Enabled = True
            dstCom = objWsComm.CmdView_Click(cmbPartyName.SelectedValue)
            If dstCom.Tables("Payment").Rows.Count > 0 Then

                dgrdPayment.DataSource = dstCom.Tables("Payment")
                SetGrid()
                ' Only the first row's IS_RTGS value decides the headings for every row. "Y"
                ' labels the cheque columns as EFT fields; anything else keeps the DD/cheque
                ' labels.
                strIsRTGS = dstCom.Tables("Payment").Rows(0).Item("IS_RTGS")
                If strIsRTGS = "Y" Then
                    dgrdPayment.Columns("DDCHEQ_NO").HeaderText = "EFT No. "
                    dgrdPayment.Columns("DDCHEQ_NO").Width = 70
                    dgrdPayment.Columns("DDCHEQ_DATE").HeaderText = "EFT Date"
                    dgrdPayment.Columns("DDCHEQ_DATE").Width = 70
                    dgrdPayment.Columns("DDCHEQ_DATE").DefaultCellStyle.Format = "dd/MM/yyyy"

                Else
                    dgrdPayment.Columns("DDCHEQ_NO").HeaderText = "DD Cheq. No"
                    dgrdPayment.Columns("DDCHEQ_NO").Width = 70
                    dgrdPayment.Columns("DDCHEQ_DATE").HeaderText = "DD Cheq.Date"
                    dgrdPayment.Columns("DDCHEQ_DATE").Width = 70
                    dgrdPayment.Columns("DDCHEQ_DATE").DefaultCellStyle.Format = "dd/MM/yyyy"

                End If
                dgrdPayment.AllowUserToAddRows = False
                dgrdPayment.AllowUserToDeleteRows = False
            Else
                MsgBox("Data not available for selected Suppiler", MsgBoxStyle.Information, "Message")
                CmdCancel_Click(sender, e)
                Exit Sub

            End If
            ' The age is counted in days from inv_date to the chosen payment date. Example: an
            ' invoice dated 1 Jan with payment on 1 Aug is 212 days old. That exceeds 180, so the
            ' row turns light blue and its invoice number wheat. An invoice of exactly 180 days is
            ' not highlighted.
            For i As Integer = 0 To dgrdPayment.RowCount - 1 Step 1
                intDateDiff = DateDiff(DateInterval.Day, CDate(dgrdPayment.Rows(i).Cells("inv_date").Value), dtPaymentDate.Value)
                If intDateDiff > 180 Then
                    dgrdPayment.Rows(i).DefaultCellStyle.BackColor = Color.LightSkyBlue
                    dgrdPayment.Rows(i).Cells("inv_no").Style.BackColor = Color.Wheat
                End If
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds the empty header table whose columns CmdSave_Click fills in ADD mode. The column
    ''' names must match what the save service reads, since the whole DataSet is sent as is.
    ''' </summary>
    Private Sub GetHeader()
        Dim dtDetails As New DataTable
        With dtDetails.Columns
            .Add("Pay_ID", Type.GetType("System.String"))
            .Add("ACC_ID", Type.GetType("System.String"))
            .Add("Payment_DATE", Type.GetType("System.DateTime"))
            .Add("Credit_Period", Type.GetType("System.String"))
            .Add("TotalBDS_Amt", Type.GetType("System.Double"))
            .Add("TotalInt_Amt", Type.GetType("System.Double"))
            .Add("TotalST_Amt", Type.GetType("System.Double"))
            .Add("TotalBDSPayable_Amt", Type.GetType("System.Double"))
            .Add("TotalTDS_Amt", Type.GetType("System.Double"))
            .Add("TotalNet_Amt", Type.GetType("System.Double"))
            .Add("TotalOS_Amt", Type.GetType("System.Double"))
            .Add("TotalVAT_Amt", Type.GetType("System.Double"))
            .Add("TotalAdvance_Amt", Type.GetType("System.Double"))
            .Add("TotalCashDisc", Type.GetType("System.Double"))
            .Add("TotalOSReimb_Amt", Type.GetType("System.Double"))
        End With
        dtDetails.TableName = "Header"
        dstdetails.Tables.Add(dtDetails)
    End Sub

    ''' <summary>
    ''' Builds an empty "Payment" table with the same invoice columns SetGrid formats. It exists
    ''' only so the grid can be bound and formatted before any data is viewed.
    ''' </summary>
    Private Sub GetDetails()
        Dim dtDetails As New DataTable
        With dtDetails.Columns
            .Add("Chk", Type.GetType("System.Boolean"))
            .Add("Doc_Id", Type.GetType("System.String"))
            .Add("CommissionLinkDtls_id", Type.GetType("System.String"))
            .Add("Orderbdsdetails_id", Type.GetType("System.String"))
            .Add("inv_no", Type.GetType("System.String"))
            ' Dates here are strings. CellEndEdit and the view routine turn them into dates with
            ' CDate, so they must parse under the current culture.
            .Add("inv_date", Type.GetType("System.String"))
            .Add("lr_dt", Type.GetType("System.String"))
            .Add("prod_id", Type.GetType("System.String"))
            .Add("prod_code", Type.GetType("System.String"))
            .Add("prod_name", Type.GetType("System.String"))
            .Add("Allocated_Qty", Type.GetType("System.Double"))
            .Add("rate", Type.GetType("System.Double"))
            .Add("value", Type.GetType("System.Double"))
            .Add("PaymentComm", Type.GetType("System.Double"))
            .Add("Payment_AMT", Type.GetType("System.Double"))
            .Add("Net_Amt", Type.GetType("System.Double"))
            .Add("Recevied_Amt", Type.GetType("System.Double"))
            .Add("PAYRECD_DATE", Type.GetType("System.String"))
            .Add("NO_OF_DAYS", Type.GetType("System.String"))
            .Add("Credit_Period", Type.GetType("System.String"))
            .Add("INTEREST_DAYS", Type.GetType("System.String"))
            .Add("INTEREST_AMT", Type.GetType("System.String"))
            .Add("Advance_Amt", Type.GetType("System.Double"))
            .Add("Cash_Disc", Type.GetType("System.Double"))
            .Add("TDS", Type.GetType("System.Double"))
            .Add("TDS_AMT", Type.GetType("System.Double"))
            .Add("ServiceTax", Type.GetType("System.Double"))
            .Add("ST_AMT", Type.GetType("System.Double"))
            .Add("Interest", Type.GetType("System.Double"))
            .Add("IS_RTGS", Type.GetType("System.String"))
            .Add("OS_Amt", Type.GetType("System.Double"))
            .Add("IS_DEDCUTVAT", Type.GetType("System.Boolean"))
            .Add("Vat_Amt", Type.GetType("System.Double"))
            .Add("IS_OS", Type.GetType("System.String"))
            .Add("IS_VAT", Type.GetType("System.String"))
            .Add("OSDeductAmt", Type.GetType("System.Double"))
            .Add("VatDeductAmt", Type.GetType("System.Double"))
        End With
        dtDetails.TableName = "Payment"
        dstdetails.Tables.Add(dtDetails)
    End Sub

    ''' <summary>
    ''' Applies headings, widths, alignment and read-only flags to the invoice grid. It must run
    ''' after every rebind, because a new DataSource creates fresh columns. Every column named here
    ''' must exist in the bound table, or the indexer throws and the caller's Catch reports it.
    ''' Hidden columns such as TDS, ServiceTax, Interest and the deduct amounts stay in the table as
    ''' inputs to the calculations.
    ''' </summary>
    Private Sub SetGrid()
        With dgrdPayment
            .Columns("Chk").HeaderText = "Select Invoice"
            .Columns("Chk").Width = 50

            .Columns("Doc_Id").Visible = False
            .Columns("CommissionLinkDtls_id").Visible = False
            .Columns("Orderbdsdetails_id").Visible = False

            .Columns("inv_no").HeaderText = "Invoice No."
            .Columns("inv_no").ReadOnly = True
            .Columns("inv_no").Width = 70

            .Columns("inv_date").HeaderText = "Invoice Date"
            .Columns("inv_date").ReadOnly = True
            .Columns("inv_date").Width = 70

            .Columns("lr_dt").HeaderText = "LR Date"
            .Columns("lr_dt").ReadOnly = True
            .Columns("lr_dt").Width = 90

            .Columns("prod_id").Visible = False

            .Columns("prod_code").HeaderText = "Product Code"
            .Columns("prod_code").ReadOnly = True
            .Columns("prod_code").Width = 70

            .Columns("prod_name").HeaderText = "Product Name"
            .Columns("prod_name").ReadOnly = True
            .Columns("prod_name").Width = 170

            .Columns("Allocated_Qty").HeaderText = "Qty"
            .Columns("Allocated_Qty").ReadOnly = True
            .Columns("Allocated_Qty").Width = 70
            .Columns("Allocated_Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("rate").HeaderText = "Rate"
            .Columns("rate").ReadOnly = True
            .Columns("rate").Width = 70
            .Columns("rate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("value").HeaderText = "Value"
            .Columns("value").ReadOnly = True
            .Columns("value").Width = 70
            .Columns("value").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("PaymentComm").HeaderText = "Payment %"
            .Columns("PaymentComm").ReadOnly = True
            .Columns("PaymentComm").Width = 70
            .Columns("PaymentComm").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("Payment_AMT").HeaderText = "Payment Amt"
            .Columns("Payment_AMT").ReadOnly = True
            .Columns("Payment_AMT").Width = 70
            .Columns("Payment_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Columns("Net_Amt").HeaderText = "Invoice Amt"
            .Columns("Net_Amt").Width = 70
            .Columns("Net_Amt").ReadOnly = True
            .Columns("Net_Amt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("Recevied_Amt").HeaderText = "Recevied Amt"
            .Columns("Recevied_Amt").ReadOnly = True
            .Columns("Recevied_Amt").Width = 70
            .Columns("Recevied_Amt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' PAYRECD_DATE is left editable. The user enters the date payment was received, and
            ' that drives the interest calculation in CellEndEdit.
            .Columns("PAYRECD_DATE").HeaderText = "Pay Rec.Date"
            .Columns("PAYRECD_DATE").Width = 70
            .Columns("PAYRECD_DATE").DefaultCellStyle.Format = "dd/MM/yyyy"

            .Columns("NO_OF_DAYS").HeaderText = "No of Days"
            .Columns("NO_OF_DAYS").ReadOnly = True
            .Columns("NO_OF_DAYS").Width = 50
            .Columns("NO_OF_DAYS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("Credit_Period").HeaderText = "Credit Days"
            .Columns("Credit_Period").ReadOnly = True
            .Columns("Credit_Period").Width = 50
            .Columns("Credit_Period").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Columns("INTEREST_DAYS").HeaderText = "Interest Days"
            .Columns("INTEREST_DAYS").ReadOnly = True
            .Columns("INTEREST_DAYS").Width = 50
            .Columns("INTEREST_DAYS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' INTEREST_AMT is also editable. A hand-entered value is kept, because CellEndEdit
            ' skips recomputing interest when that column was the one edited.
            .Columns("INTEREST_AMT").HeaderText = "Interest Amt"
            .Columns("INTEREST_AMT").Width = 70
            .Columns("INTEREST_AMT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("Advance_Amt").HeaderText = "Advacnce Amt"
            .Columns("Advance_Amt").ReadOnly = True
            .Columns("Advance_Amt").Width = 70
            .Columns("Advance_Amt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            .Columns("Cash_Disc").HeaderText = "Cash Disc"
            .Columns("Cash_Disc").ReadOnly = True
            .Columns("Cash_Disc").Width = 70
            .Columns("Cash_Disc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("OS_Amt").HeaderText = "Outstanding Amt"
            .Columns("OS_Amt").ReadOnly = True
            .Columns("OS_Amt").Width = 70
            .Columns("OS_Amt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IS_DEDCUTVAT").Visible = False
            .Columns("Vat_Amt").Visible = False
            .Columns("TDS").Visible = False
            .Columns("IS_OS").Visible = False
            .Columns("IS_VAT").Visible = False


            .Columns("TDS_AMT").Visible = False
            .Columns("ServiceTax").Visible = False
            .Columns("ST_AMT").Visible = False
            .Columns("Interest").Visible = False
            .Columns("IS_RTGS").Visible = False
            .Columns("OSDeductAmt").Visible = False
            .Columns("VatDeductAmt").Visible = False

        End With
    End Sub

#End Region

    ''' <summary>
    ''' Returns the form to its idle state. The agent, date, total boxes and both grids are cleared,
    ''' and the rows of the working Header and Payment tables are emptied. The deduction and
    ''' reimbursement buttons become usable again. CmdAdd_Click and CmdSave_Click both call it, so
    ''' anything reset here is also reset before every new entry and after every save.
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
            dtPaymentDate.Enabled = True
            cmdView.Enabled = True
            cmbPartyName.Focus()
            cmbPartyName.SelectedIndex = -1
            dtPaymentDate.Value = gStrLoginDate
            txtOSAmt.Text = ""
            txtBDSAmt.Text = ""
            TxtBDSPayAmt.Text = ""
            txtTDSAmt.Text = ""
            txtNetAmt.Text = ""
            TxtSTAmt.Text = ""
            TxtIntAmt.Text = ""
            txtOSReimburse.Text = ""
            txtAdvanceAmt.Text = ""
            txtCreditPeriod.Text = ""
            txtInformation.Text = "Payment"
            ' Mono's grid keeps its scroll to the current cell when unbound and then throws while
            ' painting: the first cell made current scrolls it back.
            If dgrdPayment.RowCount > 0 Then dgrdPayment.CurrentCell = dgrdPayment(0, 0)
            dgrdPayment.DataSource = Nothing
            dgrdPaymentDetails.DataSource = Nothing
            ' The rows are cleared but the tables are kept, so the ADD branch of the next save
            ' still finds a "Header" table to add a row to.
            dstdetails.Tables("Header").Rows.Clear()
            dstdetails.Tables("Payment").Rows.Clear()

            cmdVATDeduction.Enabled = True
            cmdOSDeduction.Enabled = True
            ' These zero the totals held on FrmOSVATDetails and this form's own TotalOSAmt and
            ' TotalVatAmt fields, and start a fresh set of reimbursement picks.
            FrmOSVATDetails.TotalOSAmt = 0
            FrmOSVATDetails.TotalVatAmt = 0
            TotalOSAmt = 0
            TotalVatAmt = 0
            dsReimbursement = New DataSet
            cmdOSDeduction.Enabled = True
            cmdVATDeduction.Enabled = True
            cmdVatReimbursment.Enabled = True
            cmdOSReimbursment.Enabled = True
            grpOSDeduct.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#Region "CmdAdd Click"

    ''' <summary>
    ''' Starts a new payment. The mode is set before the reset, the form is cleared through
    ''' CmdCancel_Click, and then only Save and View stay available, so the user must view an
    ''' agent's invoices before saving.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            If Not mblnCanAdd Or Not CmdAdd.Enabled Then Exit Sub


            _StrMode = "ADD"

            Call CmdCancel_Click(sender, e)

            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdFind.Enabled = False
            cmdView.Enabled = True
            cmbPartyName.Enabled = True
            txtInformation.Text = "Add new Commission for Payment "

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "ValidateEntry"

    ''' <summary>
    ''' Returns True only when an agent is chosen and at least one row is ticked. Every ticked row
    ''' must also have a cheque number, a cheque date and a payment-received date. It stops at the
    ''' first failure with a message. Unexpected errors are rethrown as ApplicationException
    ''' carrying the failing method's name, and CmdSave_Click's Catch shows them.
    ''' </summary>
    Public Function ValidateEntry() As Boolean
        Dim dgrdRow As DataGridViewRow
        Dim blnSelectcheck As Boolean
        Try
            ValidateEntry = False
            If Trim(cmbPartyName.Text) = "" Then
                MsgBox("Select Party Name ", MsgBoxStyle.Information, "Message")
                cmbPartyName.Focus()
                Exit Function
            End If
            For Each dgrdRow In dgrdPayment.Rows
                ' The Boolean cell value is compared with the string "True" through VB late
                ' binding, so only ticked rows match.
                If dgrdRow.Cells("chk").Value = "True" Then
                    blnSelectcheck = True
                    blnOSDedchk = True
                    Exit For
                End If
            Next
            If blnSelectcheck = False Then
                MsgBox("Please Select atleast one Invoice for payment", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            For i As Integer = 0 To dgrdPayment.RowCount - 1
                With dgrdPayment.Rows(i)
                    If .Cells("Chk").Value = "True" Then
                        ' This reads the DDCHEQ_NO and DDCHEQ_DATE columns, which exist only in
                        ' tables from the payment service. Those are the tables bound after View
                        ' or a list double-click.
                        If .Cells("DDCHEQ_NO").Value.ToString = "" Then
                            MsgBox("DD Cheque No should not be balank.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                        If IsDBNull(.Cells("DDCHEQ_DATE").Value) Then
                            MsgBox("DD Cheque Date should not be balank.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                        If IsDBNull(.Cells("PAYRECD_DATE").Value) Then

                            MsgBox("Payment Receved Date should not be balank.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If

                    End If
                End With
            Next
            ValidateEntry = True

        Catch ex As Exception
            Me.txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & _
                                            ":" & ex.TargetSite.Name)
        End Try
    End Function

#End Region

#Region "Calculate No of Days"
    ''' <summary>
    ''' Recomputes one row after any cell edit. Outside EDIT mode, and when the edited cell is not
    ''' the interest column, the interest is rebuilt from the dates. In every case TDS_AMT is
    ''' recomputed from the row's payment and interest amounts. If the row is ticked, or its tick was
    ''' the cell edited (so an untick drops it too), the screen totals are refreshed through GetAmount.
    ''' </summary>
    Private Sub dgrdPayment_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdPayment.CellEndEdit
        Try
            Dim dgRow As DataGridViewRow
            Dim intNoofDays As Integer
            Dim intInterestDate As Integer
            blnOSDeduct = False
            blnVATDeduct = False
            dgRow = dgrdPayment.CurrentRow
            If e.ColumnIndex <> dgrdPayment.Columns("INTEREST_AMT").Index And _StrMode <> "EDIT" Then

                If Not IsDBNull(dgRow.Cells("PAYRECD_DATE").Value) Then
                    ' Days run from the LR date to the payment-received date, less the row's
                    ' credit period. Example: LR date 1 Jan and payment received 20 Feb give 50
                    ' days. With a credit period of 30, that leaves 20 interest days.
                    intNoofDays = DateDiff(DateInterval.Day, CDate(dgRow.Cells("LR_DT").Value), CDate(dgRow.Cells("PAYRECD_DATE").Value))
                    intInterestDate = intNoofDays - (Val(dgRow.Cells("Credit_Period").Value))

                    dgRow.Cells("NO_Of_DAYS").Value = intNoofDays
                    dgRow.Cells("Interest_Days").Value = intInterestDate

                    If dgRow.Cells("Interest_Days").Value > 0 Then
                        ' The calculation runs in this order. Net_Amt times the Interest rate over
                        ' 100, then multiplied by the interest days, then divided by 365. Example:
                        ' 10000 × 18 / 100 = 1800, then 1800 × 20 = 36000, then 36000 / 365 ≈ 98.63.
                        dgRow.Cells("Interest_Amt").Value = ((dgRow.Cells("Net_Amt").Value * Val(dgRow.Cells("Interest").Value)) / 100) * intInterestDate / 365

                    ElseIf dgRow.Cells("Chk").Value = "True" Then
                        dgRow.Cells("Interest_Amt").Value = 0
                    End If

                    ' TDS is applied to the payment net of interest. Example: Payment_AMT 1000,
                    ' interest 50 and TDS 10 give (1000 − 50) × 10 / 100 = 95.
                    dgRow.Cells("TDS_AMT").Value = ((Val(dgRow.Cells("Payment_AMT").Value) - Val(dgRow.Cells("Interest_Amt").Value)) * (Val(dgRow.Cells("TDS").Value) / 100))

                Else
                    ' With no payment-received date there are no interest days, so interest is
                    ' zero and TDS falls on the full payment amount.
                    dgRow.Cells("Interest_Amt").Value = 0
                    dgRow.Cells("TDS_AMT").Value = ((Val(dgRow.Cells("Payment_AMT").Value) - Val(dgRow.Cells("Interest_Amt").Value)) * (Val(dgRow.Cells("TDS").Value) / 100))
                End If
            Else
                dgRow.Cells("TDS_AMT").Value = ((Val(dgRow.Cells("Payment_AMT").Value) - Val(dgRow.Cells("Interest_Amt").Value)) * (Val(dgRow.Cells("TDS").Value) / 100))
            End If
            If e.ColumnIndex = dgrdPayment.Columns("Chk").Index OrElse dgrdPayment.CurrentRow.Cells("CHK").Value = True Then
                Call GetAmount()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Amount Calculateion"
    ''' <summary>
    ''' Sums the ticked rows and rewrites every total box. Later boxes are computed from the text of
    ''' earlier ones, so the order of assignments matters. The service-tax and TDS percentages come
    ''' from the last ticked row visited. Empty boxes read as 0 through Val.
    ''' </summary>
    Private Sub GetAmount()
        Dim dblBDSAmt As Double
        Dim dblTDS As Double
        Dim dblNetAmt As Double
        Dim dblSTAmt As Double
        Dim dblService As Double
        Dim dblIntAmt As Double
        Dim dblTDSAmt As Double
        Dim dlbOSAmt As Double
        Dim dblAdvanceAmt As Double
        Dim dblCashDiscAmt As Double
        Dim dblOSReimburseAmt As Double
        Dim txtStatus As Boolean = True
        Dim blnVatDedRev As Boolean = True

        ' dgrdStatus is filled from the same row's DOC_ID, so the Contains check matches that row.
        ' txtStatus and blnVatDedRev make the VAT and OS amounts count only from the first ticked
        ' row that has a non-zero value.
        Dim dgrdStatus As String
        For Each dgrdRow As DataGridViewRow In dgrdPayment.Rows
            If dgrdRow.Cells("CHK").Value = True Then
                dblService = Val(dgrdRow.Cells("ServiceTax").Value)
                dblTDS = Val(dgrdRow.Cells("TDS").Value)
                dgrdStatus = dgrdRow.Cells("DOC_ID").Value

                dblBDSAmt = Val(dblBDSAmt) + Val(dgrdRow.Cells("PAYMENT_AMT").Value)
                dblTDSAmt = Val(dblTDSAmt) + Val(dgrdRow.Cells("TDS_AMT").Value)
                dblNetAmt = Val(dblNetAmt) + Val(dgrdRow.Cells("VALUE").Value)
                dblOSReimburseAmt = Val(dblOSReimburseAmt) + Val(dgrdRow.Cells("ST_AMT").Value)
                dblIntAmt = Val(dblIntAmt) + Val(dgrdRow.Cells("Interest_Amt").Value)
                dblAdvanceAmt = Val(dblAdvanceAmt) + Val(dgrdRow.Cells("Advance_Amt").Value)
                dblCashDiscAmt = Val(dblCashDiscAmt) + Val(dgrdRow.Cells("Cash_Disc").Value)
                If dgrdStatus.Contains(dgrdRow.Cells("DOC_ID").Value) Then
                    If dgrdRow.Cells("IS_DEDCUTVAT").Value = True Then

                        If txtStatus And (dgrdRow.Cells("VAT_AMT").Value <> 0) Then
                            dblSTAmt = Val(dblSTAmt) + Val(dgrdRow.Cells("VAT_AMT").Value)
                            txtStatus = False
                        End If

                    End If
                    If blnVatDedRev And (dgrdRow.Cells("OS_AMT").Value <> 0) Then
                        dlbOSAmt = Val(dlbOSAmt) + Val(dgrdRow.Cells("OS_AMT").Value)
                        blnVatDedRev = False

                    End If
                End If
            End If
        Next
        txtBDSAmt.Text = Val(dblBDSAmt)
        TxtIntAmt.Text = Math.Round(Val(dblIntAmt), 2)
        TxtCashDisc.Text = Math.Round(Val(dblCashDiscAmt), 2)
        ' Both GST and TDS are applied to the same base: BDS + cash discount + OS reimbursement −
        ' OS amount − interest. Example: BDS 1000, OS 100, interest 50 and no discount or
        ' reimbursement give a base of 850. At 18% GST that is 153, and at 10% TDS it is 85.
        TxtSTAmt.Text = Math.Round(((Val(txtBDSAmt.Text) + Val(TxtCashDisc.Text) + Val(txtOSReimburse.Text) - Val(txtOSAmt.Text)) - Val(TxtIntAmt.Text)) * dblService / 100, 2)
        TxtBDSPayAmt.Text = Val(txtBDSAmt.Text) + Val(TxtSTAmt.Text)
        txtTDSAmt.Text = Math.Round(((Val(txtBDSAmt.Text) + Val(TxtCashDisc.Text) + Val(txtOSReimburse.Text) - Val(txtOSAmt.Text)) - Val(TxtIntAmt.Text)) * dblTDS / 100, 2)
        txtAdvanceAmt.Text = Val(dblAdvanceAmt)
        ' Net = BDS − interest − OS + OS reimbursement + cash discount + advance + GST − TDS.
        ' Continuing the example with no advance: 1000 − 50 − 100 + 153 − 85 = 918. Math.Round
        ' uses banker's rounding at the midpoint.
        txtNetAmt.Text = Math.Round(Val(txtBDSAmt.Text) - Val(TxtIntAmt.Text) - Val(txtOSAmt.Text) + Val(txtOSReimburse.Text) + _
                                    Val(TxtCashDisc.Text) + Val(txtAdvanceAmt.Text) + Val(TxtSTAmt.Text) - Val(txtTDSAmt.Text), 2)

    End Sub

#End Region

#Region "Cancel Commission Combo "
    ''' <summary>
    ''' When the agent combo loses focus, that agent's credit period is fetched and shown. The box is
    ''' cleared first, so an error or an empty result leaves it empty; an error is shown in the
    ''' status box.
    ''' </summary>
    Private Sub cmbPartyName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbPartyName.Validating
        Try
            Dim objWscmp As New BusServices.WsPayment.WsPayment
            Dim dstcredit As New DataSet
            txtCreditPeriod.Text = ""
            dstcredit = objWscmp.GetCreditPeriod(cmbPartyName.SelectedValue)
            If dstcredit.Tables("Commission").Rows.Count > 0 Then
                With dstcredit.Tables("Commission").Rows(0)
                    txtCreditPeriod.Text = .Item("Credit_Period")
                End With
            End If

        Catch exp As Exception
            txtInformation.Text = "ERROR Occured : " & exp.Message
        End Try
    End Sub
#End Region

#Region "CmdSave Click"

    ''' <summary>
    ''' Asks Yes/No/Cancel. Cancel resets the form and No leaves everything as it is. Yes validates,
    ''' then sends the service three things: the working DataSet reduced to ticked rows, the
    ''' reimbursement picks, and any OS deduction documents. The service returns a message; text
    ''' starting with "ERR" is shown as an error. Either way the form is reset afterward.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try

            Dim dttCheck As DataTable
            Dim dttDetailed As DataTable
            Dim dttOSVAT As DataTable
            Dim stMesStore As String
            Dim strScheme As String

            If (Not mblnCanSave) Or (Not CmdSave.Enabled) Then Exit Sub

            Me.Cursor = Cursors.AppStarting
            dttOSVAT = New DataTable
            dttCheck = New DataTable
            Dim objWsPayment As New BusServices.WsPayment.WsPayment
            dttDetailed = New DataTable
            Dim dstPayment As New DataSet
            strScheme = ""
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, "Message")
                Case MsgBoxResult.Cancel
                    CmdCancel.PerformClick()
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateEntry() Then Exit Sub
                    txtInformation.Text = "Saving Information"

                    ' The grid's table is copied and filtered on CHK, so only ticked rows go to
                    ' the service. ToTable keeps the source table name, which lets the filtered
                    ' copy take the "Payment" slot. The old table must be removed first, because a
                    ' DataSet rejects two tables with the same name.
                    Me.BindingContext(dgrdPayment.DataSource).EndCurrentEdit() ' Mono keeps the grid's current row in edit when the grid loses focus; the copy reads the table
                    dttCheck = CType(dgrdPayment.DataSource, DataTable).Copy()
                    dttCheck.DefaultView.RowFilter = "CHK = TRUE"
                    dttDetailed = dttCheck.DefaultView.ToTable().Copy()
                    If dstdetails.Tables.Contains("Payment") Then
                        dstdetails.Tables.Remove("Payment")
                    End If
                    dstdetails.Tables.Add(dttDetailed)
                    ' The whole OS deduction grid is sent, ticked or not, and only when it has
                    ' rows. If the user never opened it, the third DataSet is empty.
                    If dgrdOSDeduction.RowCount > 0 Then
                        Me.BindingContext(dgrdOSDeduction.DataSource).EndCurrentEdit() ' as above
                        dttOSVAT = CType(dgrdOSDeduction.DataSource, DataTable).Copy()
                        dstPayment.Tables.Add(dttOSVAT)
                    End If
                    ' ADD builds a fresh header row from the form. Here TotalOS_Amt adds the VAT
                    ' dialog total. EDIT
                    ' changes only the amount columns of the loaded header row and keeps its
                    ' account, date and credit period. It also writes the box values without those
                    ' dialog totals.
                    If _StrMode = "ADD" Then
                        Dim drHead As DataRow = dstdetails.Tables("Header").NewRow()
                        drHead("ACC_ID") = cmbPartyName.SelectedValue
                        drHead("Payment_Date") = dtPaymentDate.Value
                        drHead("Credit_Period") = Val(txtCreditPeriod.Text)
                        drHead("TotalBDS_Amt") = Val(txtBDSAmt.Text)
                        drHead("TotalInt_Amt") = Val(TxtIntAmt.Text)
                        drHead("TotalST_Amt") = Val(TxtSTAmt.Text)
                        drHead("TotalBDSPayable_Amt") = Val(TxtBDSPayAmt.Text)
                        drHead("TotalTDS_Amt") = Val(txtTDSAmt.Text)
                        drHead("TotalNet_Amt") = Val(txtNetAmt.Text)
                        drHead("TotalOS_Amt") = Val(txtOSAmt.Text) + Val(TotalVatAmt)
                        drHead("TotalVat_Amt") = 0
                        drHead("TotalAdvance_Amt") = Val(txtAdvanceAmt.Text)
                        drHead("TotalCashDisc") = Val(TxtCashDisc.Text)
                        drHead("TotalOSReimb_Amt") = Val(txtOSReimburse.Text)
                        dstdetails.Tables("Header").Rows.Add(drHead)

                    Else
                        With dstdetails.Tables("Header").Rows(0)

                            .Item("TotalBDS_Amt") = Val(txtBDSAmt.Text)
                            .Item("TotalInt_Amt") = Val(TxtIntAmt.Text)
                            .Item("TotalST_Amt") = Val(TxtSTAmt.Text)
                            .Item("TotalBDSPayable_Amt") = Val(TxtBDSPayAmt.Text)
                            .Item("TotalTDS_Amt") = Val(txtTDSAmt.Text)
                            .Item("TotalNet_Amt") = Val(txtNetAmt.Text)
                            .Item("TotalOS_Amt") = Val(txtOSAmt.Text)
                            .Item("TotalVat_Amt") = 0
                            .Item("TotalAdvance_Amt") = Val(txtAdvanceAmt.Text)
                            .Item("TotalCashDisc") = Val(TxtCashDisc.Text)
                            .Item("TotalOSReimb_Amt") = Val(txtOSReimburse.Text)
                        End With
                    End If

                    stMesStore = objWsPayment.CmdSave_Click(dstdetails, dsReimbursement, dstPayment)

                    If Mid(stMesStore, 1, 3) = "ERR" Then
                        MsgBox(stMesStore, MsgBoxStyle.Critical, "Error Message")
                    Else
                        MsgBox(stMesStore, MsgBoxStyle.Information, "Message")
                    End If
                    ' The reset runs after both success and error messages, so a failed save
                    ' leaves nothing on screen to retry.
                    CmdCancel.PerformClick()
                    Me.Cursor = Cursors.Default
                    CmdEdit.Enabled = False
            End Select

        Catch exp As Exception
            txtInformation.Text = "ERROR Occured : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "CmdFind Click"
    ''' <summary>
    ''' Lists the saved payments for the selected agent on the List tab. Double-clicking a row there
    ''' loads it through dgrdPaymentDetails_DoubleClick. The row count is read from the first table,
    ''' while the grid binds the table named "Payment".
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Dim dstcomm As New DataSet
        Dim objWsPayment As New BusServices.WsPayment.WsPayment
        Me.Cursor = Cursors.AppStarting
        Try
            dstcomm = objWsPayment.CmdFind_Click(cmbPartyName.SelectedValue)
            If dstcomm.Tables(0).Rows.Count > 0 Then
                dgrdPaymentDetails.DataSource = dstcomm.Tables("Payment")
                With dgrdPaymentDetails
                    .Columns("ACC_ID").Visible = False
                    .Columns("ACC_NAME").HeaderText = "Party Name"
                    .Columns("ACC_NAME").ReadOnly = True
                    .Columns("ACC_NAME").Width = 250

                    .Columns("Payment_DATE").HeaderText = "Payment Date"
                    .Columns("Payment_DATE").ReadOnly = True
                    .Columns("Payment_DATE").Width = 100

                    .Columns("Credit_Period").HeaderText = "Credit Days"
                    .Columns("Credit_Period").ReadOnly = True
                    .Columns("Credit_Period").Width = 100

                    .Columns("Pay_ID").HeaderText = "Payment No"
                    .Columns("Pay_ID").ReadOnly = True
                    .Columns("Pay_ID").Width = 50

                End With
                dgrdPaymentDetails.AllowUserToAddRows = False
                txtInformation.Text = "Find"

                dgrdPaymentDetails.Visible = True
                TabPayment.SelectedTab = tpPaymentlist
            Else
                MsgBox("Record Not Found...", MsgBoxStyle.Information)
            End If
        Catch exp As Exception
            txtInformation.Text = "ERROR Occured : " & exp.Message
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Double Click "
    ''' <summary>
    ''' Loads one saved payment by account and payment id, and replaces the form's working DataSet
    ''' with the result. The screen then shows read-only data until Edit is pressed. The agent and
    ''' View are locked so the loaded invoices cannot be swapped.
    ''' </summary>
    Private Sub dgrdPaymentDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdPaymentDetails.DoubleClick
        Try
            Dim objWspayment As New BusServices.WsPayment.WsPayment
            With dgrdPaymentDetails.CurrentRow
                dstdetails = objWspayment.GetPaymentDetails(.Cells("ACC_ID").Value.ToString, .Cells("Pay_ID").Value)
            End With
            Call ListData(dstdetails)

            CmdEdit.Enabled = mblnCanEdit
            CmdDelete.Enabled = mblnCanDelete
            CmdAdd.Enabled = mblnCanAdd
            cmbPartyName.Enabled = False
            cmdView.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = False

            ' Edit follows the rights, as set above.
            CmdEdit.Enabled = mblnCanEdit
            TabPayment.SelectedTab = tpPayment
            txtInformation.Text = "View Payment Details"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the header totals into the boxes and binds the saved invoice lines. The Header table
    ''' from the service must have at least one row and the columns named here, or the Catch shows
    ''' the error. The grid is made read-only until CmdEdit_Click opens selected columns.
    ''' </summary>
    Private Sub ListData(ByVal dstdetails As DataSet)
        Try
            ' The dstdetails parameter shadows the form field. The caller passes the field itself,
            ' so both refer to the same DataSet.
            With dstdetails.Tables("Header").Rows(0)
                ' These two boxes rerun GetAmount over the grid, not yet bound: set first, the saved totals below stand.
                txtOSAmt.Text = .Item("TotalOS_Amt")
                txtOSReimburse.Text = .Item("TotalOSReimb_Amt")
                cmbPartyName.Text = .Item("ACC_NAME")
                dtPaymentDate.Value = CDate(.Item("Payment_DATE"))
                txtBDSAmt.Text = .Item("TotalBDS_Amt")
                txtTDSAmt.Text = .Item("TotalTDS_Amt")
                txtNetAmt.Text = .Item("TotalNet_Amt")
                TxtSTAmt.Text = .Item("TotalST_AMT")
                TxtIntAmt.Text = .Item("TotalInt_Amt")
                TxtBDSPayAmt.Text = .Item("TotalBDSPayable_Amt")
                txtCreditPeriod.Text = .Item("Credit_Period")
                txtAdvanceAmt.Text = .Item("TotalAdvance_Amt")
                TxtCashDisc.Text = .Item("TotalCashDisc")
                TxtPaymentId.Text = .Item("Pay_Id")
            End With

            dgrdPayment.DataSource = dstdetails.Tables("Payment")
            dgrdPayment.AllowUserToAddRows = False
            dgrdPayment.AllowUserToDeleteRows = True
            dgrdPayment.AllowUserToResizeRows = False
            dgrdPayment.ReadOnly = True
            Call SetGrid()
            dgrdPayment.Refresh()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Validate"

    Private Sub dgrdPayment_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgrdPayment.CellValidating
    End Sub

#End Region

#Region "dgrdPayment_DataError"

    ''' <summary>
    ''' Handles bad input in the two date columns. It warns once and puts the cursor back on the
    ''' offending cell, instead of letting the grid raise its default error dialog. Errors in other
    ''' columns fall through with no message.
    ''' </summary>
    Private Sub dgrdPayment_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdPayment.DataError
        If e.ColumnIndex = dgrdPayment.Columns("PAYRECD_DATE").Index Then
            If Not IsDate(dgrdPayment.Rows(e.RowIndex).Cells("PAYRECD_DATE").Value) Or _
                   IsDBNull(dgrdPayment.Rows(e.RowIndex).Cells("PAYRECD_DATE").Value) Then
                MsgBox("Enter Proper Payment Recevied Date", MsgBoxStyle.Information, "Message")
                dgrdPayment.CurrentCell = dgrdPayment("PAYRECD_DATE", e.RowIndex)
            End If
        ElseIf e.ColumnIndex = dgrdPayment.Columns("DDCHEQ_DATE").Index Then
            If Not IsDate(dgrdPayment.Rows(e.RowIndex).Cells("DDCHEQ_DATE").Value) Or _
                             IsDBNull(dgrdPayment.Rows(e.RowIndex).Cells("DDCHEQ_DATE").Value) Then
                MsgBox("Enter Proper DD Cheque Date", MsgBoxStyle.Information, "Message")
                dgrdPayment.CurrentCell = dgrdPayment("DDCHEQ_DATE", e.RowIndex)
            End If
        End If
    End Sub

#End Region

#Region "OS Deduction"

    ''' <summary>
    ''' Shows the panel of OS documents for the agent so the user can tick which ones to deduct. The
    ''' button is disabled until the next reset, so the document list is fetched only once per
    ''' entry. The count label is refreshed at once by calling the cell-edit handler directly; that
    ''' handler does not use its event argument.
    ''' </summary>
    Private Sub cmdOSDeduction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOSDeduction.Click
        Dim objWspayment As New BusServices.WsPayment.WsPayment
        Try

            grpOSDeduct.Visible = True
            Dim dstCheck As New DataSet
            dstCheck = objWspayment.GetOSDeductionDocument(cmbPartyName.SelectedValue)
            If dstCheck.Tables("OSDocument").Rows.Count > 0 Then
                dgrdOSDeduction.DataSource = dstCheck.Tables("OSDocument")
                With dgrdOSDeduction
                    .Columns("CHK").HeaderText = "Select Invoice"
                    .Columns("CHK").ReadOnly = False
                    .Columns("CHK").Width = 50

                    .Columns("DOC_ID").Visible = False
                    .Columns("USER_DOC_NO").HeaderText = "Invoice No"
                    .Columns("USER_DOC_NO").ReadOnly = True
                    .Columns("USER_DOC_NO").Width = 100

                    .Columns("DOC_DATE").HeaderText = "Invoice Date"
                    .Columns("DOC_DATE").ReadOnly = True
                    .Columns("DOC_DATE").Width = 100

                    .Columns("OSVAT_AMOUNT").HeaderText = "OS Amount"
                    .Columns("OSVAT_AMOUNT").ReadOnly = True
                    .Columns("OSVAT_AMOUNT").Width = 70
                End With
            End If
            dgrdOSDeduction.AllowUserToDeleteRows = False
            dgrdOSDeduction.AllowUserToAddRows = False
            cmdOSDeduction.Enabled = False
            lblTotalCount.Text = "0.00"
            Call dgrdOSDeduction_CellEndEdit(dgrdOSDeduction, Nothing)
        Catch ex As Exception
            Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sums the deduct amounts of the ticked invoice rows. The VAT deduct amounts count only where
    ''' IS_DEDCUTVAT is set. One sum is written into the OS or the reimbursement box, chosen by the
    ''' flags. Writing a box fires its TextChanged handler, which reruns GetAmount. The
    ''' reimbursement value is then taken off the freshly computed net.
    ''' </summary>
    Private Sub GetOSVatAmount()
        Dim dblOSAmt As Double
        Dim dblVatAmt As Double
        For Each dgrdRow As DataGridViewRow In dgrdPayment.Rows
            If dgrdRow.Cells("CHK").Value = True Then
                If dgrdRow.Cells("IS_DEDCUTVAT").Value = True Then
                    dblVatAmt = Val(dblVatAmt) + Val(dgrdRow.Cells("Vatdeductamt").Value)
                End If
                dblOSAmt = Val(dblOSAmt) + Val(dgrdRow.Cells("osdeductamt").Value)
            End If
        Next
        If blnOSDeduct Then
            txtOSAmt.Text = Val(dblOSAmt)
        ElseIf blnVATDeduct Then
            txtOSReimburse.Text = Val(dblVatAmt)
        End If
        Dim dblNetAmt As Double
        dblNetAmt = Val(txtNetAmt.Text)
        txtNetAmt.Text = Math.Round(Val(dblNetAmt) - Val(txtOSReimburse.Text), 2)
        ' Val turns the rounded net back into a plain number string before it is shown.
        txtNetAmt.Text = Val(txtNetAmt.Text)
    End Sub

    ''' <summary>
    ''' Adds the VAT dialog total to the net shown on screen, on top of whatever GetAmount last
    ''' wrote. The OS dialog total already reaches the net through txtOSReimburse.
    ''' </summary>
    Private Sub GetOSVatReimbursmentAmount()
        Dim dblNetAmt As Double

        dblNetAmt = Val(txtNetAmt.Text)
        txtNetAmt.Text = Math.Round(Val(dblNetAmt) + Val(TotalVatAmt), 2)


    End Sub

    ''' <summary>
    ''' Copies each ticked row's VAT_AMT into its VAT deduct column, then recomputes through
    ''' GetOSVatAmount with the VAT flag set. The button stays disabled until the next reset or
    ''' View.
    ''' </summary>
    Private Sub cmdVATDeduction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVATDeduction.Click
        blnVATDeduct = True
        Dim objWspayment As New BusServices.WsPayment.WsPayment

        For i As Integer = 0 To dgrdPayment.RowCount - 1
            If dgrdPayment.Rows(i).Cells("CHK").Value = True Then
                dgrdPayment.Rows(i).Cells("Vatdeductamt").Value = dgrdPayment.Rows(i).Cells("VAT_AMT").Value
            End If
        Next
        Call GetOSVatAmount()
        cmdVATDeduction.Enabled = False
    End Sub
    ''' <summary>
    ''' Opens the reimbursement dialog in OS mode for the current agent and shares dsReimbursement
    ''' with it. After it closes, the dialog's total is kept if a pick was flagged or the total is
    ''' positive. Writing it to txtOSReimburse fires GetAmount, and the button is disabled so the
    ''' amount is not added twice.
    ''' </summary>
    Private Sub cmdOSReimbursment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOSReimbursment.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Dim objFrmOSVAT As New FrmOSVATDetails
            objFrmOSVAT.strAccId = cmbPartyName.SelectedValue
            objFrmOSVAT.txtCustName.Text = cmbPartyName.Text
            objFrmOSVAT.IS_OS = True
            objFrmOSVAT.dsReimbursement = dsReimbursement
            Me.Cursor = Cursors.Default
            objFrmOSVAT.ShowDialog()
            If FrmOSVATDetails.blnOSReimchk Or objFrmOSVAT.TotalOSAmt > 0 Then


                TotalOSAmt = objFrmOSVAT.TotalOSAmt
                txtOSReimburse.Text = TotalOSAmt

                cmdOSReimbursment.Enabled = False

            End If
            objFrmOSVAT.Dispose()
            objFrmOSVAT = Nothing

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same dialog in VAT mode. Its total is always taken, even if nothing was picked,
    ''' and is then added to the net through GetOSVatReimbursmentAmount. The button stays disabled
    ''' until the next reset.
    ''' </summary>
    Private Sub cmdVatReimbursment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVatReimbursment.Click
        Try
            Me.Cursor = Cursors.AppStarting
            Dim objFrmOSVAT As New FrmOSVATDetails

            objFrmOSVAT.strAccId = cmbPartyName.SelectedValue
            objFrmOSVAT.txtCustName.Text = cmbPartyName.Text
            objFrmOSVAT.IS_VAT = True
            objFrmOSVAT.dsReimbursement = dsReimbursement
            objFrmOSVAT.ShowDialog()
            TotalVatAmt = objFrmOSVAT.TotalVatAmt
            objFrmOSVAT.Dispose()
            objFrmOSVAT = Nothing

            cmdVatReimbursment.Enabled = False

            Call GetOSVatReimbursmentAmount()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Totals the ticked OS documents. The total is accepted only if it does not exceed the BDS
    ''' amount on screen. Example: documents of 300 and 400 against a BDS of 600 give 700, which is
    ''' rejected and the panel stays open. Accepting writes txtOSAmt, which fires GetAmount and
    ''' hides the panel.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Try
            Dim dblOSAmt As Double
            For Each dgrdRow As DataGridViewRow In dgrdOSDeduction.Rows
                If dgrdRow.Cells("CHK").Value = True Then
                    dblOSAmt = Val(dblOSAmt) + Val(dgrdRow.Cells("OSVAT_AMOUNT").Value)
                End If
            Next
            If dblOSAmt > Val(txtBDSAmt.Text) Then
                MsgBox("OS Deduction Amount Can't be greater than BDS Amount", MsgBoxStyle.Information, "Message")
                ' Re-enables the OS deduction button after a rejected total so the user can fetch
                ' and pick again.
                cmdOSDeduction.Enabled = True
                Exit Sub
            End If
            txtOSAmt.Text = Val(dblOSAmt)
            grpOSDeduct.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

#Region "Edit"
    ''' <summary>
    ''' Switches a loaded payment into EDIT mode. The grid is opened for editing, and then every
    ''' source and computed column is made read-only again. What stays editable is the tick box, the
    ''' entered dates and cheque fields, and the interest amount. Find stays disabled for the whole
    ''' edit.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim blnOpenedForm As Boolean
        blnOpenedForm = True
        Dim intCount As Integer
        Try
            Me.Cursor = Cursors.AppStarting
            _StrMode = "EDIT"

            txtInformation.Text = "Editing Order Entry"
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False

            ' blnOpenedForm is always True here, so Save follows mblnCanSave alone.
            CmdSave.Enabled = blnOpenedForm And mblnCanSave
            CmdFind.Enabled = blnOpenedForm And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False

            dgrdPayment.ReadOnly = False
            CmdFind.Enabled = False

            'While the Edit is on making all the previous columns read-only in the grid.
            Dim dgColumn As DataGridViewColumn
            Dim strColName As String
            For intCount = 0 To dgrdPayment.ColumnCount - 1 Step 1
                dgColumn = dgrdPayment.Columns.Item(intCount)
                strColName = dgColumn.Name.ToUpper
                Select Case strColName
                    Case "INV_NO", "INV_DATE", "LR_DT", "PROD_CODE", "PROD_NAME", "ALLOCATED_QTY", "RATE", "VALUE", "PAYMENTCOMM", _
                    "PAYMENT_AMT", "NET_AMT", "RECEVIED_AMT", "NO_OF_DAYS", "CREDIT_PERIOD", "INTEREST_DAYS", "ADVANCE_AMT", "CASH_DISC", "OS_AMT", "VAT_AMT"
                        dgColumn.ReadOnly = True
                End Select
            Next
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region "Cell End Edit "
    ''' <summary>
    ''' Shows the number of ticked OS documents, not their amount; the amount is totalled only in
    ''' CmdOk_Click. A tick is counted only once the cell edit ends.
    ''' </summary>
    Private Sub dgrdOSDeduction_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOSDeduction.CellEndEdit
        Dim blncount As Integer
        blncount = 0
        For Each dgrd As DataGridViewRow In dgrdOSDeduction.Rows
            If dgrd.Cells("chk").Value = "True" Then
                blncount = blncount + 1
            End If
        Next
        lblTotalCount.Text = blncount
    End Sub

#End Region

#Region "OS and Advance Amount Changed "
    ''' <summary>
    ''' Any change to the OS amount box, whether from CmdOk_Click or GetOSVatAmount, recomputes all
    ''' totals. GetAmount reads this box into the GST, TDS and net formulas.
    ''' </summary>
    Private Sub txtOSAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOSAmt.TextChanged
        Try
            Call GetAmount()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' The OS reimbursement box also feeds the GST, TDS and net formulas, so every change to it
    ''' recomputes the totals the same way.
    ''' </summary>
    Private Sub txtOSReimburse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOSReimburse.TextChanged
        Try
            Call GetAmount()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

End Class
