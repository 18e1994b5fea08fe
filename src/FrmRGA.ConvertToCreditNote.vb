Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports BusServices
Imports Utilities

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in order: transaction date, a positive RGA value, then a non-empty grid
    ''' dataset. A failed check leaves through Exit Try with a message, and the cleanup after End
    ''' Try still runs. With blnRGACreditNoteDirect set, the billing form's load and OK handlers are
    ''' called without showing it; otherwise it opens modally and does the saving itself.
    ''' </summary>
    Private Function ConvertToCrNote(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional ByVal blnRGACreditNoteDirect As Boolean = False) As Boolean


        ' This function pops out the billing screen. Saving of billing is done in the billing screen.

        Dim objOrderEnt As New BusServices.bsOrderEntry
        Dim ObjUtility As New Utilities.Utilities
        Dim objRGA As New BusServices.bsRGA
        Dim objBsRGA As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
        Dim objWsRGA As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        Dim WsLoginInf As New BusServices.WsRetGoodAdv.fnaLoginInf
        Dim strValidateMsg As String = ""
        Dim dtmLBD As DateTime
        ' Holds any caught exception so the objects can be released first and the error rethrown
        ' once, after End Try.
        Dim ex As Exception = Nothing

        Try
            ' A non-empty returned string stops the conversion; dtmLBD, as it stands after the
            ' call, is shown in UI date format beside the message.
            strValidateMsg = objOrderEnt.ValidateTransactDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtmLBD, gStrLOBCode)
            If strValidateMsg <> "" Then
                MsgBox(strValidateMsg & " " & ObjUtility.DateInUIFormat(dtmLBD), MsgBoxStyle.Information, "Error Message")
                Me.Cursor = Cursors.Default
                Exit Try
            End If

            ' Val reads only the leading number of the text, so a blank or non-numeric value gives
            ' 0 and stops here; for example "0.00" and "" both stop, while "12.5" passes.
            If Val(Trim(txtRgaValue.Text)) <= 0 Then
                MsgBox("Can't raise Credit Note for zero value return...", MsgBoxStyle.Information, "Message")
                Me.Cursor = Cursors.Default
                Exit Try
            End If

            Dim grdDS As New DataSet
            Dim objBilling As New FrmBilling

            ' The grid rows are gathered into grdDS, then the dataset is replaced by the one
            ' AddGrdToDataSet returns, so the row check below looks at that returned dataset's
            ' first table.
            GetGridDataSet(grdDS)
            grdDS = AddGrdToDataSet(grdDS)

            objBsRGA = setBsProperties()
            WsLoginInf = setLoginProperties()
            objBsRGA.DocType = "CRNT"

            ' Pre-GST returns use sub type "VT" and all others "CN"; the same choice is repeated
            ' inside the With block below.
            If chkIsPreGST.Checked Then
                objBsRGA.SubDocType = "VT"
            Else
                objBsRGA.SubDocType = "CN"
            End If

            If grdDS.Tables(0).Rows.Count = 0 Then
                MsgBox("Could Not Fill The Data From The Grid", MsgBoxStyle.Information, "Message")
                Exit Try
            End If

            ' These shared values are assigned before FrmBilling_Load runs or the form is shown.
            ' CmbCustCode and CmbCustName must have a selected item here, since their columns are
            ' read directly.
            gstrBillingElementsFor = "RGA"
            pstrDocID = txtRgaNo.Tag
            pstrBillBase = CmbCustCode.SelectedItem.col3
            pstrDocNo = txtRgaNo.Text
            pstrDocType = "CRNT"
            pstrACC = CmbCustCode.SelectedItem.col2
            pstrACC_ID = CmbCustCode.SelectedItem.col2
            pstrDocDesc = CmbCustName.SelectedItem.col1

            ''*** TO pass the values to BS 
            With objBsRGA
                .StrPklCustID = CmbCustCode.SelectedItem.col2
                .StrPklID = txtRgaNo.Tag
                .StrPklCustBillBase = CmbCustCode.SelectedItem.col3
                .strPklCustName = CmbCustName.SelectedItem.col1
                ' Takes four characters starting at the ninth character of the RGA number's Tag;
                ' for a tag "ABCDEFGH1234XYZ" this gives "1234".
                .StrPklLOBID = Mid(txtRgaNo.Tag, 9, 4)
                .CONST_DOCTYPE_CN_Price_Overcharged = "CRNT"

                If chkIsPreGST.Checked Then
                    .TRANSTYPE = "CRNT"
                    .SUBTRANSTYPE = "VT"
                Else
                    .TRANSTYPE = "CRNT"
                    .SUBTRANSTYPE = "CN"
                End If

                .DocType = pstrDocType
                ' Val of the amount box, so blank text gives 0.
                .TotalAmt = Val(TxtRGAAmount.Text)
                .gstrLocState = gStrLocState
            End With
            ''*************

            If blnRGACreditNoteDirect = True Then    ''*** Direct Save of Credit Note for RGA ***  
                objBilling.FrmBilling_Load(objBilling, e)
                objBilling.CmdOK_Click(sender, e)
            Else
                objBilling.ShowDialog()
            End If

            ' Runs this form's cancel handler once billing returns, in both the direct and the
            ' dialog path.
            Call CmdCancel_Click(sender, e)
            objBsRGA = Nothing
            WsLoginInf = Nothing
            objRGA = Nothing
        Catch exx As Exception
            ex = exx
        End Try

        ObjUtility = Nothing
        objBsRGA = Nothing
        WsLoginInf = Nothing
        objRGA = Nothing

        ' The rethrown message adds the form's type name and the name of the method that threw,
        ' separated by a colon.
        If ex IsNot Nothing Then
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End If
        ex = Nothing

    End Function

    ''' <summary>
    ''' Adds a table named "Details" to the given dataset, so the caller's dataset gains it. Calling
    ''' this twice on the same dataset makes Tables.Add throw because the name is taken, which
    ''' surfaces as an ApplicationException.
    ''' </summary>
    Public Function GetDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim tblDetails As DataTable
            tblDetails = gridDS.Tables.Add("Details")
            ' Text columns default to an empty string and numeric columns to 0, so rows made with
            ' NewRow start with these values rather than DBNull.
            tblDetails.Columns.Add("FirstCol", System.Type.GetType("System.String"))
            tblDetails.Columns("FirstCol").DefaultValue = ""
            tblDetails.Columns.Add("Com_Doc_ID", System.Type.GetType("System.String"))
            tblDetails.Columns("Com_Doc_ID").DefaultValue = ""
            tblDetails.Columns.Add("ProdId", System.Type.GetType("System.String"))
            tblDetails.Columns("ProdId").DefaultValue = ""
            tblDetails.Columns.Add("ProdCode", System.Type.GetType("System.String"))
            tblDetails.Columns("ProdCode").DefaultValue = ""
            tblDetails.Columns.Add("ProdName", System.Type.GetType("System.String"))
            tblDetails.Columns("ProdName").DefaultValue = ""
            tblDetails.Columns.Add("BatchNo", System.Type.GetType("System.String"))
            tblDetails.Columns("BatchNo").DefaultValue = ""
            tblDetails.Columns.Add("InvoiceNo", System.Type.GetType("System.String"))
            tblDetails.Columns("InvoiceNo").DefaultValue = ""
            tblDetails.Columns.Add("InvDate", System.Type.GetType("System.String"))
            tblDetails.Columns("InvDate").DefaultValue = ""
            tblDetails.Columns.Add("Seqid", System.Type.GetType("System.String"))
            tblDetails.Columns("Seqid").DefaultValue = ""
            tblDetails.Columns.Add("UOM", System.Type.GetType("System.String"))
            tblDetails.Columns("UOM").DefaultValue = ""
            tblDetails.Columns.Add("LobID", System.Type.GetType("System.String"))
            tblDetails.Columns("LobID").DefaultValue = ""
            tblDetails.Columns.Add("LobName", System.Type.GetType("System.String"))
            tblDetails.Columns("LobName").DefaultValue = ""
            tblDetails.Columns.Add("MfgDate", System.Type.GetType("System.String"))
            tblDetails.Columns("MfgDate").DefaultValue = ""
            tblDetails.Columns.Add("ExpDate", System.Type.GetType("System.String"))
            tblDetails.Columns("ExpDate").DefaultValue = ""
            ' Quantity columns hold whole numbers (Int32), while MRP, Price and Value below are
            ' Double.
            tblDetails.Columns.Add("InvFreeQty", System.Type.GetType("System.Int32"))
            tblDetails.Columns("InvFreeQty").DefaultValue = 0
            tblDetails.Columns.Add("InvQty", System.Type.GetType("System.Int32"))
            tblDetails.Columns("InvQty").DefaultValue = 0
            tblDetails.Columns.Add("RetFreeQty", System.Type.GetType("System.Int32"))
            tblDetails.Columns("RetFreeQty").DefaultValue = 0
            tblDetails.Columns.Add("RetQty", System.Type.GetType("System.Int32"))
            tblDetails.Columns("RetQty").DefaultValue = 0
            tblDetails.Columns.Add("MRP", System.Type.GetType("System.Double"))
            tblDetails.Columns("MRP").DefaultValue = 0
            tblDetails.Columns.Add("Price", System.Type.GetType("System.Double"))
            tblDetails.Columns("Price").DefaultValue = 0
            ' Tax, Disc and OctRate are Int32, so fractional values cannot be stored in them.
            tblDetails.Columns.Add("Tax", System.Type.GetType("System.Int32"))
            tblDetails.Columns("Tax").DefaultValue = 0
            tblDetails.Columns.Add("Value", System.Type.GetType("System.Double"))
            tblDetails.Columns("Value").DefaultValue = 0
            tblDetails.Columns.Add("ReasonCode", System.Type.GetType("System.String"))
            tblDetails.Columns("ReasonCode").DefaultValue = ""
            tblDetails.Columns.Add("RGADate", System.Type.GetType("System.String"))
            tblDetails.Columns("RGADate").DefaultValue = ""
            tblDetails.Columns.Add("Disc", System.Type.GetType("System.Int32"))
            tblDetails.Columns("Disc").DefaultValue = 0
            tblDetails.Columns.Add("OctRate", System.Type.GetType("System.Int32"))
            tblDetails.Columns("OctRate").DefaultValue = 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Free invoice quantity accepts digits only: the number filter runs first, then the decimal
    ''' filter, on the same event args.
    ''' </summary>
    Private Sub TxtInvFree_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtInvFree.KeyPress
        ModGlobal.AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    ''' <summary>
    ''' Invoice quantity gets the same two filters in the same order as the free quantity box.
    ''' </summary>
    Private Sub TxtInvQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtInvQty.KeyPress
        ModGlobal.AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub

    Private Sub TxtRetFree_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRetFree.KeyPress
        ModGlobal.AllowNumbersOnly(e)
        ' UCase makes the flag check case-insensitive, so "True" and "true" also switch to
        ' Numeric_n_Decimals, which is given the box's current text to check the new key against.
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtRetFree.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub

    Private Sub TxtRetQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRetQty.KeyPress
        ModGlobal.AllowNumbersOnly(e)
        ' Same rule as the free return box: the flag decides between Numeric_n_Decimals and the
        ' decimal filter.
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtRetQty.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub

    ''' <summary>
    ''' MRP, price and tax boxes get only the number filter; no decimal rule is applied in these
    ''' handlers.
    ''' </summary>
    Private Sub TxtMrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMrp.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub
    Private Sub TxtPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPrice.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub
    Private Sub TxtTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTax.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    Private Sub txtRgaValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRgaValue.KeyPress
        ModGlobal.AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' Deleting needs the column check, an allowed mode and a Yes answer. With one data row left
    ''' (Rows = 2, header included) that row is blanked and its entry boxes reset instead of
    ''' removed, so the grid keeps one data row; header row 0 is never removed.
    ''' </summary>
    Private Sub fgDet_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgDet.DblClick
        Try
            If IntGrdCol = 1 Then
                If _StrMode = "ADD" Or (_StrMode = "EDIT" And blnRGARequest = True) Then
                    If MsgBox("Do You Wish To Delete The Current Row : Row No :- " & fgDet.Row & ".", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                        If fgDet.Rows = 2 Then
                            CmbProduct.Text = ""
                            ' Clears columns 1 to 3 of the only data row, then the matching entry
                            ' boxes, with numeric boxes set to 0.
                            fgDet.TextMatrix(1, 1) = ""
                            fgDet.TextMatrix(1, 2) = ""
                            fgDet.TextMatrix(1, 3) = ""
                            txtBatchNumber.Text = ""
                            CmbInvoice.Text = ""
                            TxtInvFree.Text = 0
                            TxtInvQty.Text = 0
                            TxtRetFree.Text = 0
                            TxtRetQty.Text = 0
                            TxtMrp.Text = 0
                            TxtPrice.Text = 0
                            TxtTax.Text = 0
                            TxtValue.Text = 0
                            CmbReason.Text = ""
                        ElseIf fgDet.Row = 0 Then
                            Exit Sub
                        Else
                            ' Entry controls are hidden before RemoveItem drops the current row.
                            Call Set_ControlVisible(False)
                            fgDet.RemoveItem(fgDet.Row)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a message box, not rethrown, since this runs from a grid event.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Exports the detail grid when the details tab is selected, with the RGA number in the file
    ''' name and title; otherwise it exports the list grid. A non-empty string from CreateExcelFile
    ''' is shown as an error.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Try
            Dim objUtility As New Utilities.Utilities
            Dim strErrMsg As String = ""
            ' Busy cursor during the export; it is set back to default on both the success and the
            ' error path.
            Me.Cursor = Cursors.AppStarting
            If sstabMain.SelectedTab.Name = sstabDetails.Name Then
                strErrMsg = objUtility.CreateExcelFile(fgDet, gstrFilePath_IbisParameter, Me.Text & Trim(txtRgaNo.Text), "RGA Details : " & "RGA No : - " & Trim(txtRgaNo.Text), gstrISCompanyName)
            Else
                strErrMsg = objUtility.CreateExcelFile(flxList, gstrFilePath_IbisParameter, Me.Text, "RGA List: ", gstrISCompanyName)
            End If
            If strErrMsg <> "" Then
                MsgBox(strErrMsg, MsgBoxStyle.Critical, "Message")
            End If
            objUtility = Nothing

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
