Imports System.Data.SqlClient
Imports System.Math
Imports BusServices.WsRetGoodAdv
Imports BusServices.wsGDNear

Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

#Region "filter string and call stock procedure"

    ''' <summary>
    ''' Finds, loads and edits purchase returns stored as documents of type RGAP. BuildFilterString
    ''' turns the search fields into a SQL condition. Double-clicking FlxList either sorts it by a
    ''' header or calls ListData, which fills the header controls from the list row and the detail
    ''' grid FgDet from the business service. The line edit boxes write their values straight into
    ''' FgDet's current row, so FgDet.Row must point at the line being edited. GetInvoiceGSTDetails
    ''' asks a web service for the original invoice's GST rates and fills the tax columns of that
    ''' same row.
    ''' </summary>
    Public Function BuildFilterString() As String
        Try
            Dim strFilter As String
            Dim frm As Form
            Dim icolcnt As Short
            Dim strColValue As String
            Dim strColname As String
            strFilter = ""
            frm = Me.ParentForm
            ' The document-type condition always comes first, so the string is never empty, and
            ' every clause added after it ends in " AND ".
            strFilter = "SndDocument.DOC_TYPE = '" & "RGAP" & "' AND "

            If Trim(txtDocNo.Text) <> "" Then
                ' Single quotes in the typed value are doubled so that the value stays inside the
                ' SQL string literal.
                strFilter = strFilter & "SndDocument.user_DOC_NO = '" & Replace(txtDocNo.Text, "'", "''") & "' AND "
            End If
            If Trim(txtRefNo.Text) <> "" Then
                strFilter = strFilter & "SndRGA.REF_NO = '" & Replace(Trim(txtRefNo.Text), "'", "''") & "' AND "
            End If
            If Trim(txtLRNo.Text) <> "" Then
                strFilter = strFilter & "SndRGA.CUST_LR_NO = '" & Replace(Trim(txtLRNo.Text), "'", "''") & "' AND "
            End If
            If Trim(CmbCustName.Text) <> "" Then
               ' The supplier clause compares against the col2 value of the selected combo item,
               ' not the text shown in the combo.
               strFilter = strFilter & "SndRGA.ACC_ID = '" & Trim(CmbCustName.SelectedItem.col2) & "' AND "
            End If
            If DtpPurReturnDate.Checked = True Then
                If IsDate(DtpPurReturnDate.Text) = True Then
                    If Trim(DtpPurReturnDate.Text) <> "" Then
                        ' A date filter applies only when its picker's check box is ticked, and
                        ' the date is written as MM/dd/yyyy.
                        strFilter = strFilter & "SndDocument.DOC_DATE = '" & Format(DtpPurReturnDate.Value, "MM/dd/yyyy") & "' AND "
                    End If
                End If
            End If
            If DtpRefDate.Checked = True Then
                If IsDate(DtpRefDate.Value) = True Then
                    If Trim(DtpRefDate.Text) <> "" Then
                        strFilter = strFilter & "SndRGA.REF_DATE = '" & Format(DtpRefDate.Value, "MM/dd/yyyy") & "' AND "
                    End If
                End If
            End If
            If DtpLRDate.Checked = True Then
                If IsDate(DtpLRDate.Text) = True Then
                    If Trim(DtpLRDate.Text) <> "" Then
                        strFilter = strFilter & "SndRGA.CUST_LR_DATE = '" & Format(DtpLRDate.Value, "MM/dd/yyyy") & "' AND "
                    End If
                End If
            End If


            If Trim(strFilter) <> "" Then
                ' Cuts off the trailing " AND " (5 characters), so "SndDocument.DOC_TYPE = 'RGAP'
                ' AND " becomes "SndDocument.DOC_TYPE = 'RGAP'".
                strFilter = strFilter.Substring(0, strFilter.Length - 5)
            End If
            frm = Nothing
            ' When an exception occurs, this assignment never runs, so the function returns
            ' Nothing and the error is shown in txtInformation and a message box.
            BuildFilterString = strFilter
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Private Sub CmbCustName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        Try
            Dim intI As Integer
            ' Only in ADD mode does changing the supplier clear the lines already entered.
            If _StrMode = "ADD" Then
                ' Setting Rows to 1 drops every data row, and setting it to 2 adds back one blank
                ' row below the header.
                FgDet.Rows = 1
                FgDet.Rows = 2
                Call Set_ControlVisible(False)
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region
#Region "Cancel"

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' blnIshoUser is always True here, so Add and Find are enabled only according to
        ' mblnCanAdd and mblnCanFind.
        Dim blnIshoUser As Boolean = True
        Try
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            FgDet.Enabled = False
            CmdAdd.Enabled = blnIshoUser And mblnCanAdd
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdFind.Enabled = blnIshoUser And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            CmdPrint.Enabled = False

            FgDet.Rows = 1
            FgDet.Rows = 2
            Call ClearForm()
            Call Set_ControlVisible(False)
            ' With _StrMode cleared, a later supplier change no longer clears the grid.
            _StrMode = ""
            ssTabMain.SelectedTab = ssTabDetails
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region "FlxList_DblClick"
    Private Sub FlxList_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlxList.DblClick
        Try
            If FlxList.Rows > 1 Then
                ' A double-click on the header row sorts the list, and a double-click on a data
                ' row loads that return. Clicks in column 0 do nothing. The list is hidden while
                ' it sorts.
                If FlxList.MouseRow = 0 And FlxList.MouseCol <> 0 Then
                    FlxList.Visible = False
                    Call FlexSort(FlxList)
                    FlxList.Visible = True
                End If
                If FlxList.MouseRow <> 0 And FlxList.MouseCol <> 0 Then
                    Call ListData()
                    ssTabMain.SelectedTab = ssTabDetails
                End If
            End If
            ' The tax button is enabled after any double-click, even one that loaded nothing.
            cmdTaxDetails.Enabled = True
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region
#Region "List Data"

    Private Sub ListData()
        Dim dblGrandTotal As Double
        Dim dblAmount As Double
        Dim objBSPurReturn As New BusServices.bsPurchaseReturn
        Dim objDS As New DataSet
        Dim dr As DataRow
        Dim intI As Integer
        Try
            ' Column 4 holds the return's document id, kept in txtDocNo.Tag to fetch its lines.
            ' Column 11 holds the debit note id, kept in txtDBNTNo.Tag for the tax dialog.
            txtDocNo.Text = FlxList.TextMatrix(FlxList.Row, 3)
            txtDocNo.Tag = FlxList.TextMatrix(FlxList.Row, 4)
            txtDBNTNo.Text = FlxList.TextMatrix(FlxList.Row, 12)
            txtDBNTNo.Tag = FlxList.TextMatrix(FlxList.Row, 11)
            ' CDate raises an error on a blank or non-date cell. The handler below catches it, and
            ' the fields after that point stay unset.
            DtpPurReturnDate.Value = CDate(FlxList.TextMatrix(FlxList.Row, 5))
            txtRefNo.Text = FlxList.TextMatrix(FlxList.Row, 6)
            DtpRefDate.Value = CDate(FlxList.TextMatrix(FlxList.Row, 7))
            txtLRNo.Text = FlxList.TextMatrix(FlxList.Row, 8)
            DtpLRDate.Value = CDate(FlxList.TextMatrix(FlxList.Row, 9))
            CmbCustName.Text = FlxList.TextMatrix(FlxList.Row, 1)
            txtRemarks.Text = FlxList.TextMatrix(FlxList.Row, 15)
            txtTransporter.Text = FlxList.TextMatrix(FlxList.Row, 16)
            cmbLocName.Text = FlxList.TextMatrix(FlxList.Row, 14)

            objDS = objBSPurReturn.OpenPurReturnDetails(txtDocNo.Tag, gStrLocCode, gStrLOBCode, gblnPurchaseRequest)
            ' Only the header row is left, and each result row adds one grid row, so result row i
            ' lands in grid row i+1.
            FgDet.Rows = 1
            If Not objDS Is Nothing Then

                If objDS.Tables(0).Rows.Count > 0 Then
                    For intI = 0 To objDS.Tables(0).Rows.Count - 1
                        dr = objDS.Tables(0).Rows(intI)
                        FgDet.Rows = FgDet.Rows + 1
                        FgDet.TextMatrix(intI + 1, 4) = dr("PROD_ID")
                        FgDet.TextMatrix(intI + 1, 5) = dr("PROD_NAME")
                        If IsDBNull(dr("MAIN_ID")) Then
                            FgDet.TextMatrix(intI + 1, 12) = ""
                        Else
                            FgDet.TextMatrix(intI + 1, 12) = dr("MAIN_ID")
                        End If

                        FgDet.TextMatrix(intI + 1, 11) = dr("OLD_INV_NO")
                        FgDet.TextMatrix(intI + 1, 13) = dr("OLD_DATE")

                        FgDet.TextMatrix(intI + 1, 7) = dr("BATCH_ID")
                        FgDet.TextMatrix(intI + 1, 15) = dr("INV_QTY")
                        FgDet.TextMatrix(intI + 1, 14) = dr("INV_FQTY")

                        FgDet.TextMatrix(intI + 1, 6) = dr("UOM")

                        FgDet.TextMatrix(intI + 1, 17) = dr("QTY")
                        FgDet.TextMatrix(intI + 1, 16) = dr("FQTY")
                        FgDet.TextMatrix(intI + 1, 18) = dr("MRP")

                        FgDet.TextMatrix(intI + 1, 21) = dr("PRICE")

                        ' Column 22 holds the total tax rate of the line. For example, STAX_RATE
                        ' 0, CGST 9, SGST 9 and IGST 0 give 18.
                        FgDet.TextMatrix(intI + 1, 22) = Val(dr("STAX_RATE")) + Val(dr("CGST")) + Val(dr("SGST")) + Val(dr("IGST"))
                        FgDet.TextMatrix(intI + 1, 28) = dr("REASON_ID")
                        FgDet.TextMatrix(intI + 1, 29) = dr("REASON_NAME")
                        FgDet.TextMatrix(intI + 1, 34) = dr("CGST")
                        FgDet.TextMatrix(intI + 1, 35) = dr("SGST")
                        FgDet.TextMatrix(intI + 1, 36) = dr("IGST")

                        ' The line amount is |(QTY − FQTY) × PRICE|, so QTY 10, FQTY 2 and PRICE
                        ' 50 give 400. Abs turns a negative result positive.
                        dblAmount = System.Math.Abs((dr("QTY") - dr("FQTY")) * dr("Price"))
                        FgDet.TextMatrix(intI + 1, 26) = FormatNumber(dblAmount, "0.00")
                        dblGrandTotal = dblGrandTotal + dblAmount
                        ' APPROVAL_STATUS N means the return is still pending and R means it was
                        ' rejected. Any other value means it was converted. The label is set for
                        ' every line, so the last line's status is the one shown.
                        If gblnPurchaseRequest = True Then
                            If dr("APPROVAL_STATUS") = "N" Then
                                LblStatus.Text = "Sent For HO Approval!!!"
                            ElseIf dr("APPROVAL_STATUS") = "R" Then
                                LblStatus.Text = "Rejected From HO!!!"
                            Else
                                ' The converted number joins characters 3–4 of the location code,
                                ' characters 3–4 of the LOB code and 7 characters of RGA_ID
                                ' starting at position 21.
                                LblStatus.Text = "Received Approval from HO And Converted to Purchase Return No. " & Mid(gStrLocCode, 3, 2) & Mid(gStrLOBCode, 3, 2) & Mid(dr("RGA_ID"), 21, 7) & ""
                            End If
                            LblStatus.Visible = True
                        End If
                        dr = Nothing
                    Next
                End If
            End If
            ' These columns hold the surcharge (23) and TOT (24) values that txtSurcharge and
            ' txtTOT write, and both stay hidden after loading.
            FgDet.ColWidth(24) = 0
            FgDet.ColWidth(23) = 0
            ' The total is the sum of the line amounts computed above.
            txtPurchaseReturnValue.Text = FormatNumber(CStr(dblGrandTotal), ".00")
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region
#Region "Txt_key_press(Generalized)"
    Private Sub txtTOT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTOT.KeyPress
        Call AllowNumbersOnly(e)
    End Sub


    Private Sub txtTOT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTOT.TextChanged
        ' Val reads the leading number and gives 0 for text that isn't numeric, so "12abc" is
        ' stored as 12 in the current row.
        FgDet.TextMatrix(FgDet.Row, 24) = Val(txtTOT.Text)
    End Sub

    Private Sub txtSurcharge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSurcharge.KeyPress
        Call AllowNumbersOnly(e)
    End Sub

    Private Sub txtSurcharge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSurcharge.TextChanged
        FgDet.TextMatrix(FgDet.Row, 23) = Val(txtSurcharge.Text)
    End Sub
#End Region
#Region "Transporter Name in upper case letters"
    Private Sub txtTransporter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTransporter.TextChanged
        Call TextToUpperCase(txtTransporter)
    End Sub
#End Region
#Region "Retun Qty calculations"
    Private Sub TxtRetQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRetQty.Validated
        Dim dblOldRetQty As Double
        Try
            If Not CmbGRN.SelectedItem Is Nothing Then
                ' For a return against any source other than a GRN, the free return quantity is
                ' scaled in proportion to the GRN. For example, GRN free 5, GRN qty 50 and return
                ' qty 20 give Round(5 × 20 / 50) = 2.
                If UCase(CmbGRN.SelectedItem.col1) <> "GRN" Then
                    ' A GRN quantity of zero skips the scaling, which avoids dividing by zero.
                    If Val(TxtGRNQty.Text) <> 0 Then
                        dblOldRetQty = Val(TxtRetQty.Text)
                        ' Math.Round rounds halves to the even number by default, so 2.5 becomes 2
                        ' and 3.5 becomes 4.
                        TxtRetFree.Text = CStr(Round(Val(TxtGRNFree.Text) * Val(dblOldRetQty) / Val(TxtGRNQty.Text)))
                    End If
                End If
            End If
            ' The line value is recalculated whether or not the free quantity changed.
            CalcluateValue()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

#End Region

#Region "Add tax details for invoice id"

    Private Sub cmdTaxDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTaxDetails.Click
        Dim objFrmTax As New FrmTax

        Try
            ' The dialog opens for the debit note id that ListData stored in txtDBNTNo.Tag.
            objFrmTax.Doc_Id = txtDBNTNo.Tag
            objFrmTax.blnCn = False

            objFrmTax.ShowDialog()

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub
#End Region

#Region "Dos Print"
    Private Sub CmdDosPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDosPrint.Click

    End Sub

#End Region
#Region "Mrp, Price Key_Press"
    Private Sub TxtPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPrice.KeyPress
        Call AllowNumbersOnly(e)

    End Sub
    Private Sub TxtMrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMrp.KeyPress
        Call AllowNumbersOnly(e)
    End Sub

    Private Sub TxtMrp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrp.TextChanged
        ' MRP goes to column 18 and price to column 21, the same columns ListData fills.
        FgDet.TextMatrix(FgDet.Row, 18) = Val(TxtMrp.Text)
    End Sub
    Private Sub TxtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.TextChanged
        FgDet.TextMatrix(FgDet.Row, 21) = Val(TxtPrice.Text)
    End Sub
#End Region

#Region "Location selected index changed"
    Private Sub cmbLocName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocName.SelectedIndexChanged
    End Sub

#End Region

#Region "TxtPrice_Validated"

    Private Sub TxtPrice_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrice.Validated
        ' Leaving the price box recalculates the line value, as leaving the return quantity does.
        CalcluateValue()
    End Sub

#End Region

#Region "GetGSTDetails"
    Private Sub GetInvoiceGSTDetails(strDOC_ID As String, strDOC_NO As String, strPROD_ID As String, strBATCH_ID As String, strDOC_DATE As String)
        Dim wsGDN As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        ' gstTax is reset before the call, so any failure leaves it at 0.
        gstTax = 0
        Try
            Dim ds As DataSet = New DataSet
            Dim dt As DataTable = New DataTable
            dt.Columns.Add("DOC_ID")
            dt.Columns.Add("DOC_NO")
            dt.Columns.Add("DOC_DATE")
            dt.Columns.Add("PROD_ID")
            dt.Columns.Add("LOC_ID")
            dt.Columns.Add("LOB_ID")
            dt.Columns.Add("COM_ID")
            dt.Columns.Add("BATCH_ID")
            dt.Columns.Add("CGST")
            dt.Columns.Add("SGST")
            dt.Columns.Add("IGST")
            dt.Columns("CGST").DefaultValue = ""
            dt.Columns("SGST").DefaultValue = ""
            dt.Columns("IGST").DefaultValue = ""
            Dim dr As DataRow = dt.NewRow()
            dr("DOC_ID") = strDOC_ID
            ' A "GRN" document number is sent to the service as "Inv".
            dr("DOC_NO") = IIf(strDOC_NO = "GRN", "Inv", strDOC_NO)
            dr("DOC_DATE") = strDOC_DATE
            dr("PROD_ID") = strPROD_ID
            dr("LOC_ID") = gStrLocCode
            dr("LOB_ID") = gStrLOBCode
            dr("COM_ID") = gStrCompCode
            dr("BATCH_ID") = strBATCH_ID
            dt.Rows.Add(dr)

            dt.TableName = "InvInfo"
            ds.Tables.Add(dt)
            ds = wsGDN.GetInvoiceGSTDetails(ds)
            If strDOC_NO = "Inv" Then

                ' When the supplier's state (col4) differs from the location's state, only IGST is
                ' kept. When the states match, CGST and SGST are kept and IGST is set to 0.
                If CmbCustName.SelectedItem.col4 <> gStrLocState Then
                    FgDet.TextMatrix(FgDet.Row, 36) = ds.Tables("InvInfo").Rows(0)("IGST")
                    FgDet.TextMatrix(FgDet.Row, 34) = 0
                    FgDet.TextMatrix(FgDet.Row, 35) = 0
                Else
                    FgDet.TextMatrix(FgDet.Row, 36) = 0
                    FgDet.TextMatrix(FgDet.Row, 34) = ds.Tables("InvInfo").Rows(0)("CGST")
                    FgDet.TextMatrix(FgDet.Row, 35) = ds.Tables("InvInfo").Rows(0)("SGST")
                End If
            Else
                If CmbCustName.SelectedItem.col4 <> gStrLocState Then
                    FgDet.TextMatrix(FgDet.Row, 36) = ds.Tables("InvInfo").Rows(0)("IGST")
                    FgDet.TextMatrix(FgDet.Row, 34) = 0
                    FgDet.TextMatrix(FgDet.Row, 35) = 0
                Else
                    FgDet.TextMatrix(FgDet.Row, 36) = 0
                    FgDet.TextMatrix(FgDet.Row, 34) = ds.Tables("InvInfo").Rows(0)("CGST")
                    FgDet.TextMatrix(FgDet.Row, 35) = ds.Tables("InvInfo").Rows(0)("SGST")
                End If
            End If

            Dim dblCgstRate As Decimal = 0
            ' CGST + SGST are used when either is positive, otherwise IGST. For example, 6 and 6
            ' give 12 for TxtTax, column 22 and gstTax. If all three are zero, TxtTax and column
            ' 22 keep their old values and gstTax stays 0.
            If Val(FgDet.TextMatrix(FgDet.Row, 34)) > 0 Or Val(FgDet.TextMatrix(FgDet.Row, 35)) > 0 Then
                dblCgstRate = Val(FgDet.TextMatrix(FgDet.Row, 34)) + Val(FgDet.TextMatrix(FgDet.Row, 35))
                TxtTax.Text = dblCgstRate
                FgDet.TextMatrix(FgDet.Row, 22) = dblCgstRate
            ElseIf Val(FgDet.TextMatrix(FgDet.Row, 36)) > 0 Then
                dblCgstRate = Val(FgDet.TextMatrix(FgDet.Row, 36))
                TxtTax.Text = dblCgstRate
                FgDet.TextMatrix(FgDet.Row, 22) = dblCgstRate
            End If
            gstTax = dblCgstRate
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region " "
    Private Sub TxtRetFree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRetFree.TextChanged
        ' Column 16 is the return free quantity and column 14 the GRN free quantity, matching the
        ' columns ListData fills.
        FgDet.TextMatrix(FgDet.Row, 16) = Val(TxtRetFree.Text)
    End Sub

    Private Sub TxtGRNFree_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGRNFree.TextChanged
        FgDet.TextMatrix(FgDet.Row, 14) = Val(TxtGRNFree.Text)
    End Sub
#End Region
End Class
