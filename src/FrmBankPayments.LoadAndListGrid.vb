Imports System.Windows.Forms.Form
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

#Region "Private Sub FrmBankPayments_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed"
    ''' <summary>
    ''' Handles FormClosed rather than a button click, so EnableMenus runs however the form is shut,
    ''' including the title-bar close box.
    ''' </summary>
    Private Sub FrmBankPayments_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

#End Region

#Region "Private Sub FrmBankPayments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress"
    ''' <summary>
    ''' The form-level KeyPress gets ASCII control codes: 1 is Ctrl+A (add), 19 is Ctrl+S (save), 6
    ''' is Ctrl+F (find) and 18 is Ctrl+R (cancel). The button handlers are called directly with the
    ''' KeyPressEventArgs passed on as their EventArgs. Any other key falls through with no effect.
    ''' </summary>
    Private Sub FrmBankPayments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then
            Call CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then
            Call CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then
            Call CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then
            Call CmdCancel_Click(sender, e)
        End If
    End Sub

#End Region

#Region "Private Sub FrmBankPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load"
    ''' <summary>
    ''' Setup runs in this order: rights, then parameters, then grid headers, then combos, then a
    ''' cancel that resets the screen. Cancel runs last so it starts from the settings and columns
    ''' already in place. Any exception in the Try skips the rest of the setup and shows a message
    ''' box, but the cursor is still restored below.
    ''' </summary>
    Private Sub FrmBankPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ObjMisc As BusServices.bsMiscelleanous
        Dim strFilename As String
        Me.Cursor = Cursors.AppStarting

        Try
            ObjMisc = New BusServices.bsMiscelleanous
            strFilename = gstrFilePath_IbisParameter & "IbisParameters.xml"

            ' Rights are loaded before anything else, so the mblnCan flags are set before the
            ' final CmdCancel_Click runs.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' Every parameter is looked up in IbisParameters.xml by company, line of business and
            ' location, and comes back empty when missing: a missing length gives 0 (no length
            ' set) and a missing flag False, so the rest of the Load block still runs.
            Me.txtChequeNo.MaxLength = Val(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrChequeNoLength", strFilename, ""))
            ' Copies back the length the text box now enforces, so the global and the control hold
            ' the same limit.
            gstrChequeNoLength = Me.txtChequeNo.MaxLength

            gblnAttachorAdjust = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAttachorAdjust", strFilename, "")) = "TRUE"
            gblnPayinSlipSyatemGenerated = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPayinslipSyatemGenerated", strFilename, "")) = "TRUE"
            gblnCustomerCitywise = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCustomerCitywise", strFilename, "")) = "TRUE"
            gBlnSystemDocDate = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gBlnSystemDocDate", strFilename, "")) = "TRUE"
            gstrCashDiscountGL = ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashDiscountGL", strFilename, "")
            gblnCashDiscountForARAP = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCashDiscountForARAP", strFilename, "")) = "TRUE"
            gstrAllRecieptsForSearch = ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrAllRecieptsForSearch", strFilename, "")
            ' The ARAP form gets its own copy of the same cash-discount flag that was stored
            ' globally two lines above.
            Me.FrmArap.gblnCashDiscountForARAP = UCase(ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnCashDiscountForARAP", strFilename, "")) = "TRUE"
            gstrMulticustomerinBKPY = ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMulticustomerinBKPY", strFilename, "")
            gstrGLAccountsInReceipts = ObjMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrGLAccountsInReceipts", strFilename, "")
            ' When gstrBC_PC_DD is "D", only the caption changes; the cheque fields stay enabled.
            If gstrBC_PC_DD = "D" Then Me.lblChequeNoDate.Text = "D.D No/Date:"

            Call MainFgColName()

            Call flxBRBPListName()
            Fill_Combo()
            ' Marks the ARAP link as coming from this screen with the code "BP". It is set before
            ' the cancel reset runs.
            gstrCallArapTrasaction = "BP"
            ' With gstrBC_PC_DD of "P", the cheque number, total amount and cheque date inputs are
            ' locked for the life of the form, because nothing shown here enables them again.
            If gstrBC_PC_DD = "P" Then
                txtChequeNo.Enabled = False
                txtTotalAmount.Enabled = False
                DtpChequeDate.Enabled = False
            End If

            ' All three date pickers start unchecked, so none of them reports a chosen date until
            ' the user ticks it.
            DtpChequeDate.Checked = False
            DtpDocReversalDate.Checked = False
            DtpDocumentDate.Checked = False
            CmdCancel_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' This line sits outside the Try, so the busy cursor is cleared on both the success path
        ' and the error path.
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Private Sub flxBRBPListName()"
    ''' <summary>
    ''' Lays out the search list grid with 28 columns. Only the columns with a header and a nonzero
    ''' width are visible: voucher number, date, bank book, party, cheque number, cheque date and
    ''' amount. Every column of width 0 is hidden but can still hold values in TextMatrix. Row 0 is
    ''' the header row, and column 0 is a narrow 250-twip row selector.
    ''' </summary>
    Private Sub flxBRBPListName()
        Try
            With Me.FlxBRBPList
                .Cols = 28
                .set_TextMatrix(0, 1, "V.No")
                .set_TextMatrix(0, 4, "Date")
                .set_TextMatrix(0, 6, "Bank Book")
                ' The party column caption depends on gstrBankRP: "BR" shows "Received From", and
                ' any other value, including an empty one, shows "Pay To".
                If gstrBankRP = "BR" Then
                    .set_TextMatrix(0, 7, "Received From")
                Else
                    .set_TextMatrix(0, 7, "Pay To")
                End If
                .set_TextMatrix(0, 8, "Cheque No")
                .set_TextMatrix(0, 9, "Cheque Date")
                .set_TextMatrix(0, 12, "Amount")
                .set_TextMatrix(0, 20, "Ref No.")
                .set_TextMatrix(0, 21, "Ref Date")

                .set_ColWidth(0, 250)
                .set_ColWidth(3, 0)
                .set_ColWidth(1, 1500)
                .set_ColWidth(13, 0)
                .set_ColWidth(4, 1500)
                .set_ColWidth(16, 0)
                .set_ColWidth(5, 0)
                .set_ColWidth(14, 0)
                .set_ColWidth(15, 0)
                .set_ColWidth(17, 0)
                .set_ColWidth(2, 0)
                .set_ColWidth(8, 1500)
                .set_ColWidth(9, 1500)
                .set_ColWidth(18, 0)
                .set_ColWidth(12, 1500)
                .set_ColWidth(10, 0)
                .set_ColWidth(22, 0)
                .set_ColWidth(19, 0)
                .set_ColWidth(23, 0)
                .set_ColWidth(24, 0)
                .set_ColWidth(11, 0)
                .set_ColWidth(19, 0)
                .set_ColWidth(25, 0)
                .set_ColWidth(26, 0)
                .set_ColWidth(27, 0)

                ' Both branches set identical widths, so this layout never depends on gstrBankRP.
                ' The Ref No. and Ref Date columns get headers above but stay hidden at width 0.
                If gstrBankRP = "BP" Then
                    .set_ColWidth(20, 0)
                    .set_ColWidth(21, 0)
                    .set_ColWidth(6, 2000)
                    .set_ColWidth(7, 4000)
                Else
                    .set_ColWidth(20, 0)
                    .set_ColWidth(21, 0)
                    .set_ColWidth(6, 2000)
                    .set_ColWidth(7, 4000)
                End If
                ' The arguments 1 and 3 are FlexGrid alignment constants. The voucher number,
                ' amount and reference columns share one setting, and the date and text columns
                ' use the other.
                .set_ColAlignment(1, 3)
                .set_ColAlignment(4, 1)
                .set_ColAlignment(6, 1)
                .set_ColAlignment(7, 1)
                .set_ColAlignment(8, 1)
                .set_ColAlignment(9, 1)
                .set_ColAlignment(12, 3)
                .set_ColAlignment(20, 3)
                .set_ColAlignment(21, 3)

            End With
        Catch ex As Exception
            ' Rethrows with the form's type name and the name of the throwing method appended. The
            ' Load handler catches this and shows it in its message box. TargetSite may name a
            ' method inside the grid control rather than this sub.
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region


End Class
