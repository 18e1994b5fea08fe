Imports VB = Microsoft.VisualBasic
Imports BusServices.WsOrdProcess
Imports BusServices.WsMasters
Imports Utilities.StrFunctions
Imports Utilities.Utilities
Imports BusServices.WsMischelleneous
Imports BusServices.WsFinancials
Imports System
Imports System.Data
Imports System.DateTime
Imports System.String
Imports System.Drawing.Color
Imports System.Windows.Forms.Application
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Math
Imports System.Exception

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a table named "Details" to the given DataSet, with one column for each value PopulateDS
    ''' writes, and returns the same DataSet. The DataSet must not already hold a "Details" table,
    ''' because Tables.Add throws on a duplicate name, so UpdateLr passes a new DataSet on each
    ''' save.
    ''' </summary>
    Function CreateDS(ByVal dstGrid As DataSet) As DataSet
        Dim dtbGrid As DataTable
        dtbGrid = dstGrid.Tables.Add("Details")

        Try
            With dtbGrid
                ' Every column gets a default ("" for text, 0 for numbers) because PopulateDS
                ' fills cashdisc, cashdiscPer, cashdiscBaseValue, TaxDisc and freight only under
                ' some conditions; unset fields then reach LrUpdate as "" or 0 rather than DBNull.
                .Columns.Add("doc_id", Type.GetType("System.String"))
                .Columns("doc_id").DefaultValue = ""

                .Columns.Add("ACC_id", Type.GetType("System.String"))
                .Columns("doc_id").DefaultValue = ""

                .Columns.Add("lr_no", Type.GetType("System.String"))
                .Columns("lr_no").DefaultValue = ""

                .Columns.Add("lr_date", Type.GetType("System.String"))
                .Columns("lr_date").DefaultValue = ""

                ' The numeric columns are Double; PopulateDS passes grid text through Val first,
                ' so a blank cell is stored as 0.
                .Columns.Add("packages", Type.GetType("System.Double"))
                .Columns("packages").DefaultValue = 0

                .Columns.Add("LOADING_RATE", Type.GetType("System.Double"))
                .Columns("LOADING_RATE").DefaultValue = 0

                ' Holds packages times LOADING_RATE, which PopulateDS works out before adding the
                ' row.
                .Columns.Add("LOADING_CHARGES", Type.GetType("System.Double"))
                .Columns("LOADING_CHARGES").DefaultValue = 0

                .Columns.Add("transporter_id", Type.GetType("System.String"))
                .Columns("transporter_id").DefaultValue = ""

                .Columns.Add("transporter_name", Type.GetType("System.String"))
                .Columns("transporter_name").DefaultValue = ""

                .Columns.Add("insurance_covered", Type.GetType("System.String"))
                .Columns("insurance_covered").DefaultValue = ""

                .Columns.Add("insurance_text", Type.GetType("System.String"))
                .Columns("insurance_text").DefaultValue = ""

                .Columns.Add("bank_name", Type.GetType("System.String"))
                .Columns("bank_name").DefaultValue = ""

                .Columns.Add("bank_branch", Type.GetType("System.String"))
                .Columns("bank_branch").DefaultValue = ""

                .Columns.Add("bank_ac", Type.GetType("System.String"))
                .Columns("bank_ac").DefaultValue = ""

                .Columns.Add("remarks", Type.GetType("System.String"))
                .Columns("remarks").DefaultValue = ""

                .Columns.Add("due_date", Type.GetType("System.String"))
                .Columns("due_date").DefaultValue = ""

                .Columns.Add("cashdisc", Type.GetType("System.Double"))
                .Columns("cashdisc").DefaultValue = 0

                .Columns.Add("RoadPermit", Type.GetType("System.String"))
                .Columns("RoadPermit").DefaultValue = ""

                .Columns.Add("VehicleNo", Type.GetType("System.String"))
                .Columns("VehicleNo").DefaultValue = ""

                .Columns.Add("freight", Type.GetType("System.Double"))
                .Columns("freight").DefaultValue = 0

                .Columns.Add("cashdiscPer", Type.GetType("System.Double"))
                .Columns("cashdiscPer").DefaultValue = 0

                .Columns.Add("cashdiscBaseValue", Type.GetType("System.Double"))
                .Columns("cashdiscBaseValue").DefaultValue = 0

                .Columns.Add("TaxDisc", Type.GetType("System.Double"))
                .Columns("TaxDisc").DefaultValue = 0

                ' The return value is the caller's own DataSet object with the new table added.
                CreateDS = dstGrid
            End With

        Catch exp As Exception
            ' Any failure is rethrown as an ApplicationException that adds the form's type name
            ' and the name of the method that threw, the same pattern used throughout this form.
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    '   Purpose : To populate the given dataset.
    '-------------------------------------------------------------------------------------
    Function PopulateDS(ByVal MyDS As DataSet) As DataSet
        Dim rowNumber As System.Int64
        Dim DrRow As DataRow
        Dim TxMsgOrd As New OrdProcPar
        Dim DblLoadingRate As Double
        Dim intAllowedCreditDays, intschCreditDays As Integer
        Dim objOrdProc As BusServices.bsOrderProcess
        Dim objUtil As Utilities.Utilities
        Dim objWSOrder As WsOrdProcess

        ' The credit-day counters start at zero and are overwritten for each invoice row that gets
        ' a due date.
        intAllowedCreditDays = 0
        intschCreditDays = 0
        objOrdProc = New BusServices.bsOrderProcess
        objWSOrder = New WsOrdProcess
        objUtil = New Utilities.Utilities

        Try
            With FgrInvoice
                ' The loading rate is read once, before the loop, so every saved row uses the same
                ' rate.
                DblLoadingRate = GetPlanLoadingRate()
                ' Walks the grid rows from the last row up to row 1; row 0 is never read.
                For rowNumber = .Rows - 1 To 1 Step -1
                    ' A row is saved only if column 31 is non-blank, if bank name, branch or
                    ' remarks (24, 25, 28) are non-blank, or if any pair 19/20, 32/33, 16/17,
                    ' 12/39, 14/15 differs. After a save, ClearSaveFlags copies 14, 19 and 16 into
                    ' 15, 20 and 17, so those pairs mark edits made since the last save.
                    If Strings.Trim(.TextMatrix(rowNumber, 31)) <> "" Or Strings.Trim(.TextMatrix(rowNumber, 24)) <> "" Or Strings.Trim(.TextMatrix(rowNumber, 25)) <> "" Or Strings.Trim(.TextMatrix(rowNumber, 28)) <> "" Or (Val(.TextMatrix(rowNumber, 19)) <> Val(.TextMatrix(rowNumber, 20))) Or (Val(.TextMatrix(rowNumber, 32)) <> Val(.TextMatrix(rowNumber, 33))) Or (Val(.TextMatrix(rowNumber, 16)) <> Val(.TextMatrix(rowNumber, 17))) Or (Val(.TextMatrix(rowNumber, 12)) <> Val(.TextMatrix(rowNumber, 39))) Or (Val(.TextMatrix(rowNumber, 14)) <> Val(.TextMatrix(rowNumber, 15))) Then

                        ' If the transporter, cash discount or tax discount pair changed but
                        ' column 31 is blank, the prompt treats the row as having no LR number and
                        ' date.
                        If (Val(.TextMatrix(rowNumber, 14)) <> Val(.TextMatrix(rowNumber, 15)) Or (.TextMatrix(rowNumber, 19) <> .TextMatrix(rowNumber, 20)) Or (Val(.TextMatrix(rowNumber, 32)) <> Val(.TextMatrix(rowNumber, 33)))) And Strings.Trim(.TextMatrix(rowNumber, 31)) = "" Then

                            ' The LR number cell is blanked before the prompt, so a Yes answer
                            ' saves an empty lr_no for this row.
                            .TextMatrix(rowNumber, 10) = ""
                            Dim strMessage As Object
                            ' MessageBox.Show returns a DialogResult. Its Yes, No and Cancel
                            ' values are numerically equal to the MsgBoxResult members used in the
                            ' checks below.
                            strMessage = MessageBox.Show("Document No. " & Strings.Trim(.TextMatrix(rowNumber, 1)) & vbCr & "LrNo and LrDate Absence, Do you wish to Save other details?", "SAVE", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

                            ' No skips this row and leaves it out of the DataSet. Yes falls
                            ' through and saves the other details.
                            If strMessage = MsgBoxResult.No Then
                                .TextMatrix(rowNumber, 13) = ""
                                .TextMatrix(rowNumber, 14) = ""
                                Continue For
                            ElseIf strMessage = MsgBoxResult.Cancel Then
                                .TextMatrix(rowNumber, 13) = ""
                                .TextMatrix(rowNumber, 14) = ""
                                ' Cancel sets IsSaveCanceled, which stops UpdateLr from calling
                                ' LrUpdate. The jump leaves the loop with whatever rows were
                                ' already added.
                                IsSaveCanceled = True
                                GoTo ExitFunction
                            End If
                        End If

                        ' Only a negative package count stops the save; zero passes.
                        If Val(.TextMatrix(rowNumber, 12)) < 0 Then
                            MsgBox("Shippers Should Be Greater Than 0.", MsgBoxStyle.Information, "Message")
                            ' Leaving here skips the assignment to PopulateDS, so the function
                            ' returns Nothing and UpdateLr exits without saving or hiding
                            ' controls.
                            Exit Function
                        End If


                        DrRow = MyDS.Tables(0).NewRow()

                        DrRow("doc_id") = .TextMatrix(rowNumber, 0)
                        DrRow("lr_no") = .TextMatrix(rowNumber, 10)
                        DrRow("lr_date") = .TextMatrix(rowNumber, 11)
                        ' Val turns blank or non-numeric text into 0, so packages is never null.
                        DrRow("packages") = Val(.TextMatrix(rowNumber, 12))
                        DrRow("LOADING_RATE") = DblLoadingRate
                        ' Example: 10 packages at a loading rate of 2.5 gives loading charges of
                        ' 25.
                        DrRow("LOADING_CHARGES") = Val(.TextMatrix(rowNumber, 12)) * DblLoadingRate
                        DrRow("transporter_id") = .TextMatrix(rowNumber, 14)
                        DrRow("transporter_name") = .TextMatrix(rowNumber, 13)
                        ' A blank insurance flag in column 26 is saved as "N". Any other text is
                        ' saved trimmed, as entered.
                        DrRow("insurance_covered") = IIf(Strings.Trim(.TextMatrix(rowNumber, 26)) = "", "N", Strings.Trim(.TextMatrix(rowNumber, 26)))
                        DrRow("insurance_text") = .TextMatrix(rowNumber, 27)
                        DrRow("bank_name") = .TextMatrix(rowNumber, 24)
                        DrRow("bank_branch") = .TextMatrix(rowNumber, 25)
                        DrRow("bank_ac") = .TextMatrix(rowNumber, 23)
                        DrRow("remarks") = .TextMatrix(rowNumber, 28)
                        ' DataRow column lookup is case-insensitive when there is no exact match,
                        ' so "Acc_id" resolves to the "ACC_id" column.
                        DrRow("Acc_id") = .TextMatrix(rowNumber, 3)

                        ' A due date is worked out only for invoice transactions (TranType "INV")
                        ' that have an LR date in column 11.
                        If Strings.Trim(.TextMatrix(rowNumber, 11)) <> "" And TranType = "INV" Then

                            ' Credit days come from the location, the company, the four characters
                            ' starting at position 9 of the document id and the account id in
                            ' column 3. AttachDoc passes the same slice of the id as AccLobID.
                            intAllowedCreditDays = ObjBsOrdProc.GetCreditDays(ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, Mid(.TextMatrix(rowNumber, 0), 9, 4), Strings.Trim(.TextMatrix(rowNumber, 3)), "", TxMsgOrd)

                            ' A second credit-day figure is looked up by the document id just
                            ' stored in the row.
                            intschCreditDays = objWSOrder.GetOrderCreditDays(DrRow.Item("doc_id"))

                            ' GetInvDueDate combines both credit-day figures with the LR date in
                            ' column 11, and the result is formatted for display before it is
                            ' stored.
                            DrRow("due_date") = objUtil.DateInUIFormat(GetInvDueDate(Strings.Trim(.TextMatrix(rowNumber, 0)), intAllowedCreditDays, intschCreditDays, .TextMatrix(rowNumber, 11)))
                        Else
                            ' Without an LR date, or for other transaction types, the due date is
                            ' saved blank and grid column 7 is cleared as well.
                            DrRow("due_date") = ""
                            .TextMatrix(rowNumber, 7) = ""
                        End If

                        DrRow("RoadPermit") = .TextMatrix(rowNumber, 21)
                        DrRow("VehicleNo") = .TextMatrix(rowNumber, 22)

                        ' Cash discount, tax discount and freight are written only while the
                        ' invoice is not yet adjusted; otherwise they keep their defaults of 0.
                        If Not objOrdProc.IsAdjusted(.TextMatrix(rowNumber, 0), TranType, TxMsgOrd, "") Then

                            ' Cash discount fields are filled only when column 19 differs from its
                            ' saved copy in column 20.
                            If Not ((Val(.TextMatrix(rowNumber, 19)) = Val(.TextMatrix(rowNumber, 20)))) Then
                                DrRow("cashdisc") = .TextMatrix(rowNumber, 19)
                                DrRow("cashdiscPer") = Val(.TextMatrix(rowNumber, 18))
                                ' The discount base follows the global setting: "INVVALUE" takes
                                ' column 6 and "PV" takes column 37; any other setting leaves the
                                ' base at 0.
                                If gstrCashDiscountOn = "INVVALUE" Then

                                    DrRow("cashdiscBaseValue") = Val(.TextMatrix(rowNumber, 6))
                                ElseIf gstrCashDiscountOn = "PV" Then
                                    DrRow("cashdiscBaseValue") = Val(.TextMatrix(rowNumber, 37))
                                End If
                            End If
                            ' Tax discount is stored only when column 32 differs from column 33.
                            If Not ((Val(.TextMatrix(rowNumber, 32)) = Val(.TextMatrix(rowNumber, 33)))) Then
                                DrRow("TaxDisc") = .TextMatrix(rowNumber, 32)
                            End If
                            ' Freight is stored only when column 16 differs from its saved copy in
                            ' column 17.
                            If Not ((Val(.TextMatrix(rowNumber, 16)) = Val(.TextMatrix(rowNumber, 17)))) Then
                                DrRow("freight") = Val(.TextMatrix(rowNumber, 16))
                            End If
                        End If
                        MyDS.Tables(0).Rows.Add(DrRow)
                    End If

                Next

                ' An empty table only raises a message. The DataSet is still returned, and
                ' UpdateLr goes on to call LrUpdate with no rows.
                If MyDS.Tables(0).Rows.Count <= 0 Then
                    MsgBox("No change found to save.", MsgBoxStyle.Information, "MESSAGE")
                End If

' The Cancel path jumps here. It skips the empty-table message but still returns the DataSet.
ExitFunction:
            End With
            PopulateDS = MyDS

        Catch exp As Exception
            'Show the error on the screen
            If Strings.Trim(TxMsgOrd.ErrorMessage) <> "" Then
                MsgBox(TxMsgOrd.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
            End If
            ' Any exception marks the save as canceled before the wrapped error goes to UpdateLr.
            IsSaveCanceled = True
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)

        End Try
        objUtil = Nothing
    End Function
    ''' <summary>
    ''' Runs a full save. It builds the table, fills it from changed grid rows, sends it to
    ''' LrUpdate, hides the edit controls, reports the result and, on success, resets the
    ''' change-tracking columns.
    ''' </summary>
    Public Sub UpdateLr()

        Dim TxMsgOrd As New OrdProcPar
        Dim StrMessage As String
        Dim MyDSLr As New DataSet
        Dim ClearFlags As String

        Try
            IsSaveCanceled = False
            ' CreateDS must run first, because PopulateDS writes into Tables(0) by column name.
            MyDSLr = CreateDS(MyDSLr)
            MyDSLr = PopulateDS(MyDSLr)
            ' Nothing here means PopulateDS stopped on a negative package count; the form is left
            ' as it is.
            If MyDSLr Is Nothing Then Exit Sub
            ' The save call is skipped after a Cancel answer or a failure in PopulateDS, but the
            ' controls are still hidden below.
            If Not IsSaveCanceled Then
                StrMessage = ObjBsOrdProc.LrUpdate(TranType, MyDSLr, "", gStrLocCode, gStrCompCode, TxMsgOrd, gStrLOBYear, gStrLoginDate, gstrUserId, gstrCurrency, gstrExchangeRate)
            End If
            ' Controls are hidden whether or not the save ran.
            HideControls()

            ' Messages are checked in order: Message first, then ErrorMessage. Flags are cleared
            ' only if neither is set and the save was not canceled.
            If Strings.Trim(TxMsgOrd.Message) <> "" Then
                MsgBox(TxMsgOrd.Message, MsgBoxStyle.Information, "MESSAGE")
            ElseIf Strings.Trim(TxMsgOrd.ErrorMessage) <> "" Then
                MsgBox(TxMsgOrd.ErrorMessage, MsgBoxStyle.Information, "MESSAGE")
            ElseIf Not IsSaveCanceled Then
                ' Resetting the saved-copy columns means the next save does not resend these same
                ' edits.
                ClearFlags = ClearSaveFlags()
                MsgBox(StrMessage, MsgBoxStyle.Information, "Message")
                If Strings.Trim(ClearFlags) <> "" Then
                    MsgBox(ClearFlags, MsgBoxStyle.Critical)
                End If
            End If
        Catch exp As Exception
            MsgBox(TxMsgOrd.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try


    End Sub

    ''' <summary>
    ''' After a successful save, blanks column 31 and copies columns 14, 19 and 16 into 15, 20 and
    ''' 17 on every data row, so PopulateDS sees no pending change in those pairs.
    ''' </summary>
    Public Function ClearSaveFlags() As String
        Dim rowNumber As Long
        Try
            With FgrInvoice
                For rowNumber = 1 To FgrInvoice.Rows - 1
                    .TextMatrix(rowNumber, 31) = ""
                    .TextMatrix(rowNumber, 15) = .TextMatrix(rowNumber, 14)
                    .TextMatrix(rowNumber, 20) = .TextMatrix(rowNumber, 19)
                    .TextMatrix(rowNumber, 17) = .TextMatrix(rowNumber, 16)
                Next
            End With

        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Works on the grid's current row. If the invoice is not yet adjusted, it enables the adjust
    ''' or attach button. When the cash-discount check passes, it may adjust the invoice against an
    ''' attached demand draft ("D") or blank cheque ("B"). It then sets the cash discount and
    ''' freight for the row.
    ''' </summary>
    Public Function IsInvAdjusted(ByVal strDocId As String) As Boolean
        Dim douAdjustableAmt As Double
        Dim strCQDD As String
        Dim TxMsgOrd As New OrdProcPar
        Dim Response As Object
        Dim objMisc As BusServices.bsMiscelleanous
        Dim blnEvidentMandatory As Boolean
        Dim strCustId As String
        objMisc = New BusServices.bsMiscelleanous
        strCustId = ""
        Try
            'In this function the code is to Adjust the invoice after updation if valid Cheque /
            'Blank Cheque or Draft/ Blank draft is attached.
            'Before Calling Adjuste the difference in Cvh and Itv doc values shud be - 
            ' < then Cvh doc value ie the invoice can get adjust only if total amount of Cqdd < Cvh Doc Values.
            With FgrInvoice
                ' Uses the trimmed document id of the selected grid row, not the strDocId
                ' argument.
                If Not ObjBsOrdProc.IsAdjusted(Strings.Trim(.TextMatrix(.Row, 0)), TranType, TxMsgOrd, "") Then
                    ' The global setting decides which button is enabled. In attach mode, the
                    ' document id is kept in StrInvStn_DocId for the attach step.
                    If Not gblnAttachorAdjust Then
                        CmdInvAdjs.Enabled = True
                    Else
                        StrInvStn_DocId = FgrInvoice.TextMatrix(FgrInvoice.Row, 0)
                        CmdAttach.Enabled = True
                    End If
                    ' strCustId stays "" unless a customer is selected in the combo.
                    If CmbCustName.SelectedItem IsNot Nothing Then
                        If CmbCustName.SelectedIndex <> -1 Then
                            strCustId = CmbCustName.SelectedItem.COL3
                        End If
                    End If
                    ' Reads the gblnLRUpdationMandatory parameter from IbisParameters.xml under
                    ' the configured path and passes it to IsMandtoryCD.
                    blnEvidentMandatory = UCase(objMisc.returnParamValue(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, ModGlobal.gStrLocCode, "gblnLRUpdationMandatory", ModGlobal.gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                    If ObjBsOrdProc.IsMandtoryCD(ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, strCustId, Mid(.TextMatrix(.Row, 0), 9, 4), TxMsgOrd, blnEvidentMandatory) Then
                        ' douAdjustableAmt and strCQDD are read after this call to choose the
                        ' adjustment path.
                        ObjBsOrdProc.IsCQDDAttached(Strings.Trim(.TextMatrix(.Row, 0)), ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, Strings.Trim(CmbCustName.SelectedItem.COL3), douAdjustableAmt, strCQDD, TxMsgOrd)
                        If strCQDD = "D" Then
                            ' Example: an adjustable amount of 5000 against an invoice value of
                            ' 6000 in column 6 stops here without adjusting, and cash discount and
                            ' freight are not set.
                            If douAdjustableAmt < Val(.TextMatrix(.Row, 6)) Then
                                MsgBox("Since No Adjustment is Done. Hence Cant Proceed.", MsgBoxStyle.Information, "MESSAGE")
                                Exit Function
                            Else
                                ' The draft path adjusts only after the user confirms with Yes.
                                Response = MessageBox.Show("Invoice will Be Adjusted with Demand Draft.", "Message", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                                If Response = MsgBoxResult.Yes Then
                                    ' The gblnDirectClearance parameter is loaded into the message
                                    ' object just before AdjustInvoice runs.
                                    TxMsgOrd.gblnDirectClearance = UCase(objMisc.returnParamValue(ModGlobal.gStrCompCode, ModGlobal.gStrLOBCode, ModGlobal.gStrLocCode, "gblnDirectClearance", ModGlobal.gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                                    ' The draft path passes 0.0 and the invoice value. The
                                    ' blank-cheque path passes the invoice value in both places.
                                    ObjBsOrdProc.AdjustInvoice(ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, ModGlobal.gStrLOBYear, ModGlobal.gStrLoginDate, Strings.Trim(.TextMatrix(.Row, 0)), 0.0, Val(.TextMatrix(.Row, 6)), TxMsgOrd)
                                Else
                                    MsgBox("Adjustments of Invoice not completed.", MsgBoxStyle.Information, "MESSAGE")
                                    Exit Function
                                End If
                            End If
                        ElseIf strCQDD = "B" Then
                            Response = MessageBox.Show("Invoice will Be Adjusted with Blank Cheque.", "MESSATE", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            If Response = MsgBoxResult.Yes Then
                                ObjBsOrdProc.AdjustInvoice(ModGlobal.gStrLocCode, ModGlobal.gStrCompCode, ModGlobal.gStrLOBYear, ModGlobal.gStrLoginDate, Strings.Trim(.TextMatrix(.Row, 0)), Val(.TextMatrix(.Row, 6)), Val(.TextMatrix(.Row, 6)), TxMsgOrd)
                            Else
                                MsgBox("Adjustments of Invoice not completed.", MsgBoxStyle.Information, "MESSAGE")
                                Exit Function
                            End If
                        Else
                            'Freeze the Lr Date and Lr No

                            DtpLr.Enabled = False
                            ' For any other code the invoice is not adjusted, and the LR date
                            ' picker and LR number box are disabled.
                            TxtLrNo.Enabled = False
                        End If
                    Else
                        ' When IsMandtoryCD returns False, the cash discount and freight boxes are
                        ' shown.
                        TxtCashDisc.Visible = True
                        TxtFreight.Visible = True
                    End If

                Else

                    ' An invoice that is already adjusted gets the discount and freight boxes plus
                    ' the adjust button.
                    TxtCashDisc.Visible = True
                    TxtFreight.Visible = True
                    CmdInvAdjs.Enabled = True
                End If

                ' These two calls run only if no branch above left the function early.
                ObjBsOrdProc.SetCashDiscount(.TextMatrix(.Row, 0), StrCashDisc, TxMsgOrd)
                ObjBsOrdProc.SetFreight(.TextMatrix(.Row, 0), StrFreight, TxMsgOrd)
            End With
        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Opens FrmAttach modally, prefilled from the selected grid row. IsAttachDBNote chooses mode
    ''' "DB" instead of "AT", and IsAtt shows the form with only a Close button.
    ''' </summary>
    Public Sub AttachDoc(ByVal IsAtt As Boolean, ByVal IsAttachDBNote As Boolean)
        Dim ObjAttach As New FrmAttach
        Dim ObjUtil As Utilities.Utilities

        ObjUtil = New Utilities.Utilities
        Try
            With ObjAttach
                ' Form level variable used to confirm that the form would be loaded for Advance/AT
                .ViewArap = False
                ' Only these two values are ever set here.
                If Not IsAttachDBNote Then
                    ' Form level variable used to decide that the form would be called for AT from FA
                    .CallArapTrasaction = "AT"
                Else
                    .CallArapTrasaction = "DB"
                End If
                ' The same four characters from position 9 of the document id that are passed to
                ' GetCreditDays and IsMandtoryCD.
                .AccLobID = Mid(FgrInvoice.TextMatrix(FgrInvoice.Row, 0), 9, 4)
                ' Fetch the account code from FA's grid to the Form level variable of AT form
                .AccountID = FgrInvoice.TextMatrix(FgrInvoice.Row, 3)
                ' Fetch the account Name from FA's grid to the Form level variable of AT form
                .AccountName = FgrInvoice.TextMatrix(FgrInvoice.Row, 4)
                ' Fetch the account amount form FA's grid to the Form level variable of AT form
                .AccAmount = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6))
                ' Form level variable used to confirm that the form would be loaded for Amount
                .CallArapFromAmtOrDeduc = "Amount"
                .InvDocId = FgrInvoice.TextMatrix(FgrInvoice.Row, 0)
                ' The grid's date text in column 2 is converted to a date for the attach form.
                .InvDocDate = ObjUtil.returnAsDateType(FgrInvoice.TextMatrix(FgrInvoice.Row, 2))

                .LblAccountname.Text = FgrInvoice.TextMatrix(FgrInvoice.Row, 4)  '   Fetch the account Name from FA's grid to the A/R label on AT form
                ' Val turns the amount text into a number before it is placed in the label.
                .LblAmt.Text = Val(FgrInvoice.TextMatrix(FgrInvoice.Row, 6))    '   Fetch the account amount form FA's grid to the A/R Amount Box on AT form

                ' When IsAtt is set, OK and Cancel are hidden and only Close remains.
                If IsAtt Then
                    .CmdOK.Visible = False  ' Visibility

                    .CmdCancel.Visible = False  ' Visibility

                    .CmdClose.Visible = True    ' Visibility

                End If
                ' ShowDialog blocks until the attach form closes, so callers resume only
                ' afterwards.
                .ShowDialog()   ' Call Attach Document Form to make cheque on the invoice value
            End With

        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try

        ObjUtil = Nothing
    End Sub

    ''' <summary>
    ''' Checks the bank, insurance and remarks entries in order and shows only the first failure. It
    ''' returns True only when all checks pass.
    ''' </summary>
    Private Function Validation() As Boolean
        Try
            ' Documents sent through the bank need an account number, a bank name and a branch,
            ' each non-blank after trimming.
            If chkDocThroBank.Checked Then
                If Strings.Trim(txtbank_ac.Text) = "" Or Strings.Trim(icmbBank_Name.Text) = "" Or Strings.Trim(icmbBank_Branch.Text) = "" Then
                    MsgBox("Incomplete bank details given.", MsgBoxStyle.Information, "MESSAGE")
                    Return False
                End If
            End If

            ' A ticked insurance box needs non-blank insurance text.
            If chkInsurance_covered.Checked = True And Strings.Trim(txtInsurancetext.Text) = "" Then
                MsgBox("Insurance details are compalsory.", MsgBoxStyle.Information, "MESSAGE")
                Return False
            End If

            ' Documents sent through the bank also need remarks, checked after the bank and
            ' insurance rules.
            If chkDocThroBank.Checked = True And Strings.Trim(TxtRemarks.Text) = "" Then
                MsgBox("Remark is compalsory.", MsgBoxStyle.Information, "MESSAGE")
                Return False
            End If

            Return True
        Catch exp As Exception
            Throw New ApplicationException(exp.Message & vbNewLine & TypeName(Me) & ":" & exp.TargetSite.Name)
        End Try
    End Function
End Class
