''' <summary>
''' Records post-dated cheques. The Details tab takes the customer, bank book, pay-in slip, cheque
''' number, date, amount and drawee bank, and FlxList lists the customer's open invoices so the
''' cheque can be split across them by ticking the Y/N column. The List tab shows search results in
''' FlxPDCList. Load reads company parameters, fills the combos and grid headers, then BrowseSate
''' puts the form in browse state. Add, Edit, Save, Delete, Find and Cancel move it between browse,
''' add and edit modes through mblnAddFlag, mblnEditFlag and the button states. The running totals
''' dbltotAdjtAmt and dblTotUnadjtAmt are shared by cmdView, the grid click handler and the reset
''' paths, and must start at zero for each new allocation; double-clicking a result reloads a saved
''' cheque for Edit or Delete.
''' </summary>
Public Class FrmPDCheques

    ''' <summary>
    ''' Rights flags passed to SetRightsAndlabels1 in Load; they gate CmdAdd, CmdEdit, CmdDelete and
    ''' CmdFind in ActionState, BrowseSate and at the end of Load.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu item key handed to SetRightsAndlabels1 in Load, so it must be assigned before the form
    ''' loads for the rights lookup to use it.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Cheque number length parameter as read from IbisParameters.xml. Blank skips the length
    ''' checks in Validate, zero means at most 10 characters, and any other value means exactly that
    ''' many, e.g. "6" rejects "12345".
    ''' </summary>
    Dim gstrChequeNoLength As String
    ''' <summary>
    ''' When True, the customer name combo leads with ACC_NAME_CITY instead of ACC_NAME; see
    ''' FillCombo.
    ''' </summary>
    Dim gblnCustomerCitywise As Boolean
    ''' <summary>
    ''' Compared case-insensitively with "TRUE" in FillDocuments; when it matches, only invoices of
    ''' the current LOB are fetched, otherwise "%" is passed to fetch all LOBs.
    ''' </summary>
    Private gstrInvLobwiseInPDC As String
    Private gstrPayinSlipNoMandatory As String
    ''' <summary>
    ''' Mode flags. mblnAddFlag selects the insert path in CmdSave_Click and the duplicate-cheque
    ''' check in Validate. mblnEditFlag selects the update path and makes cmdView, the customer
    ''' combo change handlers and grid ticking return early, so a loaded record's invoice lines
    ''' cannot be reallocated.
    ''' </summary>
    Public mblnAddFlag As Boolean
    Public mblnEditFlag As Boolean
    Dim mblnDeleteFlag As Boolean
    Dim blnChequeExist As Boolean
    Dim AdjAmt As Double
    ''' <summary>
    ''' Running total of this cheque's shares on ticked FlxList rows; FlxList_ClickEvent raises and
    ''' lowers it, and BrowseSate, cmdView and CmdCancel_Click reset it to zero.
    ''' </summary>
    Dim dbltotAdjtAmt As Double
    ''' <summary>
    ''' Cheque amount still free to allocate, i.e. txtAmount minus dbltotAdjtAmt after the last tick
    ''' or untick. It stays zero until the first tick, and FlxList_ClickEvent reads zero as "no
    ''' partial remainder yet".
    ''' </summary>
    Private dblTotUnadjtAmt As Double
    ''' <summary>
    ''' When this parameter equals "TRUE" in any case, Validate requires a bank book selection.
    ''' </summary>
    Private gstrBankBookMandatoryInChqDeposit As String

    'Grid 
    Private Enum EnumGridColumns
        ''' <summary>
        ''' Column indexes of FlxList. The values run from 0 to 14, matching .Cols = 15 in
        ''' MainFgColName, and LastCol is one past the end. DocID and TotUnadjAmt have zero width;
        ''' DocID is still read by AddGrdToDataSet as the invoice key.
        ''' </summary>
        DocID = 0
        OrderNo
        Orderdate
        OrderRefNo
        OrderRefDate
        Lob_name
        DocNo
        DocDate
        DueDate
        ''' <summary>
        ''' InvAmt is the invoice total, TotAdjAmt is what was adjusted before this cheque plus this
        ''' cheque's share once ticked, AdjtAmt is this cheque's share and UnAdjtAmt is what
        ''' remains. FillDocuments and every click keep UnAdjtAmt = InvAmt - TotAdjAmt.
        ''' </summary>
        InvAmt
        AdjtAmt
        UnAdjtAmt
        Status
        TotAdjAmt
        TotUnadjAmt
        LastCol

    End Enum


    ''' <summary>
    ''' Column indexes of FlxPDCList. Numbering starts at 1 because column 0 is the fixed column,
    ''' and .Cols = 18 covers 0 to 17. Columns from Payinslip onward have zero width and only carry
    ''' values that FlxPDCList_DblClick copies back to the Details tab; Status is what
    ''' CmdDelete_Click tests for "Y".
    ''' </summary>
    Private Enum EnumFlxPDCList
        DocID = 1
        DocNo
        DocDate
        BankBook
        Acc_ID
        ACC_NAME
        CHQ_NO
        CHQ_DATE
        DOC_AMT
        Payinslip
        BankName
        Branch
        Status
        Remarks
        AbsolutePosition
        PAY_IN_SLIP_NO
        PAY_IN_SLIP_DATE
        LastCol
    End Enum

    Private Sub FrmPDCheques_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmPDCheques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' KeyPreview is set in the designer, so the form sees keys before the focused control. The
        ' control codes are Ctrl+A (1) for Add, Ctrl+S (19) for Save, Ctrl+F (6) for Find and
        ' Ctrl+R (18) for Cancel.
        If Asc(e.KeyChar) = 1 Then
            If CmdAdd.Enabled Then CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            If CmdFind.Enabled Then CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)

        End If
    End Sub

    Private Sub FrmPDCheques_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' blnStatus stays True; it is only ANDed with the rights flags when the buttons are set at
        ' the end.
        Dim blnStatus As Boolean = True
        Try
            Dim objMiscParam As New BusServices.bsMiscelleanous
            Dim strparamPath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' Each parameter is looked up by company, LOB and location in IbisParameters.xml under
            ' gstrFilePath_IbisParameter. The citywise flag is True only when its text is TRUE in any
            ' case, so a missing one gives False and the combo, grid and button setup still run.
            gstrChequeNoLength = objMiscParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChequeNoLength", strparamPath, "")
            gblnCustomerCitywise = UCase(objMiscParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", strparamPath, "")) = "TRUE"
            gstrInvLobwiseInPDC = objMiscParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrInvLobwiseInPDC", strparamPath, "")
            gstrPayinSlipNoMandatory = objMiscParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPayinSlipNoMandatory", strparamPath, "")
            gstrBankBookMandatoryInChqDeposit = objMiscParam.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrBankBookMandatoryInChqDeposit", strparamPath, "")
            ' Val of a blank or non-numeric parameter is 0, so the box falls back to 10
            ' characters, the same limit Validate applies in that case.
            If Val(gstrChequeNoLength) = 0 Then
                txtchqNo.MaxLength = 10
            Else
                txtchqNo.MaxLength = Val(gstrChequeNoLength)
            End If

            ' Order matters. The combos and grid headers are set up before BrowseSate, whose
            ' ClearControls empties combo selections and grid rows and resets the TotAdjAmt column
            ' width.
            FillCombo()
            MainFgColName()
            BrowseSate()

            'Do not place any code after this line

            If CmdAdd.Visible = True Then
                ' These final settings override BrowseSate: Edit and Delete start disabled because
                ' no record is loaded yet, even when the user has the rights.
                CmdAdd.Enabled = blnStatus And mblnCanAdd
            End If

            If CmdEdit.Visible = True Then
                CmdEdit.Enabled = False
            End If

            If CmdSave.Visible = True Then
                CmdSave.Enabled = False
            End If

            If CmdDelete.Visible = True Then
                CmdDelete.Enabled = False
            End If

            If CmdFind.Visible = True Then
                CmdFind.Enabled = blnStatus And mblnCanFind
            End If

            If CmdCancel.Visible = True Then
                CmdCancel.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub
    ''' <summary>
    ''' Loads the customer, bank book and pay-in slip combos through bsPDCMaster; a lookup with no
    ''' rows leaves its combo empty. Any error is rewrapped with the form and method names and
    ''' thrown to Load's handler.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim objPDCMaster As New BusServices.bsPDCMaster
            Dim objUtils As New Utilities.Utilities
            Dim dsCustomers As New DataSet
            Dim dsGetBankBook As New DataSet
            Dim dsGetPayin As New DataSet

            ' "%" requests every customer; the "D" argument is passed as-is.
            dsCustomers = objPDCMaster.GetCustomers(gStrCompCode, gStrLOBCode, gStrLocCode, "%", "D")
            If dsCustomers.Tables(0).Rows.Count > 0 Then
                If gblnCustomerCitywise = True Then
                    ' The name combo leads with the name plus city when city-wise display is on.
                    ' The code combo gets a copy of the table sorted by ACC_CODE, so the two
                    ' combos list the same customers in different orders; they are kept in step by
                    ' col3 text, not by index.
                    Dim dispArrayCities As String() = New String() {"ACC_NAME_CITY", "ACC_ID", "ACC_CODE", "ACC_NAME"}
                    objUtils.Fill_IBISCombo(icmbcustName, dsCustomers, dispArrayCities)
                    dispArrayCities = New String() {"ACC_CODE", "ACC_ID", "ACC_NAME_CITY", "ACC_NAME"}
                    dsCustomers.Tables(0).DefaultView.Sort = "ACC_CODE"
                    objUtils.Fill_IBISCombo(icmbCustCode, dsCustomers.Tables(0).DefaultView.ToTable, dispArrayCities)
                Else
                    Dim dispArrayCities As String() = New String() {"ACC_NAME", "ACC_ID", "ACC_CODE", "ACC_NAME_CITY"}
                    objUtils.Fill_IBISCombo(icmbcustName, dsCustomers, dispArrayCities)
                    dispArrayCities = New String() {"ACC_CODE", "ACC_ID", "ACC_NAME", "ACC_NAME"}
                    dsCustomers.Tables(0).DefaultView.Sort = "ACC_CODE"
                    objUtils.Fill_IBISCombo(icmbCustCode, dsCustomers.Tables(0).DefaultView.ToTable, dispArrayCities)
                End If
            End If
            ' Bank books for the company and location; the empty and "%" arguments are passed
            ' as-is.
            dsGetBankBook = objPDCMaster.GetBankBook(gStrCompCode, gStrLocCode, "", "%")
            If dsGetBankBook.Tables(0).Rows.Count > 0 Then
                Dim dispArray As String() = New String() {"BANKBOOK", "ACC_ID", "BANKCODE"}
                objUtils.Fill_IBISCombo(icmbBankBook, dsGetBankBook, dispArray)
            End If

            ' Pay-in slips. Validate later requires a selection here, and SetBsProperties reads
            ' its col2.
            dsGetPayin = objPDCMaster.GetPayInSlip()
            If dsGetPayin.Tables(0).Rows.Count > 0 Then
                Dim dispArray As String() = New String() {"SlipName", "PayInSlipID"}
                objUtils.Fill_IBISCombo(icmbPayinslip, dsGetPayin, dispArray)
            End If


        Catch ex As Exception
            ' The new message adds the form's type name and the failing method's name to the
            ' original text.
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Sub
    ''' <summary>
    ''' Sets widths, alignments and header captions for both grids. Widths are in twips, as
    ''' MSFlexGrid uses, and alignment 1 is left-centre, 7 right-centre and 3 centre-top.
    ''' </summary>
    Private Sub MainFgColName()
        'Function adds column names in grid
        Try
            With FlxList
                ' Must stay equal to EnumGridColumns.LastCol so every enum index exists; adding a
                ' column means raising both.
                .Cols = 15
                .ColWidth(EnumGridColumns.DocID) = 100
                .ColWidth(EnumGridColumns.DocID) = 0
                .ColWidth(EnumGridColumns.DocNo) = 1200
                .ColWidth(EnumGridColumns.DocDate) = 1100
                .ColWidth(EnumGridColumns.InvAmt) = 1200
                .ColWidth(EnumGridColumns.AdjtAmt) = 1100
                .ColWidth(EnumGridColumns.UnAdjtAmt) = 1100
                .ColWidth(EnumGridColumns.Status) = 500
                .ColWidth(EnumGridColumns.TotAdjAmt) = 1100
                ' TotUnadjAmt is always hidden. TotAdjAmt is shown here at 1100, but ClearControls
                ' resets it to 1200 and FlxPDCList_DblClick hides it (column 13) when a saved
                ' cheque is shown.
                .ColWidth(EnumGridColumns.TotUnadjAmt) = 0
                .ColWidth(EnumGridColumns.Orderdate) = 1100
                .ColWidth(EnumGridColumns.OrderNo) = 800
                .ColWidth(EnumGridColumns.OrderRefDate) = 1100
                .ColWidth(EnumGridColumns.OrderRefNo) = 1500
                .ColWidth(EnumGridColumns.DueDate) = 1100
                .ColWidth(EnumGridColumns.Lob_name) = 1200

                .ColAlignment(EnumGridColumns.DocNo) = 1
                .ColAlignment(EnumGridColumns.DocDate) = 1
                .ColAlignment(EnumGridColumns.InvAmt) = 7
                .ColAlignment(EnumGridColumns.AdjtAmt) = 7
                .ColAlignment(EnumGridColumns.UnAdjtAmt) = 7
                .ColAlignment(EnumGridColumns.TotAdjAmt) = 7
                .ColAlignment(EnumGridColumns.Status) = 3
                .ColAlignment(EnumGridColumns.Orderdate) = 1
                .ColAlignment(EnumGridColumns.OrderNo) = 1
                .ColAlignment(EnumGridColumns.OrderRefDate) = 1
                .ColAlignment(EnumGridColumns.OrderRefNo) = 1
                .ColAlignment(EnumGridColumns.DueDate) = 1
                .ColAlignment(EnumGridColumns.Lob_name) = 1

                ' Only header row 0 is written here; data rows come from FillDocuments or
                ' FlxPDCList_DblClick.
                .TextMatrix(0, EnumGridColumns.DocID) = "Doc ID"
                .TextMatrix(0, EnumGridColumns.DocNo) = "Inv No"
                .TextMatrix(0, EnumGridColumns.DocDate) = "Inv Date"
                .TextMatrix(0, EnumGridColumns.InvAmt) = "Inv Amt"
                .TextMatrix(0, EnumGridColumns.AdjtAmt) = "Adjt Amt"
                .TextMatrix(0, EnumGridColumns.UnAdjtAmt) = "Unadjt Amt"
                .TextMatrix(0, EnumGridColumns.Status) = " Y/N "
                .TextMatrix(0, EnumGridColumns.Orderdate) = "Order Date"
                .TextMatrix(0, EnumGridColumns.OrderNo) = "Order No."
                .TextMatrix(0, EnumGridColumns.OrderRefDate) = "Ref Date"
                .TextMatrix(0, EnumGridColumns.OrderRefNo) = "Ref No."
                .TextMatrix(0, EnumGridColumns.DueDate) = "Due Date"
                .TextMatrix(0, EnumGridColumns.TotAdjAmt) = "Tot Adj.Amt."
                .TextMatrix(0, EnumGridColumns.Lob_name) = "Team"
            End With

            With FlxPDCList
                ' The 18 columns cover indexes 0 to 17, the last being PAY_IN_SLIP_DATE; column 0
                ' is the narrow fixed column.
                .Cols = 18

                .ColWidth(0) = 100
                .ColWidth(EnumFlxPDCList.DocID) = 0
                .ColWidth(EnumFlxPDCList.DocNo) = 1000
                .ColWidth(EnumFlxPDCList.DocDate) = 1000
                .ColWidth(EnumFlxPDCList.BankBook) = 2000
                .ColWidth(EnumFlxPDCList.Acc_ID) = 0
                .ColWidth(EnumFlxPDCList.ACC_NAME) = 2000
                .ColWidth(EnumFlxPDCList.CHQ_NO) = 1000
                .ColWidth(EnumFlxPDCList.CHQ_DATE) = 1000
                .ColWidth(EnumFlxPDCList.DOC_AMT) = 1500
                ' These zero-width columns hold values that FlxPDCList_DblClick reads back into
                ' the Details tab.
                .ColWidth(EnumFlxPDCList.AbsolutePosition) = 0
                .ColWidth(EnumFlxPDCList.BankName) = 0
                .ColWidth(EnumFlxPDCList.Branch) = 0
                .ColWidth(EnumFlxPDCList.Payinslip) = 0
                .ColWidth(EnumFlxPDCList.Status) = 0
                .ColWidth(EnumFlxPDCList.Remarks) = 0
                .ColWidth(EnumFlxPDCList.PAY_IN_SLIP_DATE) = 0
                .ColWidth(EnumFlxPDCList.PAY_IN_SLIP_NO) = 0


                .ColAlignment(EnumFlxPDCList.DocID) = 1
                .ColAlignment(EnumFlxPDCList.DocNo) = 7
                .ColAlignment(EnumFlxPDCList.DocDate) = 1
                .ColAlignment(EnumFlxPDCList.Acc_ID) = 7
                .ColAlignment(EnumFlxPDCList.ACC_NAME) = 1
                .ColAlignment(EnumFlxPDCList.CHQ_NO) = 7
                .ColAlignment(EnumFlxPDCList.CHQ_DATE) = 1
                .ColAlignment(EnumFlxPDCList.DOC_AMT) = 7

                .TextMatrix(0, EnumFlxPDCList.DocNo) = "V No"
                .TextMatrix(0, EnumFlxPDCList.DocDate) = "V Date"
                .TextMatrix(0, EnumFlxPDCList.BankBook) = "Bank Book"
                .TextMatrix(0, EnumFlxPDCList.ACC_NAME) = "Received From"
                .TextMatrix(0, EnumFlxPDCList.CHQ_NO) = "Chq No"
                .TextMatrix(0, EnumFlxPDCList.CHQ_DATE) = "Chq Date"
                .TextMatrix(0, EnumFlxPDCList.DOC_AMT) = "Amount"

            End With


        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to browse state. Rights decide Add and Delete, Save and Edit are turned
    ''' off, the mode flags and both running allocation totals are cleared, and all inputs are
    ''' emptied. Load calls it and then turns Delete off again.
    ''' </summary>
    Private Sub BrowseSate()
        Try
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdDelete.Enabled = mblnCanDelete
            CmdSave.Enabled = False
            CmdFind.Enabled = True
            CmdCancel.Enabled = True
            mblnAddFlag = False
            mblnEditFlag = False
            mblnDeleteFlag = False
            dbltotAdjtAmt = 0
            dblTotUnadjtAmt = 0
            ClearControls()

        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Sub

    ''' <summary>
    ''' Discards the current entry and returns to browse without saving. CmdSave_Click and
    ''' CmdDelete_Click also call it after a No answer or after a completed save or delete.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try

            ClearControls()
            mblnAddFlag = False
            mblnEditFlag = False
            CmdAdd.Enabled = mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = mblnCanFind
            ' Re-enables the entry controls that Find or a loaded record may have left disabled,
            ' including FlxList, which CmdFind_Click turns off.
            setControls(True)
            ' Zeroing both totals lets the next cheque start its allocation from nothing;
            ' ClearControls alone does not touch them.
            dbltotAdjtAmt = 0
            dblTotUnadjtAmt = 0

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables the customer name, bank book, cheque, bank, branch, amount and invoice
    ''' grid inputs together; the customer code, pay-in slip and remarks are not included.
    ''' </summary>
    Private Sub setControls(ByVal blnValue As Boolean)
        Dim frm As Form = Me.ParentForm
        icmbcustName.Enabled = blnValue
        icmbBankBook.Enabled = blnValue
        txtchqNo.Enabled = blnValue
        dtpChqDate.Enabled = blnValue
        icmbBank.Enabled = blnValue
        icmbBranch.Enabled = blnValue
        txtAmount.Enabled = blnValue
        FlxList.Enabled = blnValue
        frm = Nothing
    End Sub
    ''' <summary>
    ''' Empties every input and both grids. FlxList and FlxPDCList keep only their header row, and
    ''' both dates go back to gStrLoginDate. When a customer was selected and edit mode is off,
    ''' setting SelectedIndex to -1 fires icmbcustName_SelectedIndexChanged, which also empties the
    ''' bank and branch combo lists.
    ''' </summary>
    Private Sub ClearControls()
        Try
            icmbcustName.Text = ""
            icmbcustName.SelectedIndex = -1
            icmbCustCode.Text = ""
            icmbcustName.SelectedIndex = -1
            icmbBank.SelectedIndex = -1
            icmbBank.Text = ""

            icmbBankBook.Text = ""
            icmbBankBook.SelectedIndex = -1
            txtAmount.Text = ""

            icmbBranch.Text = ""
            txtchqNo.Text = ""
            icmbBranch.SelectedIndex = -1
            icmbPayinslip.Text = ""
            icmbPayinslip.SelectedIndex = -1
            FlxList.Rows = 1
            FlxPDCList.Rows = 1
            txtRemarks.Text = ""
            txtDocumentNumber.Text = ""
            txtDocumentNumber.Tag = ""
            chkNewBank.Checked = False
            txtBank.Text = ""
            txtBranch.Text = ""
            dtpChqDate.Value = gStrLoginDate
            ' Restores the TotAdjAmt column that FlxPDCList_DblClick hides for a saved cheque.
            FlxList.ColWidth(EnumGridColumns.TotAdjAmt) = 1200

            txtInformation.Text = ""
            txtPayinSlipNo.Text = ""
            dtpPayinslipDate.Value = gStrLoginDate
            txtBalAmount.Text = ""
            txtAdjAmount.Text = ""
            txtChqAmount.Text = ""
        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Sub

    ''' <summary>
    ''' Switches drawee bank and branch entry between the free-text boxes and the customer's bank
    ''' combos, which sit at the same position. Validate and SetBsProperties both choose by
    ''' icmbBank.Visible, so the visible control is the one that gets checked and saved.
    ''' </summary>
    Private Sub chkNewBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNewBank.Click
        Try
            If chkNewBank.Checked = True Then
                txtBank.Visible = True
                txtBranch.Visible = True
                icmbBank.Visible = False
                icmbBranch.Visible = False
            Else
                txtBank.Visible = False
                txtBranch.Visible = False
                icmbBank.Visible = True
                icmbBranch.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new cheque. It sets add mode, turns Save on and the other actions off via
    ''' ActionState(False), clears and re-enables the inputs, and focuses the customer code.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Try
            mblnAddFlag = True
            ActionState(False)
            ClearControls()
            setControls(True)
            icmbCustCode.Focus()
            ' Made visible again because FlxPDCList_DblClick hides them when showing a saved
            ' cheque.
            icmbBank.Visible = True
            icmbBranch.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' True means browse: actions follow the rights and Save is off. False means data entry: only
    ''' Save is on, and Cancel is left as it is.
    ''' </summary>
    Public Sub ActionState(ByVal blnState As Boolean)
        CmdAdd.Enabled = blnState And mblnCanAdd
        CmdEdit.Enabled = blnState And mblnCanEdit
        CmdSave.Enabled = Not blnState
        CmdDelete.Enabled = blnState And mblnCanDelete
        CmdFind.Enabled = blnState And mblnCanFind
    End Sub

    ''' <summary>
    ''' Loads the selected customer's open invoices into FlxList for allocation; it does nothing in
    ''' edit mode, so a loaded record's lines stay as saved.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            If mblnEditFlag Then Exit Sub
            Cursor = Cursors.AppStarting
            txtInformation.Text = ""
            If icmbcustName.SelectedItem Is Nothing Then
                MsgBox("Select Customer ", MsgBoxStyle.Information, "Message")
                icmbcustName.Focus()
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' FillDocuments runs first and the totals are zeroed after it, so any earlier ticks
            ' are discarded along with the old grid rows.
            FillDocuments()
            dbltotAdjtAmt = 0
            dblTotUnadjtAmt = 0
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key clears the name combo; if that changes the index, the change handler then
    ''' clears the code combo and the grid.
    ''' </summary>
    Private Sub icmbcustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbcustName.KeyDown
        If e.KeyCode = Keys.Delete Then
            icmbcustName.Text = ""
            icmbcustName.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Keeps the code combo in step with the chosen name and throws away the invoice lines and bank
    ''' lists of the previous customer. icmbcustName_Validated refills the bank and branch lists
    ''' when focus leaves. Skipped in edit mode so a loaded record is not reset.
    ''' </summary>
    Private Sub icmbcustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbcustName.SelectedIndexChanged
        If mblnEditFlag = True Then
            Exit Sub
        End If
        If Not icmbcustName.SelectedItem Is Nothing Then
            ' The code combo is matched through the text in col3 of the name item, not by index,
            ' because FillCombo sorts the two lists differently.
            icmbCustCode.Text = icmbcustName.SelectedItem.col3
        Else

            icmbCustCode.Text = ""
            icmbCustCode.SelectedIndex = -1
        End If
        ' Rows = 1 drops the old lines; Rows = 2 then leaves one blank data row below the header.
        FlxList.Rows = 1
        FlxList.Rows = 2
        txtInformation.Text = ""
        icmbBranch.Items.Clear()
        icmbBank.Items.Clear()

    End Sub
    ''' <summary>
    ''' Fills FlxList with the customer's invoices that still have something to adjust and works
    ''' out, for each, how much is already adjusted and how much is left. Table 0 holds the invoices
    ''' (Doc_ID, Damount, ArapCreditAmt), table 1 holds earlier adjustments per INV_ID in ADJAMT,
    ''' and table InvDetails holds the order data shown alongside.
    ''' </summary>
    Private Sub FillDocuments()
        Try

            Dim objPDCMaster As New BusServices.bsPDCMaster
            Dim datasetDetails As New DataSet
            Dim datasetarapDoc As New DataSet

            If UCase(gstrInvLobwiseInPDC) = "TRUE" Then
                ' col2 of the selected customer is the same value Strfilter compares with ACC_ID.
                datasetDetails = objPDCMaster.GetArapDocuments(icmbcustName.SelectedItem.col2, gStrCompCode, gStrLocCode, gStrLOBCode)
            Else
                datasetDetails = objPDCMaster.GetArapDocuments(icmbcustName.SelectedItem.col2, gStrCompCode, gStrLocCode, "%")
            End If
            ' The grid restarts as a header plus one blank row, and each invoice kept below adds
            ' one more row.
            FlxList.Rows = 1
            FlxList.Rows = 2
            If datasetDetails.Tables(0).Rows.Count > 0 Then

                For intCounter As Integer = 0 To datasetDetails.Tables(0).Rows.Count - 1

                    ' Sorting by document ID and then date fixes the order in which rows are read
                    ' through DefaultView; it is re-applied on every pass but does not change.
                    datasetDetails.Tables(0).DefaultView.Sort = "Doc_ID,Doc_Date"
                    ' Invoices with a zero amount, or whose credit already equals the amount, are
                    ' skipped as settled, e.g. Damount 500 with ArapCreditAmt 500.
                    If datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("DAmount") <> 0 Then
                        If Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("DAmount")) <> Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")) Then
                            FlxList.Rows = FlxList.Rows + 1
                            Dim intRow As Integer = FlxList.Rows - 2
                            ' The table 1 and InvDetails views are narrowed to this invoice,
                            ' clearing the old filter first. Only the first matching row of each
                            ' is used below.
                            datasetDetails.Tables(1).DefaultView.RowFilter = ""
                            datasetDetails.Tables(1).DefaultView.RowFilter = "INV_ID='" & datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("DOC_ID") & "'"

                            datasetDetails.Tables("InvDetails").DefaultView.RowFilter = ""
                            datasetDetails.Tables("InvDetails").DefaultView.RowFilter = "DOC_ID='" & datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("DOC_ID") & "'"
                            datasetDetails.Tables("InvDetails").DefaultView.Sort = "ORDER_NO,ORDER_DATE"

                            FlxList.TextMatrix(intRow, EnumGridColumns.DocID) = datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Doc_ID")
                            FlxList.TextMatrix(intRow, EnumGridColumns.DocDate) = datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Doc_Date")
                            FlxList.TextMatrix(intRow, EnumGridColumns.DocNo) = datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("user_Doc_No")
                            FlxList.TextMatrix(intRow, EnumGridColumns.InvAmt) = datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")
                            ' Order number, date, reference and due date come from the first
                            ' InvDetails row sorted by order number and date. A null reference
                            ' shows "-" and a null due date leaves the cell empty.
                            If datasetDetails.Tables("InvDetails").DefaultView.Count > 0 Then
                                FlxList.TextMatrix(intRow, EnumGridColumns.OrderNo) = datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_NO")
                                FlxList.TextMatrix(intRow, EnumGridColumns.Orderdate) = datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_DATE")
                                FlxList.TextMatrix(intRow, EnumGridColumns.OrderRefNo) = IIf((IsDBNull(datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_REF_NO"))), "-", datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_REF_NO"))
                                FlxList.TextMatrix(intRow, EnumGridColumns.OrderRefDate) = IIf((IsDBNull(datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_REF_DATE"))), "-", datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("ORDER_REF_DATE"))
                                FlxList.TextMatrix(intRow, EnumGridColumns.DueDate) = IIf((IsDBNull(datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("DUE_DATE"))), "", datasetDetails.Tables("InvDetails").DefaultView.Item(0).Item("DUE_DATE"))
                            End If

                            ' The four branches all give UnAdjtAmt = Damount - ArapCreditAmt -
                            ' ADJAMT and TotAdjAmt = ArapCreditAmt + ADJAMT, where a missing table
                            ' 1 row or a null ADJAMT counts as 0. Example: Damount 1000,
                            ' ArapCreditAmt 200 and ADJAMT 300 give 500.00 and 500; with no table
                            ' 1 row they give 800.00 and 200. AdjtAmt starts at 0.00 because this
                            ' cheque has not been allocated yet.
                            If Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")) = 0 Then

                                If datasetDetails.Tables(1).DefaultView.Count > 0 Then

                                    ' UnAdjtAmt is formatted to two decimals; TotUnadjAmt holds
                                    ' the same rounded number without formatting.
                                    FlxList.TextMatrix(intRow, EnumGridColumns.UnAdjtAmt) = Format(Math.Round((Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT")))), 2), "0.00")
                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotUnadjAmt) = Math.Round((Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT")))), 2)

                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotAdjAmt) = Math.Round(IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 2)
                                    FlxList.TextMatrix(intRow, EnumGridColumns.AdjtAmt) = "0.00"

                                Else
                                    FlxList.TextMatrix(intRow, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")), 2), "0.00")
                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotUnadjAmt) = Math.Round(Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")), 2)

                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotAdjAmt) = Math.Round(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt"), 2)
                                    FlxList.TextMatrix(intRow, EnumGridColumns.AdjtAmt) = "0.00"
                                End If
                            Else
                                If datasetDetails.Tables(1).DefaultView.Count > 0 Then

                                    FlxList.TextMatrix(intRow, EnumGridColumns.UnAdjtAmt) = Format(Math.Round((Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - (Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")) + IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))))), 2), "0.00")

                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotUnadjAmt) = Math.Round(Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - (Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")) + IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT")))), 2)

                                    FlxList.TextMatrix(intRow, EnumGridColumns.AdjtAmt) = "0.00"
                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotAdjAmt) = Math.Round(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt") + IIf((IsDBNull(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 0, Val(datasetDetails.Tables(1).DefaultView.Item(0).Item("ADJAMT"))), 2)
                                Else

                                    FlxList.TextMatrix(intRow, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")), 2), "0.00")
                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotUnadjAmt) = Math.Round(Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("Damount")) - Val(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt")), 2)

                                    FlxList.TextMatrix(intRow, EnumGridColumns.AdjtAmt) = "0.00"
                                    FlxList.TextMatrix(intRow, EnumGridColumns.TotAdjAmt) = Math.Round(datasetDetails.Tables(0).DefaultView.Item(intCounter).Item("ArapCreditAmt"), 2)
                                End If
                            End If
                        End If
                    End If
                Next
            Else
                ' Shown only when the customer has no invoice rows at all. If every row is skipped
                ' as settled, no message appears and the grid keeps just its blank row.
                txtInformation.Text = "No Recoreds Present"
            End If




        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Sub

    ''' <summary>
    ''' Asks "Save ?". No discards the entry through CmdCancel_Click, Cancel leaves everything as it
    ''' is, and Yes saves according to the mode flag. Add inserts the header plus the ticked invoice
    ''' rows. Edit sends only the header built by SetBsProperties to Update, so allocations are not
    ''' resent. A failed validation keeps the entry on screen for correction.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim strMessage As String
        Dim objPDCMaster As New BusServices.bsPDCMaster
        Try

            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)
                Case MsgBoxResult.Yes
                    Cursor = Cursors.AppStarting
                    If mblnAddFlag = True Then
                        Dim pdcDs As New DataSet
                        Dim bsPDC As New BusServices.WsPDCMaster.PDCCheques
                        ' Calls the form's own Validate function, which shows a message and
                        ' returns False at the first failed check.
                        If Validate() = True Then
                            bsPDC = SetBsProperties()
                            ' GetGridDataSet must run before AddGrdToDataSet, because it adds the
                            ' PDC table that AddGrdToDataSet fills as Tables(0) of the same
                            ' DataSet object.
                            GetGridDataSet(pdcDs)
                            AddGrdToDataSet(pdcDs)
                            ' The text returned by Insert is shown as the result message.
                            strMessage = objPDCMaster.Insert(bsPDC, pdcDs)
                            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        Else
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                        CmdCancel_Click(sender, e)
                    ElseIf mblnEditFlag = True Then
                        Dim pdcDs As New DataSet
                        Dim bsPDC As New BusServices.WsPDCMaster.PDCCheques
                        If Validate() = True Then
                            bsPDC = SetBsProperties()
                            strMessage = objPDCMaster.Update(bsPDC)
                            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                        Else
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                        CmdCancel_Click(sender, e)
                    End If
                    Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            ' Any exception restores the cursor and is shown in a message; the entry stays on
            ' screen.
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub



    ''' <summary>
    ''' Searches saved cheques using whatever customer, cheque number and ticked cheque date are on
    ''' the Details tab as criteria (see Strfilter). It fills FlxPDCList and switches to the List
    ''' tab; with no match it stays on Details and reports that in txtInformation.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Try
            Dim objPDCMaster As New BusServices.bsPDCMaster

            Dim dsPDCMaster As New DataSet
            Dim intcntr As Integer
            ' Only the header row is kept before filling, so each search replaces the earlier
            ' results.
            FlxPDCList.Rows = 1

            dsPDCMaster = objPDCMaster.GetPDC(gStrCompCode, gStrLOBCode, gStrLocCode, Strfilter())
            If dsPDCMaster.Tables(0).Rows.Count > 0 Then
                ' intCntr is the intcntr declared above, since Visual Basic names are not
                ' case-sensitive.
                For intCntr = 0 To dsPDCMaster.Tables(0).Rows.Count - 1
                    FlxPDCList.Rows = FlxPDCList.Rows + 1
                    ' Null columns become an empty string, or "-" for the bank book, and cheque
                    ' and pay-in slip numbers are trimmed on both sides. The hidden columns
                    ' receive the slip name, bank, branch, status, remarks and slip number and
                    ' date for FlxPDCList_DblClick.
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.DocID) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("DOC_ID"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("DOC_ID"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.DocNo) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("USER_DOC_NO"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("USER_DOC_NO"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.DocDate) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("DOC_DATE"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("DOC_DATE"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.BankBook) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("BANKBOOK"))), "-", dsPDCMaster.Tables(0).Rows(intCntr).Item("BANKBOOK"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.ACC_NAME) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("ACC_NAME"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("ACC_NAME"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.CHQ_NO) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_NO"))), "", LTrim(RTrim(dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_NO"))))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.CHQ_DATE) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_DT"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_DT"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.DOC_AMT) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_AMT"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("CHQ_AMT"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.Payinslip) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("SlipName"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("SlipName"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.BankName) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("Bank_Name"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("Bank_Name"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.Branch) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("BANK_BRANCH"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("BANK_BRANCH"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.Status) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("STATUS"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("STATUS"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.Remarks) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("REMARKS"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("REMARKS"))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.PAY_IN_SLIP_NO) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("PAY_IN_SLIP_NO"))), "", LTrim(RTrim(dsPDCMaster.Tables(0).Rows(intCntr).Item("PAY_IN_SLIP_NO"))))
                    FlxPDCList.TextMatrix(intCntr + 1, EnumFlxPDCList.PAY_IN_SLIP_DATE) = IIf((IsDBNull(dsPDCMaster.Tables(0).Rows(intCntr).Item("PAY_IN_SLIP_DATE"))), "", dsPDCMaster.Tables(0).Rows(intCntr).Item("PAY_IN_SLIP_DATE"))
                Next
                ssTabMain.SelectedIndex = 1
                ' The invoice grid is disabled while browsing results. CmdCancel_Click re-enables
                ' it through setControls, and CmdEdit_Click enables it for a loaded record.
                FlxList.Enabled = False
                Exit Sub
            Else
                ssTabMain.SelectedIndex = 0
                txtInformation.Text = "No Records Present"
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Builds extra SQL conditions for GetPDC, each one starting with " AND " on SndBlankcheque
    ''' columns; with nothing selected it returns an empty string. Single quotes in values are
    ''' doubled so they stay inside the quoted literals, e.g. a selected customer and cheque number
    ''' 123456 give " AND SndBlankcheque.ACC_ID='…' AND SndBlankcheque.CHQ_NO='123456'".
    ''' </summary>
    Private Function Strfilter() As String
        Try
            Strfilter = ""
            If icmbcustName.SelectedItem Is Nothing = False Then
                Strfilter = Strfilter & " AND SndBlankcheque.ACC_ID='" & Replace(CStr(icmbcustName.SelectedItem.col2), "'", "''") & "'"
            End If
            If LTrim(RTrim(txtchqNo.Text)) <> "" Then
                Strfilter = Strfilter & " AND SndBlankcheque.CHQ_NO='" & Replace(LTrim(RTrim(txtchqNo.Text)), "'", "''") & "'"
            End If
            If dtpChqDate.Checked = True Then
                ' The date literal is built as month/day/year, each part taken from the date
                ' value.
                Strfilter = Strfilter & " AND SndBlankcheque.CHQ_DT='" & Month(dtpChqDate.Value) & "/" & dtpChqDate.Value.Day & "/" & Year(dtpChqDate.Value) & "'"
            End If
        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Function

    ''' <summary>
    ''' Ticks or unticks an invoice in the Y/N column and moves part of the cheque amount onto it or
    ''' back. It keeps dbltotAdjtAmt, dblTotUnadjtAmt and the row's AdjtAmt, UnAdjtAmt and TotAdjAmt
    ''' in step. Clicks on other columns or on the header do nothing, and edit mode blocks the
    ''' handler entirely.
    ''' </summary>
    Private Sub FlxList_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxList.ClickEvent
        Try
            Dim intResp As Integer
            Dim ChqAmt As Double
            If mblnEditFlag = True Then Exit Sub
            ' The cheque amount is re-read from txtAmount on every click, so changing it between
            ' ticks changes what is left to allocate.
            ChqAmt = Val(txtAmount.Text)
            AdjAmt = 0
            If mblnEditFlag = True Then Exit Sub
            If FlxList.Col = EnumGridColumns.Status And FlxList.Row <> 0 And FlxList.TextMatrix(FlxList.Row, EnumGridColumns.DocID) <> "" Then

                If FlxList.TextMatrix(FlxList.Row, EnumGridColumns.Status) = "N" Or FlxList.TextMatrix(FlxList.Row, EnumGridColumns.Status) = "" Then
                    ' Once the ticked shares reach the cheque amount, no further invoice can be
                    ' ticked.
                    If Val(dbltotAdjtAmt) >= Val(ChqAmt) Then
                        MsgBox("Adjusted Amount Can't be More than Total Cheque Amount", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                    ' The cheque covers this invoice's remaining amount, so the row gets either
                    ' that whole amount or, when a smaller partial remainder exists, just the
                    ' remainder. Example: with a cheque of 1000, ticking an invoice with 600
                    ' unadjusted gives it 600 and leaves 400. A second tick on an invoice with 700
                    ' unadjusted gives it 400, leaving that invoice 300 unadjusted and the cheque
                    ' fully used.
                    If ChqAmt >= Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt)) Then
                        ' Here a dblTotUnadjtAmt of 0 means nothing has been ticked since the
                        ' totals were reset, so the full unadjusted amount is used rather than
                        ' zero.
                        If Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt)) > Math.Round(dblTotUnadjtAmt, 2) Then
                            If dblTotUnadjtAmt > 0 Then
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt) = Format(Math.Round(dblTotUnadjtAmt, 2), "0.00")
                                dbltotAdjtAmt = dbltotAdjtAmt + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt))
                                ' UnAdjtAmt is recomputed with the old TotAdjAmt before the next
                                ' line raises TotAdjAmt by AdjtAmt; swapping the two lines would
                                ' subtract this cheque's share twice.
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.InvAmt)) - (Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt))), 2), "0.00")
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)), 2), "0.00")
                            Else
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt)), 2), "0.00")
                                dbltotAdjtAmt = Math.Round(dbltotAdjtAmt, 2) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt))
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.InvAmt)) - (Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt))), 2), "0.00")
                                FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)), 2), "0.00")
                            End If
                        Else
                            FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt)), 2), "0.00")
                            dbltotAdjtAmt = Math.Round(dbltotAdjtAmt, 2) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt))
                            FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.InvAmt)) - (Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt))), 2), "0.00")
                            FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)), 2), "0.00")
                        End If
                        FlxList.TextMatrix(FlxList.Row, EnumGridColumns.Status) = "Y"
                        ' Remaining amount = cheque amount minus all ticked shares; this is what
                        ' the next tick can use.
                        dblTotUnadjtAmt = (Val(ChqAmt) - Val(dbltotAdjtAmt))
                    Else
                        ' The cheque is smaller than this invoice's unadjusted amount, so the row
                        ' takes whatever is left of the cheque. Example: with a cheque of 500 and
                        ' nothing ticked, an invoice with 800 unadjusted gets AdjtAmt 0 + (500 -
                        ' 0) = 500 and UnAdjtAmt 300, and nothing remains for other rows.
                        FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)) + (Val(ChqAmt) - Val(dbltotAdjtAmt)), 2), "0.00")
                        FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.InvAmt)) - (Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt))), 2), "0.00")
                        FlxList.TextMatrix(FlxList.Row, EnumGridColumns.Status) = "Y"
                        FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)) + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)), 2), "0.00")
                        dbltotAdjtAmt = dbltotAdjtAmt + Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt))
                        dblTotUnadjtAmt = (Val(ChqAmt) - Val(dbltotAdjtAmt))
                    End If
                Else

                    ' Unticking reverses this row's share. TotAdjAmt and the running total drop by
                    ' AdjtAmt, AdjtAmt returns to 0.00, and UnAdjtAmt becomes InvAmt - TotAdjAmt.
                    ' Example: the row that took 400 of a 700 invoice goes back to 700 unadjusted,
                    ' and the cheque's remainder rises by 400.
                    FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)) - Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt)), 2), "0.00")
                    dbltotAdjtAmt = dbltotAdjtAmt - Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt))
                    FlxList.TextMatrix(FlxList.Row, EnumGridColumns.AdjtAmt) = "0.00"
                    dblTotUnadjtAmt = (Val(ChqAmt) - Val(dbltotAdjtAmt))

                    FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)), 2), "0.00")
                    FlxList.TextMatrix(FlxList.Row, EnumGridColumns.UnAdjtAmt) = Format(Math.Round(Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.InvAmt)) - Val(FlxList.TextMatrix(FlxList.Row, EnumGridColumns.TotAdjAmt)), 2), "0.00")

                    FlxList.TextMatrix(FlxList.Row, EnumGridColumns.Status) = "N"
                End If

                ' The "#.00" format drops the leading zero, so a zero total shows as .00.
                txtAdjAmount.Text = Format(dbltotAdjtAmt, "#.00")
                txtBalAmount.Text = Format(dblTotUnadjtAmt, "#.00")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub txtchqNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtchqNo.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        AllowNumbersOnly(e)
        ' CheckDecimalPlaces receives the typed character's position in the current text, which is
        ' -1 when that character is not yet present, e.g. for the first decimal point.
        CheckDecimalPlaces(e, txtAmount.Text.IndexOf(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Checks the entry in a fixed order and stops at the first problem with a message, usually
    ''' focusing the offending control. It returns True only when every check passes. Any exception
    ''' is shown and leaves the result False, so CmdSave_Click does not save.
    ''' </summary>
    Private Function Validate() As Boolean
        Try
            Dim i As Integer
            Dim objBankreceipts As New BusServices.bsBankReceipt
            Dim dblAdjTotalAmt As Double
            Dim dblChqTotalAmt As Double
            Dim Datasetchkchknodate As DataSet
            Dim Selected As Boolean
            Dim frm As Form = Me.ParentForm
            Validate = False

            If icmbcustName.Text = "" Or icmbcustName.SelectedItem Is Nothing = True Then
                MsgBox("Select Customer Name", MsgBoxStyle.Information, "Message")
                If icmbcustName.Enabled = True Then icmbcustName.Focus()
                Exit Function
            End If

            ' A blank length parameter skips the cheque number checks entirely, even for an empty
            ' number. "0" or a non-numeric value means the number is required and at most 10
            ' characters; any other number means exactly that many characters after trimming.
            If gstrChequeNoLength <> "" Then
                If Val(gstrChequeNoLength) = 0 Then
                    If Trim(txtchqNo.Text) <> "" Then
                        If Len(Trim(txtchqNo.Text)) > 10 Then
                            MsgBox("Cheque No should be Max of Length 10 ", MsgBoxStyle.Information, "Message")
                            txtchqNo.Focus()
                            Exit Function
                        End If
                    Else
                        MsgBox("Cheque No is missing ", MsgBoxStyle.Information, "Message")
                        txtchqNo.Focus()
                        Exit Function
                    End If
                Else

                    If Trim(txtchqNo.Text) <> "" Then
                        If Len(Trim(txtchqNo.Text)) <> Val(gstrChequeNoLength) Then
                            MsgBox("Cheque No should be of Length " & gstrChequeNoLength, MsgBoxStyle.Information, "Message")
                            txtchqNo.Focus()
                            Exit Function
                        End If
                    Else
                        MsgBox("Cheque No is missing ", MsgBoxStyle.Information, "Message")
                        txtchqNo.Focus()
                        Exit Function
                    End If

                End If
            End If

            ' For new cheques only, a cheque number already used in bank receipts (type BR)
            ' produces a warning, not a block; answering Yes carries on.
            If mblnAddFlag = True Then
                ' Check for duplicate cheque number
                Datasetchkchknodate = New DataSet
                Datasetchkchknodate = objBankreceipts.GetChequeNo("BR", Trim(txtchqNo.Text), gStrLocCode, gStrCompCode)
                If Datasetchkchknodate.Tables(0).Rows.Count > 0 Then
                    Select Case MsgBox("This Cheque No is Aleady Exist For Bank Receipts" & vbCrLf & "Do You Wish To Continue", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Message")
                        Case MsgBoxResult.No
                            If txtchqNo.Visible = True And txtchqNo.Enabled = True And txtchqNo.ReadOnly = False Then txtchqNo.Focus()
                            Exit Function
                    End Select
                End If
                Datasetchkchknodate = Nothing
            End If

            ' Check whether Cheque Date is selected or not
            If dtpChqDate.Checked <> True Then
                MsgBox("Enter Cheque Date", MsgBoxStyle.Information, "Message")
                dtpChqDate.Focus()
                Exit Function
            End If

            ' A pay-in slip selection is always required here; SetBsProperties reads its col2.
            If Trim(icmbPayinslip.Text) = "" Or icmbPayinslip.SelectedItem Is Nothing = True Then
                MsgBox("PayIn Slip is missing", MsgBoxStyle.Information, "Message")
                icmbPayinslip.Focus()
                Exit Function
            End If
            ' Val of the text must be non-zero, so text that Val reads as 0 is refused as missing.
            If txtAmount.Text = "" Or Val(txtAmount.Text) = 0 Then
                MsgBox("Enter Cheque Amount", MsgBoxStyle.Information, "Message")
                txtAmount.Focus()
                Exit Function

            End If
            ' Bank and branch are checked in whichever source is visible, combo selection or free
            ' text, matching what SetBsProperties saves.
            If (icmbBank.Visible = True And (icmbBank.Text = "" Or icmbBank.SelectedItem Is Nothing = True)) Or (icmbBank.Visible = False And txtBank.Text = "") Then
                MsgBox("Enter Bank", MsgBoxStyle.Information, "Message")
                If icmbBank.Visible = True Then icmbBank.Focus()
                If txtBank.Visible = True Then txtBank.Focus()
                Exit Function
            End If
            If (icmbBranch.Visible = True And (icmbBranch.Text = "" Or icmbBranch.SelectedItem Is Nothing = True)) Or (icmbBranch.Visible = False And txtBranch.Text = "") Then
                MsgBox("Enter Branch", MsgBoxStyle.Information, "Message")
                If icmbBranch.Visible = True Then icmbBranch.Focus()
                If txtBranch.Visible = True Then txtBranch.Focus()
                Exit Function

            End If
            If mblnAddFlag = True Or mblnEditFlag = True Then
                ' Rows = 1 means only the header is present, e.g. after Find or Cancel without
                ' View.
                If FlxList.Rows = 1 Then
                    MsgBox("Select Invoices", MsgBoxStyle.Information, "Message")
                    Exit Function

                End If
            End If


            ' At least one row must carry Y in the status column.
            Selected = False
            For i = 1 To FlxList.Rows - 1
                If FlxList.TextMatrix(i, EnumGridColumns.Status) = "Y" Then
                    Selected = True
                    Exit For
                Else
                    Selected = False
                End If
            Next
            If Selected = False Then
                MsgBox("Select Atleast One Invoice", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            dblAdjTotalAmt = 0
            dblChqTotalAmt = 0
            dblChqTotalAmt = Val(txtAmount.Text)
            ' The running sum of ticked AdjtAmt values is compared with txtAmount after each row,
            ' both rounded to two places, so a sum of 1000.004 against a cheque of 1000 passes.
            For i = 1 To FlxList.Rows - 1
                If FlxList.TextMatrix(i, EnumGridColumns.Status) = "Y" Then
                    dblAdjTotalAmt = Val(dblAdjTotalAmt) + Val(FlxList.TextMatrix(i, EnumGridColumns.AdjtAmt))
                End If
                If Math.Round(Val(dblAdjTotalAmt), 2) > Math.Round(Val(dblChqTotalAmt), 2) Then
                    MsgBox("Adjusted Amount Can't be More than Total Cheque Amount", MsgBoxStyle.Information, "Message")
                    Exit Function

                End If
            Next

            If UCase(gstrBankBookMandatoryInChqDeposit) = "TRUE" Then
                If icmbBankBook.Text = "" Or icmbBankBook.SelectedItem Is Nothing = True Then
                    MsgBox("Select Bank Name", MsgBoxStyle.Information, "Message")
                    If icmbcustName.Enabled = True Then icmbcustName.Focus()
                    Exit Function
                End If
            End If
            Validate = True
            frm = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Function
    ''' <summary>
    ''' Packs the on-screen cheque into the PDCCheques object that Insert, Update and Delete take.
    ''' The customer, the pay-in slip and any visible bank or branch combo must have a selection,
    ''' because their SelectedItem values are read directly.
    ''' </summary>
    Private Function SetBsProperties() As BusServices.WsPDCMaster.PDCCheques
        Try
            Dim objbsPDC As New BusServices.WsPDCMaster.PDCCheques
            With objbsPDC
                If icmbBankBook.SelectedItem Is Nothing = False Then
                    .BankAccountNo = icmbBankBook.SelectedItem.col2
                Else
                    ' Without a bank book, the account number is the literal text "NULL".
                    .BankAccountNo = "NULL"
                End If
                ' Whichever control is visible, combo or text box, supplies the name; this matches
                ' chkNewBank_Click and FlxPDCList_DblClick.
                If icmbBank.Visible = True Then
                    .BankName = icmbBank.SelectedItem.col1
                Else
                    .BankName = txtBank.Text
                End If
                If icmbBranch.Visible = True Then
                    .BranchName = icmbBranch.SelectedItem.col1
                Else
                    .BranchName = txtBranch.Text
                End If
                .ChequeAmount = Val(txtAmount.Text)
                .ChequeDate = dtpChqDate.Value
                .CHQNO = txtchqNo.Text
                .cmbAccountCode = icmbcustName.SelectedItem.col2
                .CompCode = gStrCompCode
                ' The document type, sub-type and cheque type codes are fixed literals passed to
                ' the service as-is.
                .CONST_DOCTYPE_CHEQUES = "CQDD"
                .CONST_SUBDOCTYPE_BLANKCHEQUES = "BC"
                .CONST_SUBDOCTYPE_POSTDATEDCHEQUES = "PD"
                ' Empty after ClearControls for a new cheque; FlxPDCList_DblClick sets it to the
                ' loaded document's ID for Update and Delete.
                .DOC_ID = txtDocumentNumber.Tag
                .LOBCode = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .Payinslip = icmbPayinslip.SelectedItem.col2
                .REMARKS = txtRemarks.Text
                .strChequeType = "BR"
                .UserId = gstrUserId
                .SystemIp = gstrSystemIPAddress
                .PAY_IN_SLIP_DATE = dtpPayinslipDate.Value
                ' Val turns the slip number text into a number, so a blank or non-numeric slip
                ' number is sent as 0.
                .PAY_IN_SLIP_NO = Val(txtPayinSlipNo.Text)
            End With
            SetBsProperties = objbsPDC
            objbsPDC = Nothing
        Catch ex As Exception
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err

        End Try
    End Function
    ''' <summary>
    ''' Adds an empty PDC table with string columns DOC_ID, InvAmt, AdjtAmt, UnAdjtAmt and Status to
    ''' the DataSet passed in. The caller uses that same DataSet object, not the function's result,
    ''' which is never assigned. Calling it twice on one DataSet fails because the table name
    ''' already exists.
    ''' </summary>
    Private Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try

            Dim objBlanks As DataTable
            objBlanks = gridDS.Tables.Add("PDC")

            objBlanks.Columns.Add("DOC_ID", Type.GetType("System.String"))
            ' Empty-string defaults make a column left unset in a new row read as "" rather than
            ' DBNull.
            objBlanks.Columns("DOC_ID").DefaultValue = ""

            objBlanks.Columns.Add("InvAmt", Type.GetType("System.String"))
            objBlanks.Columns("InvAmt").DefaultValue = ""

            objBlanks.Columns.Add("AdjtAmt", Type.GetType("System.String"))
            objBlanks.Columns("AdjtAmt").DefaultValue = ""

            objBlanks.Columns.Add("UnAdjtAmt", Type.GetType("System.String"))
            objBlanks.Columns("UnAdjtAmt").DefaultValue = ""

            objBlanks.Columns.Add("Status", Type.GetType("System.String"))
            objBlanks.Columns("Status").DefaultValue = ""
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try

    End Function
    ''' <summary>
    ''' Copies every FlxList row marked Y into Tables(0) of DSGrd, which must be the PDC table from
    ''' GetGridDataSet. Amounts are copied as the grid's formatted text, and unticked rows are left
    ''' out, so the insert carries only the invoices this cheque pays.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As String
        Try
            AddGrdToDataSet = ""

            Dim intcntr As Integer
            Dim drNew As DataRow
            For intcntr = 1 To FlxList.Rows - 1
                If FlxList.TextMatrix(intcntr, EnumGridColumns.Status) = "Y" Then
                    drNew = DSGrd.Tables(0).NewRow
                    drNew.Item("DOC_ID") = FlxList.TextMatrix(intcntr, EnumGridColumns.DocID)
                    drNew.Item("InvAmt") = FlxList.TextMatrix(intcntr, EnumGridColumns.InvAmt)
                    drNew.Item("AdjtAmt") = FlxList.TextMatrix(intcntr, EnumGridColumns.AdjtAmt)
                    drNew.Item("UnAdjtAmt") = FlxList.TextMatrix(intcntr, EnumGridColumns.UnAdjtAmt)
                    drNew.Item("Status") = FlxList.TextMatrix(intcntr, EnumGridColumns.Status)
                    DSGrd.Tables(0).Rows.Add(drNew)
                End If
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            ' The error text is set as the return value, but the exception is then rethrown, so
            ' callers see the exception instead.
            AddGrdToDataSet = ex.Message
            Dim err As New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
            Throw err
        End Try
    End Function

    ''' <summary>
    ''' A double-click on a column header sorts the results. On a data row it loads that saved
    ''' cheque into the Details tab and its invoice lines into FlxList, then enables Edit and Delete
    ''' according to the rights.
    ''' </summary>
    Private Sub FlxPDCList_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlxPDCList.DblClick
        Dim TtlAdjAmt As Double
        Dim TtlUnAdjAmt As Double
        Try

            ' A header double-click on any column except the fixed one sorts instead of loading.
            If FlxPDCList.MouseRow = 0 And FlxPDCList.MouseCol <> 0 Then
                FlxPDCList.Visible = False
                FlexSort(FlxPDCList)
                FlxPDCList.Visible = True
                Exit Sub
            End If
            Dim objPDCMaster As New BusServices.bsPDCMaster
            Dim dsPDCdet As New DataSet
            Dim dsInvDet As New DataSet
            TtlAdjAmt = 0
            TtlUnAdjAmt = 0
            ' Tag keeps the document ID that SetBsProperties sends as DOC_ID; Text keeps the
            ' status that CmdDelete_Click tests for "Y".
            txtDocumentNumber.Tag = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.DocID)
            txtDocumentNumber.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.Status)
            icmbcustName.Text = ""
            icmbcustName.SelectedIndex = -1
            ' FindString matches the start of the item text and returns -1 when nothing matches,
            ' which leaves the combo unselected. Selecting the customer fires its change handler,
            ' which resets FlxList and empties the bank lists; that is why the invoice lines are
            ' loaded further down, after this.
            icmbcustName.SelectedIndex = icmbcustName.FindString(FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.ACC_NAME))
            icmbBankBook.Text = ""
            icmbBankBook.SelectedIndex = -1
            icmbBankBook.SelectedIndex = icmbBankBook.FindString(FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.BankBook))
            icmbPayinslip.Text = ""
            icmbPayinslip.SelectedIndex = -1
            icmbPayinslip.SelectedIndex = icmbPayinslip.FindString(FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.Payinslip))
            txtBank.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.BankName)
            txtBranch.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.Branch)
            ' The stored bank and branch names are shown in the text boxes with the combos hidden,
            ' so SetBsProperties reads them back from text.
            icmbBranch.Visible = False
            icmbBank.Visible = False
            ' Setting txtAmount also copies the amount into txtChqAmount through
            ' txtAmount_TextChanged, and the balance below depends on that copy.
            txtAmount.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.DOC_AMT)
            txtchqNo.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.CHQ_NO)
            ' Dates are restored by assigning the grid text to each picker's Text, which parses it
            ' as a date string.
            dtpChqDate.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.CHQ_DATE)
            txtRemarks.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.Remarks)
            txtPayinSlipNo.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.PAY_IN_SLIP_NO)
            dtpPayinslipDate.Text = FlxPDCList.TextMatrix(FlxPDCList.Row, EnumFlxPDCList.PAY_IN_SLIP_DATE)
            FlxList.Rows = 1
            dsPDCdet = objPDCMaster.GetPDCDetails(txtDocumentNumber.Tag, "")
            ' Every saved line is shown ticked Y with its stored adjusted and unadjusted amounts.
            ' Order details are fetched separately for each line with GetInvoiceDetails.
            If dsPDCdet.Tables(0).Rows.Count > 0 Then
                For intCntr As Integer = 0 To dsPDCdet.Tables(0).Rows.Count - 1
                    FlxList.Rows = FlxList.Rows + 1
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.DocID) = dsPDCdet.Tables(0).Rows(intCntr).Item("INV_ID")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.DocNo) = dsPDCdet.Tables(0).Rows(intCntr).Item("INV_NO")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.DocDate) = dsPDCdet.Tables(0).Rows(intCntr).Item("INV_DATE")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.InvAmt) = dsPDCdet.Tables(0).Rows(intCntr).Item("INV_AMT")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.AdjtAmt) = dsPDCdet.Tables(0).Rows(intCntr).Item("ADJAMT")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.UnAdjtAmt) = dsPDCdet.Tables(0).Rows(intCntr).Item("UNADJAMT")
                    FlxList.TextMatrix(intCntr + 1, EnumGridColumns.Status) = "Y"
                    dsInvDet = objPDCMaster.GetInvoiceDetails(dsPDCdet.Tables(0).Rows(intCntr).Item("INV_ID"))
                    If dsInvDet.Tables(0).Rows.Count > 0 Then
                        FlxList.TextMatrix(intCntr + 1, EnumGridColumns.OrderNo) = dsInvDet.Tables(0).Rows(0).Item("ORDER_NO")
                        FlxList.TextMatrix(intCntr + 1, EnumGridColumns.Orderdate) = dsInvDet.Tables(0).Rows(0).Item("ORDER_DATE")
                        FlxList.TextMatrix(intCntr + 1, EnumGridColumns.OrderRefNo) = IIf((IsDBNull(dsInvDet.Tables(0).Rows(0).Item("ORDER_REF_NO"))), "-", dsInvDet.Tables(0).Rows(0).Item("ORDER_REF_NO"))
                        FlxList.TextMatrix(intCntr + 1, EnumGridColumns.OrderRefDate) = IIf((IsDBNull(dsInvDet.Tables(0).Rows(0).Item("ORDER_REF_DATE"))), "-", dsInvDet.Tables(0).Rows(0).Item("ORDER_REF_DATE"))
                        FlxList.TextMatrix(intCntr + 1, EnumGridColumns.DueDate) = IIf((IsDBNull(dsInvDet.Tables(0).Rows(0).Item("DUE_DATE"))), "", dsInvDet.Tables(0).Rows(0).Item("DUE_DATE"))
                    End If

                    TtlAdjAmt = TtlAdjAmt + Val(FlxList.TextMatrix(intCntr + 1, EnumGridColumns.AdjtAmt))
                Next
            End If
            ' Balance = cheque amount minus the sum of the lines' AdjtAmt, e.g. 1000 and 750 show
            ' 750.00 and 250.00. The running totals used for ticking are not set here.
            txtAdjAmount.Text = Format(TtlAdjAmt, "#.00")
            TtlUnAdjAmt = Val(txtChqAmount.Text) - Val(Format(TtlAdjAmt, "#.00"))
            txtBalAmount.Text = Format(TtlUnAdjAmt, "#.00")

            ssTabMain.SelectedIndex = 0
            ' Column 13 is EnumGridColumns.TotAdjAmt, which is not filled for saved lines;
            ' ClearControls shows it again.
            FlxList.ColWidth(13) = 0
            If mblnCanEdit = True Then
                CmdEdit.Enabled = True
            End If

            If mblnCanDelete = True Then
                CmdDelete.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the cheque loaded by FlxPDCList_DblClick after confirmation. A status of Y, which
    ''' the message describes as already converted into a receipt, blocks the delete. No discards
    ''' the form through CmdCancel_Click, and Cancel keeps it.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim strMessage As String
        Try
            Dim objPDCMaster As New BusServices.bsPDCMaster

            If txtDocumentNumber.Text = "Y" Then
                MsgBox("This PDC is already converted into Receipt.So Can't Delete...", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Select Case MsgBox("Do you wish to Delete Current Cheque ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)

                Case MsgBoxResult.Yes
                    Cursor = Cursors.AppStarting
                    Dim bsPDC As New BusServices.WsPDCMaster.PDCCheques
                    ' The delete request is built from the on-screen fields the same way as a
                    ' save, with DOC_ID taken from txtDocumentNumber.Tag.
                    bsPDC = SetBsProperties()
                    strMessage = objPDCMaster.Delete(bsPDC)
                    MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                    CmdCancel_Click(sender, e)
                    Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode on the loaded cheque, leaving only Save and Cancel on and making the bank
    ''' book selectable. mblnEditFlag makes the grid click handler and cmdView return at once, so
    ''' only header fields can change, and CmdSave_Click sends them through Update.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Try

            icmbBankBook.Enabled = True
            mblnEditFlag = True
            CmdSave.Enabled = True
            CmdAdd.Enabled = False
            CmdEdit.Enabled = False
            CmdSave.Enabled = True
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            FlxList.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Typing in the results grid searches incrementally through FlexFind, which keeps the typed
    ''' text in lblSearchCriteria. The "Searching For" label hides again once that text is empty,
    ''' and typing is ignored when there are no result rows.
    ''' </summary>
    Private Sub FlxPDCList_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FlxPDCList.KeyPressEvent
        If FlxPDCList.Rows > 1 Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            FlexFind(FlxPDCList, lblSearchCriteria, e.keyAscii)
            If Len(lblSearchCriteria.Text) = 0 Then lblSearch.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves a customer combo, this proposes that customer's default bank book and
    ''' loads the customer's banks into both the bank and branch combos. The bank book is cleared
    ''' first, so leaving the combo replaces any bank book chosen earlier.
    ''' </summary>
    Private Sub icmbcustName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbcustName.Validated
        Try

            icmbBankBook.SelectedIndex = -1
            icmbBankBook.Text = ""
            If icmbcustName.SelectedItem Is Nothing = False Then

                ' Reads BANKBOOK from SourceDataTable at SelectedIndex, which relies on the
                ' combo's items being in the same order as its source table rows.
                If IsDBNull(icmbcustName.SourceDataTable.Rows(icmbcustName.SelectedIndex)("BANKBOOK")) = False Then
                    icmbBankBook.Text = icmbcustName.SourceDataTable.Rows(icmbcustName.SelectedIndex)("BANKBOOK")
                    icmbBankBook.SelectedIndex = icmbBankBook.FindString(icmbBankBook.Text)
                End If

                Dim ds As New DataSet
                Dim objBsPDCMaster As New BusServices.bsPDCMaster
                Dim UtObj As New Utilities.Utilities
                ' The bank and branch combos are filled from the same rows in the same order, so
                ' index i is the same account in both; the two SelectedIndexChanged handlers rely
                ' on this. When no rows come back, the lists are left as they were.
                ds = objBsPDCMaster.GetBank(gStrCompCode, gStrLocCode, icmbcustName.SelectedItem.col2)
                If ds.Tables(0).Rows.Count > 0 Then
                    Dim strArr() As String = New String() {"Bank_Name", "Bank_Accno", "Bank_Branch"}
                    UtObj.Fill_IBISCombo(icmbBank, ds, strArr)
                    Dim strArr1() As String = New String() {"Bank_Branch", "Bank_Accno", "Bank_Name"}
                    UtObj.Fill_IBISCombo(icmbBranch, ds, strArr1)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a branch selects the bank at the same index; icmbcustName_Validated explains why
    ''' the rows line up.
    ''' </summary>
    Private Sub icmbBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbBranch.SelectedIndexChanged
        If icmbBranch.SelectedItem Is Nothing = False Then
            icmbBank.SelectedIndex = icmbBranch.SelectedIndex
        Else
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the branch handler: selecting a bank selects the branch at the same index.
    ''' </summary>
    Private Sub icmbBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbBank.SelectedIndexChanged
        If icmbBank.SelectedItem Is Nothing = False Then
            icmbBranch.SelectedIndex = icmbBank.SelectedIndex
        Else
        End If
    End Sub

    ''' <summary>
    ''' The Delete key clears the code combo, just as the name combo's KeyDown does.
    ''' </summary>
    Private Sub icmbCustCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles icmbCustCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            icmbCustCode.Text = ""
            icmbCustCode.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of icmbcustName_SelectedIndexChanged: it keeps the name combo in step through
    ''' col3 text and resets the invoice grid and bank lists, except in edit mode.
    ''' </summary>
    Private Sub icmbCustCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbCustCode.SelectedIndexChanged
        If mblnEditFlag = True Then Exit Sub
        If Not icmbCustCode.SelectedItem Is Nothing Then
            icmbcustName.Text = icmbCustCode.SelectedItem.col3
        Else
            icmbcustName.Text = ""
            icmbcustName.SelectedIndex = -1
        End If
        FlxList.Rows = 1
        FlxList.Rows = 2
        txtInformation.Text = ""
        icmbBranch.Items.Clear()
        icmbBank.Items.Clear()
    End Sub

    ''' <summary>
    ''' Leaving the code combo runs the same bank book and bank list loading as leaving the name
    ''' combo.
    ''' </summary>
    Private Sub icmbCustCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbCustCode.Validated
        icmbcustName_Validated(sender, e)
    End Sub

    Private Sub txtDocumentNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDocumentNumber.TextChanged

    End Sub

    Private Sub icmbPayinslip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbPayinslip.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Mirrors the typed amount into the read-only total in the bottom panel; FlxPDCList_DblClick
    ''' computes the balance from that copy.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        txtChqAmount.Text = txtAmount.Text
    End Sub
End Class
