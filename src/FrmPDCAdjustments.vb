''' <summary>
''' Lists post-dated cheques dated within a chosen range, lets the user tick them and saves the
''' ticked rows as one batch with a pay-in slip number and date. Load reads three configuration
''' flags and the user's rights, builds the grid columns and fills the bank book and pay-in slip
''' combos. View fetches cheques from bsPDCAdjustments, narrows them with a DataView row filter,
''' adds order details from bsPDCMaster and writes every value, hidden keys included, into
''' FlxInvAdjst. Clicking the Y/N column ticks rows. Save then builds a DataSet with GetGridDataSet
''' followed by AddGrdToDataSet and hands it to InsertData, so the grid is the only store of loaded
''' data and anything saved must first be written into a grid column by View.
''' </summary>
Public Class FrmPDCAdjustments

    ''' <summary>
    ''' Grid column indices start at 1 because column 0 is the fixed row-header column. LastColumn
    ''' is one past the last real column (33) and doubles as the column count, so a new column must
    ''' be added before LastColumn and then given a width, caption and value in MainFgColName and
    ''' CmdView_Click, and a field in GetGridDataSet and AddGrdToDataSet if it is saved.
    ''' </summary>
    Private Enum FlxGridColumns
        doc_id = 1
        DocNo
        DocDate
        Status
        CHQNO
        CHQDATE
        CHQAMT
        AccId
        ACCODE
        AccName
        CUSTBANK
        BRANCH
        BANKID
        BANKCODE
        BANK
        LOBID
        ORDER_NO
        ORDER_DATE
        ORDERREF_NO
        ORDERREF_DATE
        INV_ID
        InvNo
        INVDATE
        DUE_DATE
        InvAmt
        INVADJAMT
        INVUNADJAMT
        INVSEQID
        PAYINSLIPID
        REMARKS
        PAYSLIPNO
        PAYSLIPDATE
        LastColumn
    End Enum


    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 at load, so the opener must set it before the
    ''' form loads.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Rights flags passed to SetRightsAndlabels1 at load; afterwards Add enables View, Save
    ''' enables Save and ticking, and Edit allows the document date to be changed.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Configuration flags read from IbisParameters.xml at load for the current company, LOB and
    ''' location; each holds text that is compared with "TRUE".
    ''' </summary>
    Dim gstrEditReceiptsDocDate As String
    Dim gstrPayinSlipNoMandatory As String
    Dim gstrBankBookMandatoryInChqDeposit As String
 
    ' Close form and enable menu
    Private Sub FrmPDCAdjustments_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    'form load event 
    Private Sub FrmPDCAdjustments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Dim objComputation As New BusServices.bsMiscelleanous
            Dim objUtilities As New Utilities.Utilities
            Dim objSearch As New BusServices.bsPDCMaster
            Dim objBankBook As New DataSet
            Dim objPayinSlip As New DataSet
            Dim strXMLPath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            Dim strbinder(), strtag() As String

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' All three flags are upper-cased before being compared with "TRUE", so a value of
            ' "true" turns on date editing as well as the pay-in slip and bank book rules.
            gstrEditReceiptsDocDate = objComputation.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrEditReceiptsDocDate", strXMLPath, "")
            gstrPayinSlipNoMandatory = objComputation.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPayinSlipNoMandatory", strXMLPath, "")
            gstrBankBookMandatoryInChqDeposit = objComputation.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBankBookMandatoryInChqDeposit", strXMLPath, "")
            ' The document date starts at the login date and is locked; it later becomes LogDate
            ' in setLoginProperties, so unlocking it changes the date stamped on saved rows.
            DtpDocumentDate.Value = gStrLoginDate
            DtpDocumentDate.Enabled = False
            CmdView.Enabled = mblnCanAdd
            CmdSave.Enabled = mblnCanSave

            'incase of financial manager gstrEditReceiptsDocDate will be true
            'if gstrEditReceiptsDocDate = true and user have edit rights, he can modify or view Document date
            If UCase(gstrEditReceiptsDocDate) = "TRUE" And mblnCanEdit = True Then
                DtpDocumentDate.Enabled = True
                DtpDocumentDate.Focus()
            Else
                dtpFromDate.Focus()
            End If

            ' Columns must exist before any View fills rows, so the layout is built once here.
            MainFgColName()

            objBankBook = objSearch.GetBankBook(gStrCompCode, gStrLocCode, "", "%")
            ' The combo is filled only when rows came back; with none it stays empty, and in
            ' mandatory mode View can then never pass its bank book check. The binder lists
            ' BANKBOOK, ACC_ID and BANKCODE, and CmdView_Click reads col1, col2 and col3 of the
            ' selected item for the BANK, BANKID and BANKCODE cells.
            If objBankBook.Tables(0).Rows.Count > 0 = True Then
                strbinder = New String() {"BANKBOOK", "ACC_ID", "BANKCODE"}
                objUtilities.Fill_IBISCombo(Me.icmbBankBook, objBankBook, strbinder)
            End If

            objPayinSlip = objSearch.GetPayInSlip()
            ' With no pay-in slips returned the combo stays empty, so View applies no pay-in slip
            ' filter.
            If objPayinSlip.Tables(0).Rows.Count > 0 = True Then
                strtag = New String() {"SlipName", "PayInSlipID"}
                objUtilities.Fill_IBISCombo(Me.icmbPayinslip, objPayinSlip, strtag)
            End If
            ' The Bisque background marks the bank book as required; the matching check happens in
            ' CmdView_Click.
            If UCase(gstrBankBookMandatoryInChqDeposit) = "TRUE" Then
                Me.icmbBankBook.BackColor = Color.Bisque
            End If

            objComputation = Nothing
            objUtilities = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Validates the mandatory inputs, loads cheques for the date range, filters them by bank book
    ''' and pay-in slip, then writes one grid row per remaining cheque row with invoice amounts and
    ''' order details.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Try
            Dim bsObj As New BusServices.bsPDCAdjustments
            Dim bsObjMaster As New BusServices.bsPDCMaster
            Dim dsPDCDetails As New DataSet
            Dim dsChqDetails As New DataSet
            Dim strCstr As String = Nothing
            Dim intCtr As Integer
            Dim strSelectedBank As String = Nothing
            Dim strSelectedPaySlip As String
            Cursor = Cursors.AppStarting

            ' Clearing to the header row first means a failed check or an empty result leaves no
            ' rows from an earlier View that Save could still send.
            Me.FlxInvAdjst.Rows = 1
            Me.FlxInvAdjst.Rows = 1

            ' With the pay-in slip flag on, both a slip number and a ticked slip date are required
            ' before loading, because both are copied into every grid row below.
            If UCase(gstrPayinSlipNoMandatory) = "TRUE" Then
                If txtPayinSlipNo.Text = "" Then
                    MsgBox("Please Enter PayinSlip No", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                If dtpPayinslipDate.Checked = False Then
                    MsgBox("Please Entrt PayinSlip Date", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            ' In mandatory mode a selection is required because its values overwrite the bank
            ' cells of every loaded row.
            If UCase(gstrBankBookMandatoryInChqDeposit) = "TRUE" Then
                If Me.icmbBankBook.SelectedItem Is Nothing = True Then
                    MsgBox("Select Bank Book", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            'Method : GetPDCDetails
            dsPDCDetails = bsObj.GetPDCDetails(gStrCompCode, gStrLocCode, Format(Me.dtpFromDate.Value, "MM/dd/yyyy").ToString, Format(Me.DtpToDate.Value, "MM/dd/yyyy").ToString, gstrBankBookMandatoryInChqDeposit)
            ' The range goes to GetPDCDetails as MM/dd/yyyy text together with the bank book flag.
            ' In non-mandatory mode the selected bank book becomes a DataView filter on BANK_ID;
            ' in mandatory mode no bank filter is added here.
            If Not UCase(gstrBankBookMandatoryInChqDeposit) = "TRUE" Then
                If Me.icmbBankBook.SelectedItem Is Nothing = False Then
                    strSelectedBank = Me.icmbBankBook.SelectedItem.col2
                    If Not strSelectedBank = "" Then
                        strCstr = "BANK_ID='" & strSelectedBank & "'"
                    End If
                End If
            End If
            ' The pay-in slip filter applies in both modes. strCstr is still Nothing when no bank
            ' filter was set, and Nothing equals "" in VB comparisons, so the clause is then
            ' written without a leading AND; bank 12 with slip 3 gives BANK_ID='12' AND
            ' PAYINSLIPID='3'.
            If Me.icmbPayinslip.SelectedItem Is Nothing = False Then
                strSelectedPaySlip = Me.icmbPayinslip.SelectedItem.col2
                If Not strSelectedPaySlip = "" Then
                    If strCstr = "" Then
                        strCstr = " PAYINSLIPID='" & strSelectedPaySlip & "'"
                    Else
                        strCstr = strCstr & " AND PAYINSLIPID='" & strSelectedPaySlip & "'"
                    End If
                End If
            End If
            ' Resetting before applying means an empty or Nothing filter shows every returned row,
            ' and DefaultView.Count then reflects the filtered set the loop walks.
            dsPDCDetails.Tables(0).DefaultView.RowFilter = ""
            dsPDCDetails.Tables(0).DefaultView.RowFilter = strCstr
            If dsPDCDetails.Tables(0).DefaultView.Count > 0 Then
                For intCtr = 0 To dsPDCDetails.Tables(0).DefaultView.Count - 1
                    ' Rows grows by one before each write, so filtered row intCtr lands in grid
                    ' row intCtr + 1, below the header.
                    FlxInvAdjst.Rows = FlxInvAdjst.Rows + 1
                    ' Each cheque row triggers its own invoice-detail lookup; only the first
                    ' returned row is used, and with none the order, reference and due-date cells
                    ' stay blank.
                    dsChqDetails = bsObjMaster.GetInvoiceDetails(CStr(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_ID")))
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.doc_id) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("DOC_ID")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.DocNo) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("USER_DOC_NO")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.CHQNO) = Trim(CStr(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("CHQ_NO")))
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.CHQDATE) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("CHQ_DT")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.CHQAMT) = Format(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("CHQ_AMT"), "0.00")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.AccId) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ACC_ID")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.ACCODE) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ACC_CODE")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.AccName) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ACC_NAME")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.CUSTBANK) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("BANK_NAME")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BRANCH) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("BANK_BRANCH")
                    ' In mandatory mode every row takes its bank id, code and name from the
                    ' selected bank book instead of from the cheque data.
                    If UCase(gstrBankBookMandatoryInChqDeposit) = "TRUE" Then
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANKID) = Me.icmbBankBook.SelectedItem.col2
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANKCODE) = Me.icmbBankBook.SelectedItem.col3
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANK) = Me.icmbBankBook.SelectedItem.col1
                    Else
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANKID) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("BANK_ID")
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANKCODE) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("BANKCODE")
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.BANK) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("BANKNAME")
                    End If
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.LOBID) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("LOB_ID")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.PAYINSLIPID) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("PAYINSLIPID")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.REMARKS) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("REMARKS")
                    If dsChqDetails.Tables(0).Rows.Count > 0 Then
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.ORDER_NO) = dsChqDetails.Tables(0).Rows(0)("ORDER_NO")
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.ORDER_DATE) = dsChqDetails.Tables(0).Rows(0)("ORDER_DATE")
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.ORDERREF_NO) = IIf(IsDBNull(dsChqDetails.Tables(0).Rows(0)("ORDER_REF_NO")), "", dsChqDetails.Tables(0).Rows(0)("ORDER_REF_NO"))
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.ORDERREF_DATE) = IIf(IsDBNull(dsChqDetails.Tables(0).Rows(0)("ORDER_REF_DATE")), "", dsChqDetails.Tables(0).Rows(0)("ORDER_REF_DATE"))
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.DUE_DATE) = IIf(IsDBNull(dsChqDetails.Tables(0).Rows(0)("DUE_DATE")), "", dsChqDetails.Tables(0).Rows(0)("DUE_DATE"))
                    End If
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INV_ID) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_ID")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.InvNo) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_NO")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVDATE) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_DATE")
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.InvAmt) = Format(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT"), "0.00")
                    ' The adjusted cell shows 0 when ADJAMT is null and ADJAMT with two decimals
                    ' otherwise; the next step may replace it.
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVADJAMT) = IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT")), 0, Format(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT"), "0.00"))
                    ' The unadjusted amount is INV_AMT - ADJST_AMT - ADJAMT, with nulls taken as
                    ' 0. If that is zero or negative, both the adjusted and unadjusted cells show
                    ' INV_AMT - ADJST_AMT instead: 1000 - 300 - 800 = -100 puts 700.00 in both.
                    ' Otherwise the difference is shown: 1000 - 300 - 200 puts 500.00 in
                    ' unadjusted, and adjusted keeps 200.00.
                    If Val(IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT"))) <= 0 Then
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVUNADJAMT) = Format(Val(IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT"))), "0.00")
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVADJAMT) = Format(Val(IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT"))), "0.00")
                    Else
                        FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVUNADJAMT) = Format(Val(IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("INV_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJST_AMT")) - IIf(IsDBNull(dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT")), 0, dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("ADJAMT"))), "0.00")
                    End If
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.INVSEQID) = dsPDCDetails.Tables(0).DefaultView.Item(intCtr)("SEQ_ID")
                    ' Rows start unticked; only the Y/N click handler sets Y.
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.Status) = ""
                    ' Slip number and date are copied now, so editing the text box or date after
                    ' View does not change what Save sends. The date is formatted dd/MM/yyyy even
                    ' when its checkbox is unticked.
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.PAYSLIPNO) = txtPayinSlipNo.Text
                    FlxInvAdjst.TextMatrix(intCtr + 1, FlxGridColumns.PAYSLIPDATE) = Format(dtpPayinslipDate.Value, "dd/MM/yyyy")
                Next
            Else
                Cursor = Cursors.Default
                MsgBox("No Cheques are present between given period", MsgBoxStyle.Information, "Message")
            End If
            Cursor = Cursors.Default
            bsObj = Nothing
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the column count, widths, captions and alignment. A width of 0 hides key columns such
    ''' as doc_id, INV_ID, BANKID and INVSEQID, which still carry the values Save sends.
    ''' </summary>
    Private Sub MainFgColName()
        With FlxInvAdjst
            .Cols = FlxGridColumns.LastColumn
            ' The first 11 columns, from the row header through AccName, stay fixed when the grid
            ' scrolls sideways; they include the Y/N column at index 4.
            .FixedCols = 11
            .ColWidth(0) = 100
            .ColWidth(FlxGridColumns.doc_id) = 0
            .ColWidth(FlxGridColumns.DocNo) = 0
            .ColWidth(FlxGridColumns.DocDate) = 0
            .ColWidth(FlxGridColumns.CHQNO) = 800
            .ColWidth(FlxGridColumns.CHQDATE) = 1000
            .ColWidth(FlxGridColumns.CHQAMT) = 1000
            .ColWidth(FlxGridColumns.BANKID) = 0
            .ColWidth(FlxGridColumns.BANK) = 2500
            .ColWidth(FlxGridColumns.AccId) = 0
            .ColWidth(FlxGridColumns.ACCODE) = 1300
            .ColWidth(FlxGridColumns.AccName) = 2500
            .ColWidth(FlxGridColumns.INV_ID) = 0
            .ColWidth(FlxGridColumns.LOBID) = 0
            .ColWidth(FlxGridColumns.INVSEQID) = 0
            .ColWidth(FlxGridColumns.InvNo) = 1000
            .ColWidth(FlxGridColumns.INVDATE) = 1000
            .ColWidth(FlxGridColumns.InvAmt) = 1000
            .ColWidth(FlxGridColumns.INVADJAMT) = 1000
            .ColWidth(FlxGridColumns.INVUNADJAMT) = 1000
            .ColWidth(FlxGridColumns.Status) = 400
            .ColWidth(FlxGridColumns.BANKCODE) = 0
            .ColWidth(FlxGridColumns.CUSTBANK) = 0
            .ColWidth(FlxGridColumns.BRANCH) = 0
            .ColWidth(FlxGridColumns.ORDER_NO) = 0
            .ColWidth(FlxGridColumns.ORDER_DATE) = 0
            .ColWidth(FlxGridColumns.ORDERREF_DATE) = 1000
            .ColWidth(FlxGridColumns.ORDERREF_NO) = 800
            .ColWidth(FlxGridColumns.DUE_DATE) = 1000
            .ColWidth(FlxGridColumns.PAYSLIPNO) = 1000
            .ColWidth(FlxGridColumns.PAYSLIPDATE) = 1000
            .ColWidth(FlxGridColumns.PAYINSLIPID) = 0
            .ColWidth(FlxGridColumns.REMARKS) = 0

            .TextMatrix(0, FlxGridColumns.doc_id) = "Doc ID"
            .TextMatrix(0, FlxGridColumns.DocNo) = "Doc No"
            .TextMatrix(0, FlxGridColumns.DocDate) = "Doc Date"
            .TextMatrix(0, FlxGridColumns.CHQNO) = "Chq. No."
            .TextMatrix(0, FlxGridColumns.CHQDATE) = "Chq. Date"
            .TextMatrix(0, FlxGridColumns.CHQAMT) = "Chq. Amt"
            .TextMatrix(0, FlxGridColumns.BANK) = "Bank Name"
            .TextMatrix(0, FlxGridColumns.ACCODE) = "Cust Code"
            .TextMatrix(0, FlxGridColumns.AccName) = "Cust Name"
            .TextMatrix(0, FlxGridColumns.InvNo) = "Inv No."
            .TextMatrix(0, FlxGridColumns.INVDATE) = "Inv Date"
            .TextMatrix(0, FlxGridColumns.InvAmt) = "Inv Amt"
            .TextMatrix(0, FlxGridColumns.INVADJAMT) = "Adjst Amt"
            .TextMatrix(0, FlxGridColumns.INVUNADJAMT) = "UnAdjst Amt"
            .TextMatrix(0, FlxGridColumns.Status) = " Y/N "
            .TextMatrix(0, FlxGridColumns.ORDER_DATE) = "Order Dt."
            .TextMatrix(0, FlxGridColumns.ORDER_NO) = "Order No."
            .TextMatrix(0, FlxGridColumns.ORDERREF_DATE) = "Ref.Dt."
            .TextMatrix(0, FlxGridColumns.ORDERREF_NO) = "Ref.No."
            .TextMatrix(0, FlxGridColumns.DUE_DATE) = "Due Date"
            .TextMatrix(0, FlxGridColumns.PAYSLIPNO) = "PaySlip No"
            .TextMatrix(0, FlxGridColumns.PAYSLIPDATE) = "PaySlip Dt."

            ' Alignment values are MSFlexGrid constants: 7 is right-centre for numbers and ids, 1
            ' is left-centre for text and dates, and 3 is centre-top for the Y/N flag.
            .ColAlignment(FlxGridColumns.doc_id) = 7
            .ColAlignment(FlxGridColumns.DocNo) = 7
            .ColAlignment(FlxGridColumns.DocDate) = 7
            .ColAlignment(FlxGridColumns.CHQDATE) = 1
            .ColAlignment(FlxGridColumns.CHQNO) = 7
            .ColAlignment(FlxGridColumns.CHQAMT) = 7
            .ColAlignment(FlxGridColumns.BANK) = 1
            .ColAlignment(FlxGridColumns.ACCODE) = 1
            .ColAlignment(FlxGridColumns.AccName) = 1
            .ColAlignment(FlxGridColumns.InvNo) = 7
            .ColAlignment(FlxGridColumns.INVDATE) = 1
            .ColAlignment(FlxGridColumns.InvAmt) = 7
            .ColAlignment(FlxGridColumns.INVADJAMT) = 7
            .ColAlignment(FlxGridColumns.INVUNADJAMT) = 7
            .ColAlignment(FlxGridColumns.Status) = 3
            .ColAlignment(FlxGridColumns.PAYSLIPNO) = 1
            .ColAlignment(FlxGridColumns.PAYSLIPDATE) = 1
        End With
    End Sub

    Private Sub FlxInvAdjst_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxInvAdjst.ClickEvent
        Dim strTranId As String, intCtr As Integer, strStatus As String
        Try
            ' A click on the header row outside column 0 sorts through FlexSort; the grid is
            ' hidden while FlexSort runs and shown again afterwards.
            If FlxInvAdjst.MouseRow = 0 And FlxInvAdjst.MouseCol <> 0 Then
                FlxInvAdjst.Visible = False
                FlexSort(FlxInvAdjst)
                FlxInvAdjst.Visible = True
            ElseIf FlxInvAdjst.Rows > 1 And CmdSave.Enabled = True Then
                If FlxInvAdjst.MouseRow = 0 Then Exit Sub
                ' Y flips to N, and anything else becomes Y. When the unadjusted amount is 0, the
                ' user is asked to confirm first, and a refusal sets N.
                If FlxInvAdjst.MouseCol = FlxGridColumns.Status Then
                    If FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status) = "Y" Then
                        FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status) = "N"
                    Else
                        If CDbl(FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.INVUNADJAMT)) = 0 Then
                            If MsgBox("Attached Invoice is already adjusted. Do you wish to continue to generate Receipt", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status) = "Y"
                            Else
                                FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status) = "N"
                            End If
                        Else
                            FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status) = "Y"
                        End If
                    End If
                    ' The chosen status is copied to every row with the same doc_id, so all
                    ' invoice rows of one cheque document are saved or skipped together.
                    strTranId = FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.doc_id)
                    strStatus = FlxInvAdjst.TextMatrix(FlxInvAdjst.Row, FlxGridColumns.Status)
                    For intCtr = 1 To FlxInvAdjst.Rows - 1
                        If FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.doc_id) = Trim(strTranId) Then
                            FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.Status) = strStatus
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Requires at least one Y row, builds the DataSet, stops if AddGrdToDataSet returns text,
    ''' otherwise calls InsertData and resets the screen on success.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim DsGrd As DataSet
        Dim intCtr As Integer, bln As Boolean, objAdjsts As BusServices.bsPDCAdjustments
        Dim LoginValues As BusServices.WsPDCAdjustments.LogData
        Dim strSQL As String
        Try
            DsGrd = New DataSet
            objAdjsts = New BusServices.bsPDCAdjustments
            ' The check stops at the first Y; with no rows the loop is skipped and the message is
            ' shown.
            For intCtr = 1 To FlxInvAdjst.Rows - 1
                If FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.Status) = "Y" Then
                    bln = True
                    Exit For
                End If
            Next
            If Not bln Then
                MsgBox("Select Atleast One PDC", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            'Method : InsertData
            GetGridDataSet(DsGrd)
            ' GetGridDataSet must already have added the table, because AddGrdToDataSet writes
            ' into Tables(0). A fresh DataSet on each click keeps the table name from being added
            ' twice.
            strSQL = AddGrdToDataSet(DsGrd)
            If strSQL <> "" Then
                MsgBox(strSQL, MsgBoxStyle.Critical, "Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                LoginValues = New BusServices.WsPDCAdjustments.LogData
                ' The LogData created just above is replaced by the one setLoginProperties
                ' returns.
                LoginValues = setLoginProperties()
                strSQL = objAdjsts.InsertData(gStrCompCode, gStrLOBCode, gStrLocCode, DsGrd, LoginValues)
                ' InsertData reports failure as text beginning with ERR. Any other result counts
                ' as success and resets the screen through CmdCancel_Click, which clears the saved
                ' rows from the grid.
                If Mid(strSQL, 1, 3) = "ERR" Then
                    MsgBox(strSQL, MsgBoxStyle.Critical, "Message")
                Else
                    CmdCancel_Click(sender, e)
                End If
            End If
            objAdjsts = Nothing
            LoginValues = Nothing
            DsGrd = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Fills company, LOB, location, year and user from globals, with the document date as LogDate
    ''' for InsertData. On error it writes to txtInformation and rethrows an ApplicationException
    ''' naming the form and the failing method, which CmdSave_Click's catch then displays.
    ''' </summary>
    Private Function setLoginProperties() As BusServices.WsPDCAdjustments.LogData
        Try
            Dim objVals As New BusServices.WsPDCAdjustments.LogData
            objVals.CompCode = gStrCompCode
            objVals.LOB = gStrLOBCode
            objVals.LocCode = gStrLocCode
            objVals.LogDate = DtpDocumentDate.Value
            objVals.LogYear = gStrLOBYear
            objVals.UserId = gstrUserId
            Return objVals
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Adds a "dsDetails" table with one column per saved grid value. Amount columns are Double
    ''' with a default of 0, and all others are String with a default of "". Calling it twice on the
    ''' same DataSet fails because the table name already exists.
    ''' </summary>
    Private Sub GetGridDataSet(ByVal gridDS As DataSet)
        Try
            Dim dt As DataTable = gridDS.Tables.Add("dsDetails")
            dt.Columns.Add("doc_id", Type.GetType("System.String"))
            dt.Columns("doc_id").DefaultValue = ""
            dt.Columns.Add("Status", Type.GetType("System.String"))
            dt.Columns("Status").DefaultValue = ""

            dt.Columns.Add("CHQNO", Type.GetType("System.String"))
            dt.Columns("CHQNO").DefaultValue = ""
            dt.Columns.Add("CHQDATE", Type.GetType("System.String"))
            dt.Columns("CHQDATE").DefaultValue = ""
            dt.Columns.Add("CHQAMT", Type.GetType("System.String"))
            dt.Columns("CHQAMT").DefaultValue = ""
            dt.Columns.Add("AccId", Type.GetType("System.String"))
            dt.Columns("AccId").DefaultValue = ""
            dt.Columns.Add("AccName", Type.GetType("System.String"))
            dt.Columns("AccName").DefaultValue = ""
            dt.Columns.Add("InvAmt", Type.GetType("System.Double"))
            dt.Columns("InvAmt").DefaultValue = 0
            dt.Columns.Add("INVADJAMT", Type.GetType("System.Double"))
            dt.Columns("INVADJAMT").DefaultValue = 0
            dt.Columns.Add("INVUNADJAMT", Type.GetType("System.Double"))
            dt.Columns("INVUNADJAMT").DefaultValue = 0
            dt.Columns.Add("BANKID", Type.GetType("System.String"))
            dt.Columns("BANKID").DefaultValue = ""
            dt.Columns.Add("BANKCODE", Type.GetType("System.String"))
            dt.Columns("BANKCODE").DefaultValue = ""
            dt.Columns.Add("LOB_ID", Type.GetType("System.String"))
            dt.Columns("LOB_ID").DefaultValue = ""
            dt.Columns.Add("INV_ID", Type.GetType("System.String"))
            dt.Columns("INV_ID").DefaultValue = ""
            dt.Columns.Add("INVSEQID", Type.GetType("System.String"))
            dt.Columns("INVSEQID").DefaultValue = ""
            dt.Columns.Add("CUSTBANK", Type.GetType("System.String"))
            dt.Columns("CUSTBANK").DefaultValue = ""
            dt.Columns.Add("BRANCH", Type.GetType("System.String"))
            dt.Columns("BRANCH").DefaultValue = ""
            dt.Columns.Add("PAYINSLIPID", Type.GetType("System.String"))
            dt.Columns("PAYINSLIPID").DefaultValue = ""
            dt.Columns.Add("REMARKS", Type.GetType("System.String"))
            dt.Columns("REMARKS").DefaultValue = ""

            ' Pay-in slip number and date carry different names here than their grid columns;
            ' AddGrdToDataSet fills them from PAYSLIPNO and PAYSLIPDATE.
            dt.Columns.Add("PAY_IN_SLIP_NO", Type.GetType("System.String"))
            dt.Columns("PAY_IN_SLIP_NO").DefaultValue = ""
            dt.Columns.Add("PAY_IN_SLIP_DATE", Type.GetType("System.String"))
            dt.Columns("PAY_IN_SLIP_DATE").DefaultValue = ""
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies each ticked grid row into Tables(0) and returns "" once all are copied. On error it
    ''' writes to txtInformation and rethrows with the form and method names.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As String
        Try
            Dim dw As DataRow
            Dim intCtr As Integer
            AddGrdToDataSet = ""
            For intCtr = 1 To FlxInvAdjst.Rows - 1
                If FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.Status) = "Y" Then
                    dw = DSGrd.Tables(0).NewRow
                    dw("doc_id") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.doc_id)
                    dw("Status") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.Status)
                    dw("CHQNO") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.CHQNO)
                    dw("CHQDATE") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.CHQDATE)
                    dw("CHQAMT") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.CHQAMT)
                    dw("AccId") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.AccId)
                    dw("AccName") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.AccName)

                    ' InvAmt and INVADJAMT pass through Val, so "1000.00" becomes 1000 and
                    ' non-numeric text becomes 0. INVUNADJAMT is assigned as text and converted by
                    ' its Double column.
                    dw("InvAmt") = Val(FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.InvAmt))
                    dw("INVADJAMT") = Val(FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.INVADJAMT))
                    dw("INVUNADJAMT") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.INVUNADJAMT)
                    dw("BANKID") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.BANKID)
                    dw("BANKCODE") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.BANKCODE)
                    dw("LOB_ID") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.LOBID)
                    dw("INV_ID") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.INV_ID)
                    dw("INVSEQID") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.INVSEQID)
                    dw("CUSTBANK") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.CUSTBANK)
                    dw("BRANCH") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.BRANCH)
                    dw("PAYINSLIPID") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.PAYINSLIPID)
                    dw("REMARKS") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.REMARKS)
                    dw("PAY_IN_SLIP_NO") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.PAYSLIPNO)
                    dw("PAY_IN_SLIP_DATE") = FlxInvAdjst.TextMatrix(intCtr, FlxGridColumns.PAYSLIPDATE)
                    DSGrd.Tables(0).Rows.Add(dw)
                End If
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            AddGrdToDataSet = ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Clears the grid to the header row and resets the slip number and slip date; CmdSave_Click
    ''' also calls it after a successful save.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.FlxInvAdjst.Rows = 1
        dtpFromDate.Focus()
        Me.txtPayinSlipNo.Text = ""
        Me.dtpPayinslipDate.Value = gStrLoginDate
    End Sub
    ''' <summary>
    ''' A new bank book selection empties the grid, so rows whose bank cells came from the previous
    ''' selection cannot be saved under the new one.
    ''' </summary>
    Private Sub icmbBankBook_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbBankBook.SelectedIndexChanged
        Me.FlxInvAdjst.Rows = 1
    End Sub
End Class
