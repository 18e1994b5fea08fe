Imports BusServices
Imports Utilities
Imports system.Windows.Forms
Imports System.Data
Imports System.Math

''' <summary>
''' Lets the user pick a customer account, load its open debit and credit documents into the flex
''' grid, and type an adjustment amount for each document; the matching is saved only when adjusted
''' debits equal adjusted credits. Add unlocks editing and View, and View calls FillDataGrid and
''' Filldata to build one grid row per document with its open balance. Clicking an adjust cell
''' floats txtDebit or txtCredit over that cell, and their Validating handlers write the value back
''' into the grid, recompute the totals and move the editor to the next row. Save runs
''' ValidateField, which checks limits and the zero balance and re-reads the server data to catch
''' changes; AddgrdToDataset then copies the grid into a DataSet for InsertMatching. The grid holds
''' all working state, addressed by the EnumMatching column indices, while mblnAddFlag and the
''' rights flags decide what the user may do.
''' </summary>
Public Class FrmMatching
    ''' <summary>
    ''' Re-entry guard for SetGridControl. SetControl sets it False, and SetGridControl puts it back
    ''' to True after both overlay boxes are placed, so a nested call made while positioning does
    ''' nothing.
    ''' </summary>
    Dim blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' True only between a successful Add and the next ClearForm. The grid click handler checks it,
    ''' so the adjust cells can be edited only in add mode.
    ''' </summary>
    Private mblnAddFlag As Boolean
    ''' <summary>
    ''' Built once from gstrFilePath_IbisParameter when the form is created. ValidateField reads the
    ''' gblnSingleInvoice parameter from this file, while FillAccounts builds the same path inline.
    ''' </summary>
    Dim xmlfilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"

#Region "FlexGrid Constants"

    ''' <summary>
    ''' Grid column indices. They start at 1 because column 0 is the narrow fixed row-header column.
    ''' LastColumn is not a real column; it is the count passed to Cols, so columns run from 0 to
    ''' 27. Filldata and the click handler also use the literal indices 2, 8 and 9, which match
    ''' DocID, DocDueDate and DocAmount. Reordering members would break those reads as well as the
    ''' widths and headers.
    ''' </summary>
    Private Enum EnumMatching
        TransactID = 1
        DocID
        TranAccountID
        Lob
        DocumentType
        DocumentNo
        DocumentDate
        DocDueDate
        DocAmount
        DebitCreditAmount
        Drcr2
        DebitAmount
        CreditAmount
        AdjustedAmount
        CreditBalanceAmount
        DebitBalanceAmount
        DrCr
        BalanceAmount
        Drcr1
        AdjustDebitAmount
        AdjustCreditAmount
        yn
        ArapTransactID
        ArapSeqID
        DebitDummy
        CreditDummy
        SeqID
        LastColumn
    End Enum
#End Region
    ''' <summary>
    ''' Rights flags passed to Main.SetRightsAndlabels1 on load. Within this class only mblnCanAdd
    ''' and mblnCanSave are read; they gate the Add and Save buttons and their keyboard shortcuts.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Passed to SetRightsAndlabels1 in the Load handler, so the caller must assign it before the
    ''' form loads.
    ''' </summary>
    Public strMnuItem As String
    Private Sub FrmMatching_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Any failure during rights setup or the first clear and load is shown both in txtInformation
    ''' and in a critical message box, and the form stays open.
    ''' </summary>
    Private Sub FrmMatching_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            BrowseState()
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' ClearForm runs first to empty every field and reset the grid to one blank data row. LoadForm
    ''' then applies the column layout and fills the account combos. Failures are rethrown with the
    ''' form type and the name of the failing method appended.
    ''' </summary>
    Public Sub BrowseState()
        Try
            ClearForm()
            LoadForm()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & (ex.TargetSite.Name))
        End Try
    End Sub

    Public Sub ClearForm()
        ' Always True, so the Add button's enabled state below ends up equal to mblnCanAdd.
        Dim mblnfalse As Boolean = True
        Try
            txtInformation.Text = ""
            cmbAccounts.Text = ""
            cmbAccounts.SelectedIndex = -1
            txtUnAdjCredit.Text = ""
            txtUnAdjDebit.Text = ""
            txtAdjBalance.Text = ""
            txtAdjCredit.Text = ""
            txtAdjDebit.Text = ""
            dtpDocDate.Checked = False
            ' Shrinking the grid to the header row discards every data row, and growing it back to
            ' two adds one empty data row. This pair is the grid's clear idiom throughout the
            ' form.
            flxMatching.Rows = 1
            flxMatching.Rows = 2
            txtInformation.Clear()
            mblnAddFlag = False
            cmdAdd.Enabled = mblnfalse And mblnCanAdd
            CmdSave.Enabled = False
            ' Hides the floating debit and credit editors so that no stale overlay stays above the
            ' emptied grid.
            GridControls(False)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & (ex.TargetSite.Name))
        End Try
    End Sub

    Public Sub LoadForm()
        Try
            ' The integer 0 becomes the text "0" through implicit conversion.
            txtAdjBalance.Text = 0
            ' The column count must be set before any TextMatrix write, because cells in columns
            ' at or beyond Cols do not exist.
            Me.flxSettingLoad()
            GridControls(False)
            FillAccounts()
            CmdSave.Enabled = False
            ' View stays disabled until Add succeeds, so documents can only be loaded inside an
            ' add session.
            cmdView.Enabled = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & (ex.TargetSite.Name))
        End Try
    End Sub

    Public Sub FillAccounts()
        Dim strSortArray() As String
        Dim strDisplyArray() As String
        Dim cstFrcScheme As New bsFrcStandAlone
        Dim ds As New DataSet
        Dim cstUtilities As New Utilities.Utilities
        Dim cstMisc As New BusServices.bsMiscelleanous
        Dim clsMatching As New BusServices.bsMatching
        Try

            ' Loads the account list for the current location, LOB and company. The combos are
            ' left untouched when the list is empty.
            ds = clsMatching.GetCustomer_Matching(gStrLocCode, gStrLOBCode, gStrCompCode, "%", "D", "%")
            If ds.Tables(0).Rows.Count > 0 Then
                With cstUtilities
                    ' The gblnCustomerCitywise parameter selects ACC_NAME_CITY or ACC_NAME as the
                    ' name column. Only the exact text TRUE, in any letter case, switches to the
                    ' city form.
                    If UCase(cstMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then
                        ' cmbAccounts shows name, code and id in that order, so its col2 is the
                        ' code and col3 is acc_id. cmdView and ValidateField pass col3 to
                        ' FillDataGrid as the account.
                        strDisplyArray = New String() {"ACC_NAME_CITY", "ACC_CODE", "acc_id"}
                        ' cmbCustCode puts the code first and the name second, so its col2 is the
                        ' name. Each combo's SelectedIndexChanged handler copies its own col2 into
                        ' the other combo's text.
                        strSortArray = New String() {"ACC_CODE", "ACC_NAME_CITY", "acc_id"}
                    Else
                        strDisplyArray = New String() {"ACC_NAME", "ACC_CODE", "acc_id"}
                        strSortArray = New String() {"ACC_CODE", "ACC_NAME", "acc_id"}
                    End If
                    .Fill_IBISCombo(cmbAccounts, ds, strDisplyArray)
                    ' The sort is applied only after cmbAccounts is filled, so cmbAccounts keeps
                    ' the order the service returned. cmbCustCode gets a sorted copy from ToTable.
                    ds.Tables(0).DefaultView.Sort = "ACC_CODE"
                    .Fill_IBISCombo(cmbCustCode, ds.Tables(0).DefaultView.ToTable, strSortArray)
                End With
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & (ex.TargetSite.Name))
        End Try
        cstUtilities = Nothing
        ds = Nothing

    End Sub
    ''' <summary>
    ''' Requires an account to be selected. All summary boxes are emptied before the reload, because
    ''' Filldata adds onto txtUnAdjDebit and txtUnAdjCredit through Val, and Val treats an empty box
    ''' as 0.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim mstrData As New DataSet
        Dim cstMatching As New BusServices.bsMatching
        Dim dsTemp As New DataSet
        Try
            txtInformation.Text = ""
            txtUnAdjDebit.Clear()
            txtUnAdjCredit.Clear()
            txtAdjCredit.Clear()
            txtAdjDebit.Clear()
            txtAdjBalance.Clear()
            If cmbAccounts.SelectedItem IsNot Nothing Then
                ' The login date is sent as the cutoff. ValidateField repeats this call with the
                ' same arguments to detect changes made since the load, so the two calls must stay
                ' in step.
                mstrData = cstMatching.FillDataGrid(gStrCompCode, gStrLocCode, gStrLOBCode, cmbAccounts.SelectedItem.col3, gStrLoginDate)

                If mstrData.Tables(0).Rows.Count > 0 Then
                    GridControls(False)
                    txtUnAdjCredit.Text = ""
                    txtUnAdjDebit.Text = ""
                    Filldata(mstrData)
                Else
                    ' An empty result still leaves the header plus one blank data row, and the
                    ' message is shown in the information box.
                    flxMatching.Rows = 1
                    flxMatching.Rows = 2
                    GridControls(False)
                    txtInformation.Text = "No Records Present"
                End If
            Else
                MsgBox("Select the Account Information", MsgBoxStyle.Information, "Message")
                cmbAccounts.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim blnFalse As Boolean = True
        ' Also runs from the form's keyboard shortcut, so it repeats the rights and enabled checks
        ' instead of relying on the button being disabled.
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then
            Exit Sub
        End If
        Dim cstUtilities As New Utilities.Utilities
        Try
            ' Documents cannot be entered when the login location is HDOF; the user is told and
            ' nothing else changes.
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' ClearForm runs before the date check, so a refused date still leaves the form
            ' emptied, with Add enabled according to the rights flag.
            ClearForm()
            Dim mobjMisc As New bsMiscelleanous
            Dim mstrResult As String
            Dim mDate As Date
            ' A non-empty result means the login date is not accepted. The message is shown with
            ' mDate appended in UI date format, and add mode is not entered.
            mstrResult = mobjMisc.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, mDate, gStrLOBCode)
            If mstrResult <> "" Then
                Cursor = Cursors.Arrow
                MsgBox(mstrResult & "" & cstUtilities.DateInUIFormat(mDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If
            ' blnFalse is always True, so Save is enabled exactly when the user has save rights.
            CmdSave.Enabled = blnFalse And mblnCanSave
            cmdAdd.Enabled = False
            cmdView.Enabled = True
            mblnAddFlag = True
            ' The matching date is fixed to the login date and the picker is locked. ValidateField
            ' still requires it to be checked, and Save sends its value to InsertMatching.
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            dtpDocDate.Enabled = False
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Public Sub flxSettingLoad()
        With flxMatching
            ' LastColumn is 28, which gives columns 0 through 27 and covers every real member of
            ' EnumMatching.
            .Cols = EnumMatching.LastColumn
            flxColWidth()
            flxColHeader()
            flxColAlignment()
        End With
    End Sub
    Public Sub flxColWidth()
        With flxMatching
            ' Widths are in twips. A width of 0 hides a column that still carries ids and working
            ' values read by validation and by AddgrdToDataset.
            .set_ColWidth(0, 350)
            .set_ColWidth(EnumMatching.AdjustCreditAmount, 2000)
            .set_ColWidth(EnumMatching.AdjustDebitAmount, 2000)
            .set_ColWidth(EnumMatching.AdjustedAmount, 1300)
            .set_ColWidth(EnumMatching.ArapSeqID, 0)
            .set_ColWidth(EnumMatching.ArapTransactID, 0)
            .set_ColWidth(EnumMatching.BalanceAmount, 1200)
            .set_ColWidth(EnumMatching.CreditAmount, 0)
            .set_ColWidth(EnumMatching.CreditBalanceAmount, 0)
            .set_ColWidth(EnumMatching.CreditDummy, 0)
            .set_ColWidth(EnumMatching.DebitAmount, 0)
            .set_ColWidth(EnumMatching.DebitBalanceAmount, 0)
            .set_ColWidth(EnumMatching.DebitCreditAmount, 0)
            .set_ColWidth(EnumMatching.DebitDummy, 0)
            .set_ColWidth(EnumMatching.DocDueDate, 1200)
            .set_ColWidth(EnumMatching.DocID, 0)
            .set_ColWidth(EnumMatching.DocumentNo, 1500)
            .set_ColWidth(EnumMatching.DocumentType, 1500)
            .set_ColWidth(EnumMatching.DocumentDate, 1500)
            .set_ColWidth(EnumMatching.DrCr, 0)
            .set_ColWidth(EnumMatching.Drcr1, 0)
            ' Drcr2 is the only visible side marker; it shows Dr or Cr and decides which floating
            ' editor is writable.
            .set_ColWidth(EnumMatching.Drcr2, 450)
            .set_ColWidth(EnumMatching.Lob, 0)
            .set_ColWidth(EnumMatching.DocAmount, 1300)
            .set_ColWidth(EnumMatching.SeqID, 0)
            .set_ColWidth(EnumMatching.TranAccountID, 0)
            .set_ColWidth(EnumMatching.TransactID, 0)
            .set_ColWidth(EnumMatching.yn, 0)
        End With

    End Sub
    Public Sub flxColHeader()
        With flxMatching
            ' Only visible columns get a heading; the hidden ones keep empty header text.
            .set_TextMatrix(0, EnumMatching.AdjustCreditAmount, "Adjust CrAmt")
            .set_TextMatrix(0, EnumMatching.AdjustDebitAmount, "Adjust DrAmt")
            .set_TextMatrix(0, EnumMatching.AdjustedAmount, "Adjusted Amt")
            .set_TextMatrix(0, EnumMatching.BalanceAmount, "UnAdj.Balance")
            .set_TextMatrix(0, EnumMatching.DocDueDate, "DueDate")
            .set_TextMatrix(0, EnumMatching.DocumentNo, "D.No")
            .set_TextMatrix(0, EnumMatching.DocumentType, "Doc.Type")
            .set_TextMatrix(0, EnumMatching.DocumentDate, "Doc.Date")
            .set_TextMatrix(0, EnumMatching.DocAmount, "D.Amt")
        End With

    End Sub

    Public Sub flxColAlignment()
        With flxMatching
            .set_ColAlignment(EnumMatching.DocumentType, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(EnumMatching.DocumentNo, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(EnumMatching.DocumentDate, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(EnumMatching.DocDueDate, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(EnumMatching.AdjustCreditAmount, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(EnumMatching.AdjustDebitAmount, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(EnumMatching.AdjustedAmount, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(EnumMatching.BalanceAmount, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(EnumMatching.DocAmount, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        End With
    End Sub
    ''' <summary>
    ''' Shows or hides both floating editors together. Which of them can be typed in is decided
    ''' separately through ReadOnly.
    ''' </summary>
    Public Sub GridControls(ByVal status As Boolean)
        txtDebit.Visible = status
        txtCredit.Visible = status
    End Sub
    ''' <summary>
    ''' Writes one grid row per record in table 0. After each record a new empty row is appended and
    ''' becomes current, so a filled grid always ends with one blank row. AddgrdToDataset relies on
    ''' that trailing row when it stops one row early.
    ''' </summary>
    Public Sub Filldata(ByVal dstDatgrd As DataSet)
        Dim dtr As DataRow
        Dim dtr1 As DataRow
        Dim introw As Integer = 1
        flxMatching.Rows = 1
        flxMatching.Rows = 2
        With dstDatgrd
            For Each dtr In .Tables(0).Rows
                ' The ARAP ids and the due date may be null; they are stored as empty text, and
                ' the due-date highlight below is skipped when the date is empty.
                flxMatching.set_TextMatrix(introw, EnumMatching.ArapTransactID, IIf(IsDBNull(dtr.Item("ArapTransactID")), "", dtr.Item("ArapTransactID")))
                flxMatching.set_TextMatrix(introw, EnumMatching.ArapSeqID, IIf(IsDBNull(dtr.Item("ArapSeqID")), "", dtr.Item("ArapSeqID")))
                flxMatching.set_TextMatrix(introw, EnumMatching.TransactID, dtr.Item("TransactID"))
                flxMatching.set_TextMatrix(introw, EnumMatching.SeqID, dtr.Item("SeqId"))
                flxMatching.set_TextMatrix(introw, EnumMatching.DocID, dtr.Item("Doc_ID"))
                flxMatching.set_TextMatrix(introw, EnumMatching.TranAccountID, dtr.Item("Acc_ID"))
                flxMatching.set_TextMatrix(introw, EnumMatching.Lob, dtr.Item("Lob_Id"))
                flxMatching.set_TextMatrix(introw, EnumMatching.DocumentDate, dtr.Item("Doc_Date"))
                flxMatching.set_TextMatrix(introw, EnumMatching.DocDueDate, IIf(IsDBNull(dtr.Item("Due_Date")), "", dtr.Item("Due_Date")))
                flxMatching.set_TextMatrix(introw, EnumMatching.DocumentType, dtr.Item("Doc_Type"))
                flxMatching.set_TextMatrix(introw, EnumMatching.DocAmount, dtr.Item("DOC_AMT"))
                ' Column 8 is DocDueDate. When the due date is later than the login date,
                ' PaintFgRows is called with introw as both row bounds and column bounds 1 to
                ' LastColumn, and PaintFgRows treats the upper column bound as exclusive.
                If flxMatching.get_TextMatrix(introw, EnumMatching.DocDueDate) <> "" Then
                    If CDate(flxMatching.get_TextMatrix(introw, 8)) > gStrLoginDate Then
                        PaintFgRows(flxMatching, introw, introw, 1, EnumMatching.LastColumn)
                    End If
                End If
                ' Both branches store user_Doc_No, so the document number always comes from that
                ' field whatever the type or sub type.
                If flxMatching.get_TextMatrix(introw, EnumMatching.DocumentType) = "Journal" Or _
                   flxMatching.get_TextMatrix(introw, EnumMatching.DocumentType) = "Bank Payment" Or _
                   flxMatching.get_TextMatrix(introw, EnumMatching.DocumentType) = "Bank Receipt" Or _
                   dtr("doc_sub_type") = "OB" Then
                    flxMatching.set_TextMatrix(introw, EnumMatching.DocumentNo, dtr.Item("user_Doc_No"))
                Else
                    flxMatching.set_TextMatrix(introw, EnumMatching.DocumentNo, dtr.Item("user_Doc_No"))
                End If
                ' Zero is stored as "0" and any other value with the ".00" format. For example
                ' 1000 becomes 1000.00, while 0.5 becomes .50 without a leading zero, which Val
                ' still reads as 0.5.
                flxMatching.set_TextMatrix(introw, EnumMatching.DebitAmount, IIf(Val(dtr.Item("DAmount")) = 0, 0, Format(Val(dtr.Item("DAmount")), ".00")))

                flxMatching.set_TextMatrix(introw, EnumMatching.CreditAmount, IIf(Val(dtr.Item("CAmount")) = 0, 0, Format(Val(dtr.Item("CAmount")), ".00")))
                flxMatching.set_TextMatrix(introw, EnumMatching.DrCr, "Dr")
                flxMatching.set_TextMatrix(introw, EnumMatching.Drcr1, "Dr")
                ' A debit row gets its balance and the Dr marker only when DAmount differs from
                ' ArapCreditAmt. When they are equal the document counts as fully adjusted and its
                ' balance and marker columns stay empty.
                If Val(dtr.Item("DAmount")) <> 0 Then
                    If Val(dtr.Item("DAmount")) <> Val(dtr.Item("ArapCreditAmt")) Then
                        ' Partial case, worked through: with DAmount 1000 and ArapCreditAmt 400,
                        ' AdjustedAmount becomes 400.00, both DebitBalanceAmount and BalanceAmount
                        ' become 600.00, and 600.00 is added to txtUnAdjDebit. The subtraction of
                        ' two cell strings relies on implicit numeric conversion.
                        If flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount) <> 0 And Val(dtr.Item("ArapCreditAmt")) <> 0 Then
                            flxMatching.set_TextMatrix(introw, EnumMatching.AdjustedAmount, Format(Val(dtr.Item("ArapCreditAmt")), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.DebitBalanceAmount, Format(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.BalanceAmount, Format(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount), ".00"))
                            txtUnAdjDebit.Text = Format(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount) + Val(txtUnAdjDebit.Text), ".00")
                        Else
                            ' With no earlier adjustment, the whole debit stays open:
                            ' AdjustedAmount is 0.00 and both balances equal DebitAmount.
                            flxMatching.set_TextMatrix(introw, EnumMatching.AdjustedAmount, "0.00")
                            flxMatching.set_TextMatrix(introw, EnumMatching.DebitBalanceAmount, Format(Val(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount)), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.BalanceAmount, Format(Val(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount)), ".00"))
                            txtUnAdjDebit.Text = Format(flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount) + Val(txtUnAdjDebit.Text), ".00")
                        End If
                        ' DebitCreditAmount repeats the amount of whichever side applies. A row
                        ' with both amounts non-zero ends up with the credit values, because the
                        ' credit block runs second and overwrites the shared columns.
                        flxMatching.set_TextMatrix(introw, EnumMatching.DebitCreditAmount, flxMatching.get_TextMatrix(introw, EnumMatching.DebitAmount))
                        flxMatching.set_TextMatrix(introw, EnumMatching.Drcr2, "Dr")
                    End If
                End If
                ' Mirrors the debit block with CAmount and ArapDebitAmt. The open credit goes to
                ' CreditBalanceAmount and BalanceAmount, and its total to txtUnAdjCredit.
                If Val(dtr.Item("CAmount")) <> 0 Then
                    If Val(dtr.Item("CAmount")) <> Val(dtr("ArapDebitAmt")) Then
                        If flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount) <> 0 And Val(dtr("ArapDebitAmt")) <> 0 Then
                            flxMatching.set_TextMatrix(introw, EnumMatching.AdjustedAmount, Format(Val(dtr.Item("ArapDebitAmt")), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.CreditBalanceAmount, Format(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.BalanceAmount, Format(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount), ".00"))
                            txtUnAdjCredit.Text = Format(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount) + Val(txtUnAdjCredit.Text), ".00")
                        Else
                            flxMatching.set_TextMatrix(introw, EnumMatching.AdjustedAmount, "0.00")
                            flxMatching.set_TextMatrix(introw, EnumMatching.CreditBalanceAmount, Format(CDbl(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount)), ".00"))
                            flxMatching.set_TextMatrix(introw, EnumMatching.BalanceAmount, Format(CDbl(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount)), ".00"))
                            txtUnAdjCredit.Text = Format(flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount) - flxMatching.get_TextMatrix(introw, EnumMatching.AdjustedAmount) + Val(txtUnAdjCredit.Text), ".00")
                        End If
                        flxMatching.set_TextMatrix(introw, EnumMatching.DebitCreditAmount, flxMatching.get_TextMatrix(introw, EnumMatching.CreditAmount))
                        flxMatching.set_TextMatrix(introw, EnumMatching.Drcr2, "Cr")
                    End If
                End If
                ' The dataset must contain a table named InvInPDC. A row whose DocID, column 2,
                ' equals an Inv_Id there gets a GreenYellow background in every column from 1 to
                ' the last.
                For Each dtr1 In .Tables("InvInPDC").Rows
                    If flxMatching.get_TextMatrix(introw, 2) = dtr1("Inv_Id") Then
                        For intCol As Integer = 1 To flxMatching.Cols - 1
                            flxMatching.Row = introw
                            flxMatching.Col = intCol
                            flxMatching.CellBackColor = Color.GreenYellow
                        Next
                    End If
                Next
                flxMatching.Rows = flxMatching.Rows + 1
                flxMatching.Row = flxMatching.Rows - 1
                introw = introw + 1
            Next
        End With
    End Sub

    ''' <summary>
    ''' Saves the current cell, sets the grid's overall BackColor to white, then paints each cell in
    ''' the range SlateBlue with white text. The column range excludes tocol. The current cell is
    ''' restored afterwards, because CellBackColor and CellForeColor act on whichever cell is
    ''' current.
    ''' </summary>
    Public Sub PaintFgRows(ByVal fg As AxMSFlexGridLib.AxMSFlexGrid, ByVal fromrow As Long, ByVal toRow As Long, ByVal fromcol As Long, ByVal tocol As Long)
        Dim CurrentRow As Integer = fg.Row
        Dim CurrentCol As Integer = fg.Col
        fg.BackColor = Color.White
        For intRow As Long = fromrow To toRow
            fg.Row = intRow
            For intCol As Long = fromcol To tocol - 1
                fg.Col = intCol
                fg.RowSel = intRow
                fg.CellBackColor = Color.SlateBlue
                fg.CellForeColor = Color.White
            Next
        Next
        fg.Row = CurrentRow
        fg.Col = CurrentCol
    End Sub

    Private Sub flxMatching_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxMatching.EnterCell
    End Sub

    ''' <summary>
    ''' Places txtDebit over the AdjustDebitAmount cell and txtCredit over the AdjustCreditAmount
    ''' cell of iRow. SetControl leaves the grid's current cell there, so callers that read Row
    ''' afterwards see iRow.
    ''' </summary>
    Public Sub SetGridControl(ByVal iRow As Integer)
        If blnIsInEnterCell = True Then
            blnIsInEnterCell = False
            SetControl(txtDebit, iRow, EnumMatching.AdjustDebitAmount, flxMatching)
            SetControl(txtCredit, iRow, EnumMatching.AdjustCreditAmount, flxMatching)
            blnIsInEnterCell = True
        End If

    End Sub

    Public Sub AssignValue(ByVal sender As Object)
        ' Reads from the sender's current row, so it must run after SetGridControl has moved that
        ' row; it loads whatever amounts are already in the adjust cells.
        txtDebit.Text = sender.get_TextMatrix(sender.Row, EnumMatching.AdjustDebitAmount)
        txtCredit.Text = sender.get_TextMatrix(sender.Row, EnumMatching.AdjustCreditAmount)
    End Sub

    ''' <summary>
    ''' The editors and the grid both sit in GroupBox1, so the grid's Left and Top plus the cell
    ''' offset give the editor's position in the same container. Cell metrics are in twips, and
    ''' dividing by 15 assumes 96 DPI: a CellLeft of 3000 gives 200 pixels.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            blnIsInEnterCell = False
            ' Selecting the cell first is required, because CellTop, CellLeft, CellWidth and
            ' CellHeight describe the current cell only.
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + (flx.CellTop / 15)
            Control.Left = flx.left + (flx.CellLeft / 15)
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub flxMatching_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxMatching.ClickEvent
        Dim status As Integer
        GridControls(False)
        ' Editing needs add mode and a positive value in column 9, DocAmount. The Integer result
        ' is used as a Boolean below, where any non-zero value counts as true.
        status = If(mblnAddFlag AndAlso Val(flxMatching.get_TextMatrix(sender.Row, 9)) > 0, 1, 0)
        If status Then
            ' Both editors are shown, but only the side matching the row's Drcr2 becomes writable.
            ' A row with an empty marker leaves the ReadOnly flags as they were.
            If sender.ColSel = EnumMatching.AdjustCreditAmount Or sender.ColSel = EnumMatching.AdjustDebitAmount Then
                GridControls(True)
                If UCase(flxMatching.get_TextMatrix(sender.row, EnumMatching.Drcr2)) = "DR" Then
                    txtCredit.ReadOnly = True
                    txtDebit.ReadOnly = False
                ElseIf UCase(flxMatching.get_TextMatrix(sender.row, EnumMatching.Drcr2)) = "CR" Then
                    txtDebit.ReadOnly = True
                    txtCredit.ReadOnly = False
                End If
                SetGridControl(sender.Row)
                AssignValue(sender)
            End If
        End If

    End Sub

    ''' <summary>
    ''' AllowNumbersOnly runs first. A decimal point is then accepted only when the box has none
    ''' yet, because Handled is reset to False for the first point. A minus sign is always refused,
    ''' so credit adjustments cannot be negative.
    ''' </summary>
    Private Sub txtCredit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCredit.KeyPress
        AllowNumbersOnly(e)
        Dim actTextVal As String = txtCredit.Text
        Dim iPosition As Integer
        If CStr(e.KeyChar) = "." Then
            iPosition = txtCredit.Text.IndexOf(e.KeyChar)
            If iPosition = -1 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        ElseIf CStr(e.KeyChar) = "-" Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Commits the credit editor to the current grid row when focus leaves it. A non-empty value is
    ''' bounded by the row's open balance, copied into AdjustCreditAmount and CreditDummy, and
    ''' marked Y. An empty value removes the row's earlier amount from the running total.
    ''' </summary>
    Private Sub txtCredit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCredit.Validating
        Try
            If txtCredit.Text <> "" Then
                ' A row whose balance is zero or empty is left untouched, and the typed value is
                ' not written to the grid.
                If Val(flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.BalanceAmount)) = 0.0# Then Exit Sub
                ' Over-limit input only shows a message and returns without setting e.Cancel, so
                ' focus still moves and the grid keeps its previous value.
                If Val(txtCredit.Text) > Val(flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.BalanceAmount)) Then
                    MsgBox("Adjusting Credit Amount should not be greater than document balance.", MsgBoxStyle.Information, "Message")
                    txtCredit.Select(1, Len(txtCredit.Text))
                    Exit Sub
                End If
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.AdjustCreditAmount, Format(Val(txtCredit.Text), ".00"))
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.CreditDummy, flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.AdjustCreditAmount))
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.yn, "Y")
                Dim i As Integer
                Dim adjCredit As Double
                Dim adjDebit As Double
                Dim Drcr As String
                Dim NextRow As Integer

                ' The totals are rebuilt from every row, not adjusted step by step. The header row
                ' reads as 0 through Val. Worked example: debits 150.00 against credits 100.00 and
                ' 50.00 give a balance of 0.00, and Save requires exactly that.
                For i = 0 To flxMatching.Rows - 1
                    If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) <> 0.0# Then
                        adjDebit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) + adjDebit
                    End If
                    If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) <> 0.0# Then
                        adjCredit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) + adjCredit
                    End If
                Next
                txtAdjCredit.Text = Format(Val(adjCredit), ".00")
                txtAdjDebit.Text = Format(Val(adjDebit), ".00")
                txtAdjBalance.Text = Format(Val(txtAdjDebit.Text) - Val(txtAdjCredit.Text), ".00")

                Drcr = UCase(flxMatching.get_TextMatrix(flxMatching.Row + 1, EnumMatching.Drcr2))
                ' Moves the editors to the next row, enables the side given by that row's Drcr2
                ' and focuses it. SetGridControl must run before AssignValue, because it is what
                ' changes the grid's current row.
                If flxMatching.Row < flxMatching.Rows - 1 Then
                    NextRow = flxMatching.Row + 1
                    SetGridControl(NextRow)
                    AssignValue(flxMatching)
                    If UCase(flxMatching.get_TextMatrix(NextRow, EnumMatching.Drcr2)) = "DR" Then
                        txtCredit.ReadOnly = True
                        txtDebit.ReadOnly = False
                        txtDebit.Focus()
                    ElseIf UCase(flxMatching.get_TextMatrix(NextRow, EnumMatching.Drcr2)) = "CR" Then
                        txtDebit.ReadOnly = True
                        txtCredit.ReadOnly = False
                        txtCredit.Focus()
                    End If
                End If
            Else
                Dim columnva As String
                columnva = flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.AdjustCreditAmount)
                If columnva <> "" Then
                    ' Removes the amount previously stored for this row from the credit total
                    ' before the cell is cleared. The result is stored unformatted and the balance
                    ' is recomputed.
                    txtAdjCredit.Text = Val(txtAdjCredit.Text) - CDbl(columnva)
                    txtAdjBalance.Text = Format(Val(txtAdjDebit.Text) - Val(txtAdjCredit.Text), ".00")
                End If
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.AdjustCreditAmount, "")
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.CreditDummy, "")
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.yn, "")
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same key filter as the credit editor: at most one decimal point and never a minus sign.
    ''' </summary>
    Private Sub txtDebit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDebit.KeyPress
        AllowNumbersOnly(e)
        Dim actTextVal As String = txtDebit.Text
        Dim iPosition As Integer
        If CStr(e.KeyChar) = "." Then
            iPosition = txtDebit.Text.IndexOf(e.KeyChar)
            If iPosition = -1 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        ElseIf CStr(e.KeyChar) = "-" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Commits the debit editor the same way as the credit editor, with two differences: there is
    ''' no early exit for a zero balance, and the limit check compares against an empty or zero
    ''' balance too.
    ''' </summary>
    Private Sub txtDebit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDebit.Validating
        Try
            If txtDebit.Text <> "" Then
                If Val(txtDebit.Text) > Val(flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.BalanceAmount)) Then
                    MsgBox("Adjusting Debit Amount should not be greater than document balance.", MsgBoxStyle.Information, "Message")
                    txtDebit.Select(1, Len(txtDebit.Text))
                    Exit Sub
                End If
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount, Format(Val(txtDebit.Text), ".00"))
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.DebitDummy, flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount))
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.yn, "Y")
                ' On a credit row the debit amount just written is cleared again, along with
                ' DebitDummy, but the Y flag set above stays.
                If flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.Drcr2) = "Cr" Then
                    flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount, "")
                    flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.DebitDummy, flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount))
                End If
                Dim i As Integer
                Dim adjCredit As Double
                Dim adjDebit As Double
                Dim Drcr As String
                Dim NextRow As Integer

                ' Same full recount as in the credit handler, so the summary boxes always reflect
                ' every adjust cell in the grid.
                For i = 0 To flxMatching.Rows - 1
                    If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) <> 0.0# Then
                        adjDebit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) + adjDebit
                    End If
                    If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) <> 0.0# Then
                        adjCredit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) + adjCredit
                    End If
                Next
                txtAdjCredit.Text = Format(Val(adjCredit), ".00")
                txtAdjDebit.Text = Format(Val(adjDebit), ".00")
                txtAdjBalance.Text = Format(Val(txtAdjDebit.Text) - Val(txtAdjCredit.Text), ".00")

                Drcr = UCase(flxMatching.get_TextMatrix(flxMatching.Row + 1, EnumMatching.Drcr2))
                If flxMatching.Row < flxMatching.Rows - 1 Then
                    NextRow = flxMatching.Row + 1
                    SetGridControl(NextRow)
                    AssignValue(flxMatching)
                    If UCase(flxMatching.get_TextMatrix(NextRow, EnumMatching.Drcr2)) = "DR" Then
                        txtCredit.ReadOnly = True
                        txtDebit.ReadOnly = False
                        txtDebit.Focus()
                    ElseIf UCase(flxMatching.get_TextMatrix(NextRow, EnumMatching.Drcr2)) = "CR" Then
                        txtDebit.ReadOnly = True
                        txtCredit.ReadOnly = False
                        txtCredit.Focus()
                    End If
                End If

            Else
                Dim columnva As String
                columnva = flxMatching.get_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount)
                If columnva <> "" Then
                    ' Removes the row's previous debit amount from the running total before the
                    ' cell and its Y flag are cleared.
                    txtAdjDebit.Text = Val(txtAdjDebit.Text) - CDbl(columnva)
                    txtAdjBalance.Text = Format(Val(txtAdjDebit.Text) - Val(txtAdjCredit.Text), ".00")
                End If
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.yn, "")
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.AdjustDebitAmount, "")
                flxMatching.set_TextMatrix(flxMatching.Row, EnumMatching.DebitDummy, "")
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shares the rights and enabled checks with the keyboard shortcut. Only a reply of exactly
    ''' "Records Saved" from InsertMatching clears the form; any other reply is shown and the
    ''' entered amounts stay.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Not mblnCanSave Or Not CmdSave.Enabled Then
            Exit Sub
        End If
        Dim mstrResult As String
        Dim cstMatching As New BusServices.bsMatching
        Dim dsMatching As New DataSet
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    Cursor = Cursors.WaitCursor
                    ' Validation runs only after the user confirms. If it fails, the cursor goes
                    ' back to the arrow and the grid stays as it is, or is reloaded by
                    ' ValidateField when it found stale data.
                    If ValidateField() Then
                        dsMatching = AddgrdToDataset(flxMatching)
                        ' Sends the grid rows together with the locked document date, the session
                        ' identifiers and the LOB year.
                        mstrResult = cstMatching.InsertMatching(gStrCompCode, gStrLOBCode, gStrLocCode, gstrUserId, gStrLoginDate, dtpDocDate.Value, gStrLOBYear, dsMatching)
                        MsgBox(mstrResult)
                        If mstrResult = "Records Saved" Then
                            ClearForm()
                        End If
                    End If
                Case MsgBoxResult.No
                    Exit Sub
            End Select
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
        End Try
        dsMatching = Nothing
        cstMatching = Nothing
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes; each failure shows its own message and returns
    ''' False. The order is: document date, account, per-row limits and totals, the single-invoice
    ''' rule, at least one adjustment, equal totals, zero balance, and finally a fresh server read
    ''' to catch changes.
    ''' </summary>
    Function ValidateField() As Boolean
        ValidateField = False
        Dim cstmisc As New BusServices.bsMiscelleanous
        Dim cstMatching As New BusServices.bsMatching
        Dim dsGrid As New DataSet
        If dtpDocDate.Checked = False Then
            MsgBox("DocumentDate is Missing.", MsgBoxStyle.Information, "Message")
            dtpDocDate.Focus()
        ElseIf cmbAccounts.SelectedItem Is Nothing Then
            MsgBox("Accounts Details Missing", MsgBoxStyle.Information, "Message")
            cmbAccounts.Focus()
        Else
            Dim adjCredit As Double
            Dim adjDebit As Double
            Dim i As Integer
            Dim SelChequeRow As Integer
            Dim TransId As String
            Dim dr As DataRow
            Dim introw As Integer
            For i = 0 To flxMatching.Rows - 1
                ' The row index in the message counts the header as row 0, so the first document
                ' is row 1.
                If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) > Val(flxMatching.get_TextMatrix(i, EnumMatching.BalanceAmount)) Then
                    MsgBox("Adjusting Debit Amount should not be greater than document balance In Row " & i, MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) > Val(flxMatching.get_TextMatrix(i, EnumMatching.BalanceAmount)) Then
                    MsgBox("Adjusting Credit Amount should not be greater than document balance In Row " & i, MsgBoxStyle.Information)
                    Exit Function
                End If
                If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) <> 0.0# Then
                    adjDebit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustDebitAmount)) + adjDebit
                End If
                If Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) <> 0.0# Then
                    adjCredit = Val(flxMatching.get_TextMatrix(i, EnumMatching.AdjustCreditAmount)) + adjCredit
                End If
                ' Counts Invoice rows marked Y and remembers the DocID and grid index of the last
                ' one; the single-invoice checks below use these.
                If UCase(Trim(flxMatching.get_TextMatrix(i, EnumMatching.DocumentType))) = "INVOICE" And UCase(Trim(flxMatching.get_TextMatrix(i, EnumMatching.yn))) = "Y" Then
                    introw = introw + 1
                    TransId = Trim(flxMatching.get_TextMatrix(i, EnumMatching.DocID))
                    SelChequeRow = i
                End If
            Next

            'Only One Invoice should be selected.........
            If UCase(cstmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSingleInvoice", xmlfilePath, "")) = "TRUE" Then
                ' Applies only when the gblnSingleInvoice parameter reads TRUE. With that setting,
                ' two or more marked invoices block the save.
                If introw > 1 Then
                    MsgBox("Only One Invoice can be Selected at a time.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                '   If only one Invoice is selected. If that invoice is attached to some cheque. It should be Completely selected.....
                If cstMatching.InvoiceAttached(TransId) Then
                    If Val(flxMatching.get_TextMatrix(SelChequeRow, EnumMatching.DebitBalanceAmount)) <> Val(flxMatching.get_TextMatrix(SelChequeRow, EnumMatching.AdjustDebitAmount)) Then
                        MsgBox("As the Invoice is attached to Cheque/DD." & vbCrLf & _
                               "It Should be Completely Adjusted.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If
            End If
            If adjDebit = 0 And adjCredit = 0 Then
                MsgBox("No Adjustments has been done.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            ' The totals are compared after rounding to two decimals, so floating-point noise in
            ' the Double sums does not block a save.
            If Round(adjDebit, 2) <> Round(adjCredit, 2) Then
                MsgBox("Total adjustable debits & credits should match.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            ' Checks the balance box as well as the recomputed totals; both must agree for the
            ' save to proceed.
            If Val(txtAdjBalance.Text) <> 0 Then
                MsgBox("Balance should be zero.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            Dim intRowcount As Integer = 1
            ' Reloads the account's documents and compares each open balance with the grid. For
            ' example, DAmount 1000 with ArapCreditAmt 400 must still match a DebitBalanceAmount
            ' of 600.00. The grid row pointer advances after each side that is compared. On a
            ' mismatch the grid is rebuilt from the fresh data and all entered adjustments are
            ' lost.
            dsGrid = cstMatching.FillDataGrid(gStrCompCode, gStrLocCode, gStrLOBCode, cmbAccounts.SelectedItem.col3, gStrLoginDate)
            If dsGrid.Tables(0).Rows.Count > 0 Then
                For Each dr In dsGrid.Tables(0).Rows
                    If Val(dr("DAmount")) <> 0 Then
                        If Round(Val(flxMatching.get_TextMatrix(intRowcount, EnumMatching.DebitBalanceAmount)), 2) <> Round(Val(dr.Item("DAmount")) - Val(dr("ArapCreditAmt")), 2) Then
                            MsgBox("Data has changed!" & vbCr & vbCr & "  Refreshing Data.", MsgBoxStyle.Information, "Message")
                            If cmbAccounts.Text <> "" Then
                                Filldata(dsGrid)
                            End If
                            Exit Function
                        End If
                        intRowcount = intRowcount + 1
                    End If
                    If Val(dr.Item("CAmount")) <> 0 Then
                        If Round(Val(flxMatching.get_TextMatrix(intRowcount, EnumMatching.CreditBalanceAmount)), 2) <> Round(Val(dr.Item("CAmount")) - Val(dr("ArapDebitAmt")), 2) Then
                            MsgBox("Data has changed!" & vbCr & vbCr & "  Refreshing Data.", MsgBoxStyle.Information, "Message")
                            If cmbAccounts.Text <> "" Then
                                Filldata(dsGrid)
                            End If
                            Exit Function
                        End If
                        intRowcount = intRowcount + 1
                    End If
                Next
            End If
            ValidateField = True
        End If
    End Function

    ''' <summary>
    ''' Builds a single-table DataSet with one text column per grid field, matched by name so the
    ''' column order does not matter. Empty cells are copied as empty strings.
    ''' </summary>
    Function AddgrdToDataset(ByVal flxGrn As AxMSFlexGridLib.AxMSFlexGrid) As DataSet
        AddgrdToDataset = New DataSet
        Dim mobjTable As New DataTable
        Dim clsUtility As New Utilities.Utilities
        Dim mrowItems As DataRow
        Dim mintGridrow As Integer
        With mobjTable.Columns
            .Add("AdjustCreditAmount", Type.GetType("System.String"))
            .Add("AdjustDebitAmount", Type.GetType("System.String"))
            .Add("AdjustedAmount", Type.GetType("System.String"))
            .Add("ArapSeqID", Type.GetType("System.String"))
            .Add("ArapTransactID", Type.GetType("System.String"))
            .Add("BalanceAmount", Type.GetType("System.String"))
            .Add("CreditAmount", Type.GetType("System.String"))
            .Add("CreditBalanceAmount", Type.GetType("System.String"))
            .Add("CreditDummy", Type.GetType("System.String"))
            .Add("DebitAmount", Type.GetType("System.String"))
            .Add("DebitBalanceAmount", Type.GetType("System.String"))
            .Add("DebitCreditAmount", Type.GetType("System.String"))
            .Add("DebitDummy", Type.GetType("System.String"))
            .Add("DocAmount", Type.GetType("System.String"))
            .Add("DocDueDate", Type.GetType("System.String"))
            .Add("DocID", Type.GetType("System.String"))
            .Add("DocumentDate", Type.GetType("System.String"))
            .Add("DocumentNo", Type.GetType("System.String"))
            .Add("DocumentType", Type.GetType("System.String"))
            .Add("DrCr", Type.GetType("System.String"))
            .Add("Drcr1", Type.GetType("System.String"))
            .Add("Drcr2", Type.GetType("System.String"))
            .Add("Lob", Type.GetType("System.String"))
            .Add("SeqID", Type.GetType("System.String"))
            .Add("TranAccountID", Type.GetType("System.String"))
            .Add("TransactID", Type.GetType("System.String"))
            .Add("yn", Type.GetType("System.String"))
        End With
        AddgrdToDataset.Tables.Add(mobjTable)
        ' Starts at 1 to skip the header and stops one short of the end to skip the blank row that
        ' Filldata always leaves last.
        For mintGridrow = 1 To flxGrn.Rows - 2
            mrowItems = AddgrdToDataset.Tables(0).NewRow

            With flxGrn
                mrowItems("AdjustCreditAmount") = .get_TextMatrix(mintGridrow, EnumMatching.AdjustCreditAmount)
                mrowItems("AdjustDebitAmount") = .get_TextMatrix(mintGridrow, EnumMatching.AdjustDebitAmount)
                mrowItems("AdjustedAmount") = .get_TextMatrix(mintGridrow, EnumMatching.AdjustedAmount)
                mrowItems("ArapSeqID") = .get_TextMatrix(mintGridrow, EnumMatching.ArapSeqID)
                mrowItems("ArapTransactID") = .get_TextMatrix(mintGridrow, EnumMatching.ArapTransactID)
                mrowItems("BalanceAmount") = .get_TextMatrix(mintGridrow, EnumMatching.BalanceAmount)
                mrowItems("CreditAmount") = .get_TextMatrix(mintGridrow, EnumMatching.CreditAmount)
                mrowItems("CreditBalanceAmount") = .get_TextMatrix(mintGridrow, EnumMatching.CreditBalanceAmount)
                mrowItems("CreditDummy") = .get_TextMatrix(mintGridrow, EnumMatching.CreditDummy)
                mrowItems("DebitAmount") = .get_TextMatrix(mintGridrow, EnumMatching.DebitAmount)
                mrowItems("DebitBalanceAmount") = .get_TextMatrix(mintGridrow, EnumMatching.DebitBalanceAmount)
                mrowItems("DebitCreditAmount") = .get_TextMatrix(mintGridrow, EnumMatching.DebitCreditAmount)
                mrowItems("DebitDummy") = .get_TextMatrix(mintGridrow, EnumMatching.DebitDummy)
                mrowItems("DocAmount") = .get_TextMatrix(mintGridrow, EnumMatching.DocAmount)
                mrowItems("DocDueDate") = .get_TextMatrix(mintGridrow, EnumMatching.DocDueDate)
                mrowItems("DocID") = .get_TextMatrix(mintGridrow, EnumMatching.DocID)
                mrowItems("DocumentDate") = .get_TextMatrix(mintGridrow, EnumMatching.DocumentDate)
                mrowItems("DocumentNo") = .get_TextMatrix(mintGridrow, EnumMatching.DocumentNo)
                mrowItems("DocumentType") = .get_TextMatrix(mintGridrow, EnumMatching.DocumentType)
                mrowItems("DrCr") = .get_TextMatrix(mintGridrow, EnumMatching.DrCr)
                mrowItems("Drcr1") = .get_TextMatrix(mintGridrow, EnumMatching.Drcr1)
                mrowItems("Drcr2") = .get_TextMatrix(mintGridrow, EnumMatching.Drcr2)
                mrowItems("Lob") = .get_TextMatrix(mintGridrow, EnumMatching.Lob)
                mrowItems("SeqID") = .get_TextMatrix(mintGridrow, EnumMatching.SeqID)
                mrowItems("TranAccountID") = .get_TextMatrix(mintGridrow, EnumMatching.TranAccountID)
                mrowItems("TransactID") = .get_TextMatrix(mintGridrow, EnumMatching.TransactID)
                mrowItems("yn") = .get_TextMatrix(mintGridrow, EnumMatching.yn)
            End With

            AddgrdToDataset.Tables(0).Rows.Add(mrowItems)
        Next
    End Function

    ''' <summary>
    ''' KeyPreview is on, so the form sees these characters before the focused control. Character
    ''' codes 1, 19 and 18 run Add, Save and Clear; Add and Save fire only while their buttons are
    ''' enabled.
    ''' </summary>
    Private Sub FrmMatching_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        If Asc(e.KeyChar) = 1 Then
            If cmdAdd.Enabled = True Then
                cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then
            If CmdSave.Enabled = True Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then
            CmdCancel_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen account's code into cmbCustCode and empties the grid, so documents from a
    ''' previous account cannot be saved against the new one.
    ''' </summary>
    Private Sub cmbAccounts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccounts.SelectedIndexChanged
        Try
            If cmbAccounts.SelectedItem IsNot Nothing Then
                cmbCustCode.Text = cmbAccounts.SelectedItem.col2
                flxMatching.Rows = 1
                flxMatching.Rows = 2
                GridControls(False)
            Else
                flxMatching.Rows = 1
                flxMatching.Rows = 2
                GridControls(False)
                cmbCustCode.Text = ""
                cmbCustCode.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            txtInformation.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid and hides the editors again when the user commits a choice; a new View is
    ''' needed to load documents.
    ''' </summary>
    Private Sub cmbAccounts_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccounts.SelectionChangeCommitted
        flxMatching.Rows = 1
        flxMatching.Rows = 2
        GridControls(False)
    End Sub

    ''' <summary>
    ''' The Delete key clears the account selection and the grid together.
    ''' </summary>
    Private Sub cmbAccounts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccounts.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbAccounts.Text = ""
            cmbAccounts.SelectedIndex = -1
            flxMatching.Rows = 1
            flxMatching.Rows = 2
            GridControls(False)
        End If
    End Sub

    Private Sub txtCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCredit.KeyDown
    End Sub

    Private Sub txtDebit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebit.KeyDown
    End Sub

    ''' <summary>
    ''' The Delete key clears only the code combo; the grid and the account combo are left as they
    ''' are.
    ''' </summary>
    Private Sub cmbCustCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCustCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbCustCode.Text = ""
            cmbCustCode.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Puts the chosen code's account name into cmbAccounts' text; clearing the code also clears
    ''' the account combo.
    ''' </summary>
    Private Sub cmbCustCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            If cmbCustCode.SelectedItem IsNot Nothing Then
                cmbAccounts.Text = cmbCustCode.SelectedItem.col2
            Else
                cmbAccounts.Text = ""
                cmbAccounts.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            txtInformation.Text = ex.Message
        End Try
    End Sub

End Class
