Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-row table named HDR from the form's header controls and the session globals.
    ''' Columns without a type default to String, and only the three dates are typed DateTime. Any
    ''' failure is rethrown as an ApplicationException.
    ''' </summary>
    Private Function GetHeaderTable() As DataTable
        Try
            Dim drHeader As DataRow
            Dim dtHeader As New DataTable

            dtHeader.TableName = "HDR"
            dtHeader.Columns.Add("COM_ID")
            dtHeader.Columns.Add("LOB_ID")
            dtHeader.Columns.Add("LOC_ID")
            dtHeader.Columns.Add("DOC_ID")
            dtHeader.Columns.Add("DOC_NO")
            dtHeader.Columns.Add("DOC_DATE", Type.GetType("System.DateTime"))
            dtHeader.Columns.Add("REF_NO")
            dtHeader.Columns.Add("REF_DATE", Type.GetType("System.DateTime"))
            dtHeader.Columns.Add("LR_NO")
            dtHeader.Columns.Add("LR_DATE", Type.GetType("System.DateTime"))
            dtHeader.Columns.Add("C_REF_NO")
            dtHeader.Columns.Add("C_NO")
            dtHeader.Columns.Add("ACC_ID")
            dtHeader.Columns.Add("CUST_STATE_ID")
            dtHeader.Columns.Add("FREIGHT")
            dtHeader.Columns.Add("IS_VAT")
            dtHeader.Columns.Add("VALUE")
            dtHeader.Columns.Add("CST_REIMBURSEMENT")
            dtHeader.Columns.Add("YEAR_ID")
            dtHeader.Columns.Add("UID")
            dtHeader.Columns.Add("CURRENCY")
            dtHeader.Columns.Add("EXCHNG_RATE")
            dtHeader.Columns.Add("REMARKS")
            dtHeader.Columns.Add("DOC_TYPE")
            dtHeader.Columns.Add("DOC_SUB_TYPE")    'RGAN-RG / RGAN-OA
            dtHeader.Columns.Add("SYS_IP")
            dtHeader.Columns.Add("SYS_NAME")

            drHeader = dtHeader.NewRow

            drHeader("COM_ID") = gStrCompCode
            drHeader("LOB_ID") = gStrLOBCode
            drHeader("LOC_ID") = gStrLocCode
            ' The Tag holds the internal document id, which the list double-click copies from the
            ' DOC_ID cell. The Text holds the number the user sees.
            drHeader("DOC_ID") = txtRgaNo.Tag
            drHeader("DOC_NO") = txtRgaNo.Text
            drHeader("DOC_DATE") = DtpRGADate.Value
            drHeader("REF_NO") = TxtRefNo.Text
            drHeader("REF_DATE") = DtpRefDate.Value
            drHeader("LR_NO") = txtLRNo.Text
            drHeader("LR_DATE") = DtpLRDate.Value
            drHeader("C_REF_NO") = txtCartonRefNo.Text
            drHeader("C_NO") = txtCartonNo.Text
            drHeader("ACC_ID") = cmbCustName.SelectedValue
            ' The state is read from the combo's bound DataTable at SelectedIndex, so the combo
            ' must be bound to a DataTable whose rows are in display order. With nothing selected
            ' the index is -1, Rows(-1) throws, and the Catch below rethrows that.
            drHeader("CUST_STATE_ID") = CType(cmbCustName.DataSource, DataTable).Rows(cmbCustName.SelectedIndex).Item("STATE_ID")
            drHeader("FREIGHT") = 0
            ' The CST checkbox is stored as "Y" or "N".
            If chkCST.Checked = True Then
                drHeader("CST_REIMBURSEMENT") = "Y"
            Else
                drHeader("CST_REIMBURSEMENT") = "N"
            End If
            drHeader("IS_VAT") = "N"
            ' Val reads the leading numeric part of the text, so "12.5abc" gives 12.5 and empty
            ' text gives 0 instead of an error.
            drHeader("VALUE") = Val(txtRgaValue.Text)
            drHeader("YEAR_ID") = gStrLOBYear
            drHeader("UID") = gstrUserId
            drHeader("CURRENCY") = gstrCurrency
            drHeader("EXCHNG_RATE") = gstrExchangeRate
            drHeader("REMARKS") = txtRemarks.Text
            drHeader("DOC_TYPE") = "RGAN"
            ' A return request is saved with sub type OA and a regular return with RG, matching
            ' the RGAN-OA / RGAN-RG note on the column.
            If mblnRgaRequest = True Then
                drHeader("DOC_SUB_TYPE") = "OA"
            Else
                drHeader("DOC_SUB_TYPE") = "RG"
            End If
            drHeader("SYS_IP") = gstrSystemIPAddress
            drHeader("SYS_NAME") = gstrSystemName


            dtHeader.Rows.Add(drHeader)
            Return dtHeader

        Catch ex As Exception
            ' The wrapped message adds this form's type name and the name of the method where the
            ' original exception was raised, so the caller can tell which step failed.
            Throw New ApplicationException(ex.Message & Constants.vbCrLf & TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies each grid line that has a product into a table named Details. Several grid columns
    ''' are saved under other names: RET_QTY becomes QTY, RET_FQTY becomes F_QTY, STAX becomes
    ''' TAX_RATE, CASH_DISC becomes DISC_PER, C_REF_NO becomes CARTON_REF_NO, C_NO becomes
    ''' NO_OF_CARTONS and MAIN_SEQ becomes SEQ_ID.
    ''' </summary>
    Private Function GetDetailsTable() As DataTable
        Dim drDetails As DataRow
        Dim dtDetails As New DataTable

        Try
            dtDetails.TableName = "Details"
            dtDetails.Columns.Add("PROD_ID")
            dtDetails.Columns.Add("PROD_LOB_ID")
            dtDetails.Columns.Add("BATCH_ID")
            dtDetails.Columns.Add("MFG_DATE", Type.GetType("System.DateTime"))
            dtDetails.Columns.Add("EXP_DATE", Type.GetType("System.DateTime"))
            dtDetails.Columns.Add("INV_ID")
            dtDetails.Columns.Add("INV_NO")
            dtDetails.Columns.Add("INV_DATE", Type.GetType("System.DateTime"))
            dtDetails.Columns.Add("INV_QTY", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("F_QTY", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("QTY", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("REASON_ID")
            dtDetails.Columns.Add("RATE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("PRICE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("MRP", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("TAX_RATE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("OCT_RATE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("DISC_RATE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("DISC_PRICE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("VALUE", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("UCP")
            dtDetails.Columns.Add("SP_DISC", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("DISC_PER", Type.GetType("System.Decimal"))
            dtDetails.Columns.Add("CARTON_REF_NO")
            dtDetails.Columns.Add("NO_OF_CARTONS")
            dtDetails.Columns.Add("BATCH_ITEM")
            dtDetails.Columns.Add("UPDATESTOCK")
            dtDetails.Columns.Add("SEQ_ID")

            For intCnt As Integer = 0 To dgrdDetails.Rows.Count - 1
                With dgrdDetails.Rows(intCnt)
                    ' Rows whose PROD_ID cell is Nothing are skipped, such as an empty new-entry
                    ' row in an editable grid. A DBNull value is not Nothing, so this test does
                    ' not exclude it.
                    If .Cells("PROD_ID").Value IsNot Nothing Then
                        drDetails = dtDetails.NewRow
                        drDetails("PROD_ID") = .Cells("PROD_ID").Value
                        drDetails("PROD_LOB_ID") = .Cells("PROD_LOB_ID").Value
                        drDetails("BATCH_ID") = .Cells("BATCH_ID").Value
                        drDetails("MFG_DATE") = .Cells("MFG_DATE").Value
                        drDetails("EXP_DATE") = .Cells("EXP_DATE").Value
                        drDetails("INV_ID") = .Cells("INV_ID").Value
                        drDetails("INV_NO") = .Cells("INV_NO").Value
                        drDetails("INV_DATE") = .Cells("INV_DATE").Value
                        ' Val turns an empty numeric cell into 0 before it goes into the Decimal
                        ' columns.
                        drDetails("INV_QTY") = Val(.Cells("INV_QTY").Value)
                        drDetails("F_QTY") = Val(.Cells("RET_FQTY").Value)
                        drDetails("QTY") = Val(.Cells("RET_QTY").Value)
                        drDetails("REASON_ID") = .Cells("REASON_ID").Value
                        drDetails("RATE") = Val(.Cells("RATE").Value)
                        drDetails("PRICE") = Val(.Cells("PRICE").Value)
                        drDetails("MRP") = Val(.Cells("MRP").Value)
                        drDetails("TAX_RATE") = Val(.Cells("STAX").Value)
                        drDetails("OCT_RATE") = Val(.Cells("OCT_RATE").Value)
                        drDetails("DISC_RATE") = Val(.Cells("DISC_RATE").Value)
                        ' A line keyed in here carries no discounted price of its own (the ADD
                        ' grid has no DISC_PRICE column, and a line added while editing leaves it
                        ' empty), so it takes the line's rate.
                        If dgrdDetails.Columns.Contains("DISC_PRICE") AndAlso Not IsDBNull(.Cells("DISC_PRICE").Value) Then
                            drDetails("DISC_PRICE") = Val(.Cells("DISC_PRICE").Value)
                        Else
                            drDetails("DISC_PRICE") = Val(.Cells("RATE").Value)
                        End If
                        drDetails("VALUE") = Val(.Cells("VALUE").Value)
                        drDetails("UCP") = .Cells("UCP").Value
                        drDetails("SP_DISC") = Val(.Cells("SP_DISC").Value)
                        drDetails("DISC_PER") = Val(.Cells("CASH_DISC").Value)
                        drDetails("CARTON_REF_NO") = .Cells("C_REF_NO").Value
                        drDetails("NO_OF_CARTONS") = .Cells("C_NO").Value
                        drDetails("BATCH_ITEM") = .Cells("BATCH_ITEM").Value
                        drDetails("UPDATESTOCK") = .Cells("UPDATESTOCK").Value
                        ' SEQ_ID keeps the line's sequence number, which the load routine sorts by
                        ' when the lines are read back.
                        drDetails("SEQ_ID") = .Cells("MAIN_SEQ").Value
                        dtDetails.Rows.Add(drDetails)
                    End If
                End With
            Next
            Return dtDetails
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & Constants.vbCrLf & TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' A double-click on the Print column only flips that row's Y/N flag. Anywhere else, it copies
    ''' the clicked list row into the header controls and sets the Edit, Delete and Credit Note
    ''' buttons. It then fetches the lines through the RGA web service, hides internal columns,
    ''' fills the request status label and switches to the details tab with the grid read-only.
    ''' </summary>
    Private Sub dgrdList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdList.DoubleClick

        Dim objRGA As BusServices.WsRGA.WsRGA
        Dim dsGRN As System.Data.DataSet
        Dim dgRow As DataGridViewRow
        Dim intCnt As Integer
        Dim intCol As Integer
        Dim dgCol As DataGridViewColumn
        Dim blnBool As Boolean = True

        Try

            objRGA = New BusServices.WsRGA.WsRGA
            dsGRN = New System.Data.DataSet

            ' These lines run before the Print check, so toggling Print also leaves the details
            ' grid empty.
            dgrdDetails.DataSource = Nothing
            dgrdDetails.Columns.Clear()

            If dgrdList.CurrentCell.ColumnIndex = dgrdList.Columns("Print").Index Then
                ' Any value other than "Y" is treated as "N" and flipped to "Y".
                If dgrdList.CurrentRow.Cells("Print").Value = "Y" Then
                    dgrdList.CurrentRow.Cells("Print").Value = "N"
                Else
                    dgrdList.CurrentRow.Cells("Print").Value = "Y"
                End If
                Exit Sub
            End If


            dgRow = dgrdList.CurrentRow
            Me.Cursor = Cursors.AppStarting
            ' A list row with a null DOC_ID loads nothing, but the cursor is still reset and the
            ' details tab is still selected.
            If IsDBNull(dgRow.Cells("DOC_ID").Value) = False Then
                txtRgaNo.Text = dgRow.Cells("USER_DOC_NO").Value
                txtRgaNo.Tag = dgRow.Cells("DOC_ID").Value
                DtpRGADate.Value = dgRow.Cells("DOC_DATE").Value
                DtpRGADate.Checked = True
                If dgRow.Cells("CST_REIMBURSEMENT").Value = "Y" Then
                    chkCST.Checked = True
                Else
                    chkCST.Checked = False
                End If
                TxtRefNo.Text = dgRow.Cells("REF_NO").Value
                ' A null reference date becomes the login date with the picker unchecked, so the
                ' unchecked state is what marks "no date". The LR date below is handled the same
                ' way.
                If IsDBNull(dgRow.Cells("REF_DATE").Value) = False Then
                    DtpRefDate.Value = dgRow.Cells("REF_DATE").Value
                    DtpRefDate.Checked = True
                Else
                    DtpRefDate.Value = gStrLoginDate
                    DtpRefDate.Checked = False
                End If
                ' The customer is selected by its display text, so the name must match an item in
                ' the combo.
                cmbCustName.Text = dgRow.Cells("ACC_NAME").Value
                CmbCustCode.Text = dgRow.Cells("ACC_CODE").Value
                txtLRNo.Text = dgRow.Cells("CUST_LR_NO").Value
                If IsDBNull(dgRow.Cells("CUST_LR_DATE").Value) = False Then
                    DtpLRDate.Value = dgRow.Cells("CUST_LR_DATE").Value
                    DtpLRDate.Checked = True
                Else
                    DtpLRDate.Value = gStrLoginDate
                    DtpLRDate.Checked = False
                End If

                txtCartonNo.Text = dgRow.Cells("NO_OF_CARTONS").Value
                txtCartonRefNo.Text = dgRow.Cells("CARTON_REF_NO").Value
                TxtStatus.Text = dgRow.Cells("STATUS").Value
                ' The credit note document id is kept in TxtStatus.Tag. CmdEdit refuses to edit a
                ' request when this Tag is not empty.
                TxtStatus.Tag = dgRow.Cells("CN_DOC_ID").Value
                ' The approval status is kept in LblStatus.Tag. CmdEdit refuses to edit a request
                ' when it is "Y".
                LblStatus.Tag = dgRow.Cells("APPROVAL_STATUS").Value
                ' The format string "#.00" fixes two decimals and suppresses a leading zero, so
                ' 1234.5 shows as "1234.50" and 0 shows as ".00".
                txtRgaValue.Text = Format(Val(dgRow.Cells("RGA_FRC_VALUE").Value), "#.00")
                txtRemarks.Text = dgRow.Cells("REMARKS").Value

                ' If the return is adjusted or converted, Edit and Credit Note are turned off and
                ' Delete keeps its previous state. Otherwise both buttons follow the user's
                ' permission flags, because blnBool is always True here.
                If dgRow.Cells("ADJ_STATUS").Value = "Y" Or dgRow.Cells("IS_CONVERTED").Value = "Y" Then
                    cmdCreditNote.Enabled = False
                    CmdEdit.Enabled = False
                Else
                    cmdCreditNote.Enabled = True
                    CmdEdit.Enabled = blnBool And mblnCanEdit
                    CmdDelete.Enabled = blnBool And mblnCanDelete
                End If

                ' The returned DataSet is expected to hold an RGADetails table with the lines and
                ' a RequestRGA table with any returns created from this request.
                dsGRN = objRGA.dgrdFind_DoubleClick(txtRgaNo.Tag, mblnRgaRequest)

                If dsGRN.Tables("RGADetails").Rows.Count > 0 Then
                    ' Sorting the view and then calling ToTable makes a copy of the lines already
                    ' in SEQ_ID order, so the grid shows them in saved sequence even if the
                    ' service returns them in another order.
                    dsGRN.Tables("RGADetails").DefaultView.Sort = "SEQ_ID"
                    dgrdDetails.DataSource = dsGRN.Tables("RGADetails").DefaultView.ToTable
                    For intCol = 0 To dgrdDetails.Columns.Count - 1
                        dgCol = dgrdDetails.Columns(intCol)
                        ' Ids, rates and discount parts used only in calculations are hidden. They
                        ' stay in the bound table, so their values are still there even though the
                        ' user cannot see them.
                        If dgCol.Name = "PROD_ID" Or dgCol.Name = "UCP" Or dgCol.Name = "BATCH_ITEM" _
                            Or dgCol.Name = "SEQ_ID" Or dgCol.Name = "MAIN_ID" Or dgCol.Name = "MAIN_SEQ" _
                            Or dgCol.Name = "LOB_ID" Or dgCol.Name = "OCT_RATE" Or dgCol.Name = "DISC_RATE" _
                            Or dgCol.Name = "DISC_PRICE" Or dgCol.Name = "SP_DISC" Or dgCol.Name = "CASH_DISC" _
                            Or dgCol.Name = "PROD_NEAR_EXP_MONTHS" Or dgCol.Name = "REASON_ID" Or dgCol.Name = "UPDATE_STOCK" _
                            Or dgCol.Name = "PROD_LOB_ID" Or dgCol.Name = "RATE" Then
                            dgCol.Visible = False
                        ElseIf (dgCol.Name = "CARTON_REF_NO" Or dgCol.Name = "NO_OF_CARTONS") And (gstrCartonDetailsinRGA = "FALSE") Then
                            dgCol.Visible = False
                        End If
                    Next
                End If

                ' The status label is set only for return requests. For a regular return it is
                ' left as it was.
                If mblnRgaRequest = True Then
                    If dgRow.Cells("STATUS").Value = "N" Then
                        LblStatus.Visible = True
                        LblStatus.Text = "This RGA Request has been Cancelled."
                    ElseIf dgRow.Cells("APPROVAL_STATUS").Value = "Y" And IsDBNull(dgRow.Cells("RGA_NO").Value) = False Then
                        LblStatus.Visible = True
                        If dsGRN.Tables("RequestRGA").Rows.Count > 0 Then
                            Dim strUserDocNumber As String
                            strUserDocNumber = ""
                            For intCnt = 0 To dsGRN.Tables("RequestRGA").Rows.Count - 1
                                strUserDocNumber = strUserDocNumber & dsGRN.Tables("RequestRGA").Rows(intCnt).Item("USER_DOC_NO") & " , "
                            Next
                            ' Each number is followed by " , ", and Mid drops only the last two
                            ' characters. For example, "R1 , R2 , " becomes "R1 , R2 ".
                            LblStatus.Text = "This RGA Request is Approved & Converted to RGA No(s) " & Mid(strUserDocNumber, 1, Len(strUserDocNumber) - 2)
                        Else
                            LblStatus.Text = "This RGA Request is Approved & Converted to RGA No. " & dgRow.Cells("RGA_NO").Value
                        End If
                    ElseIf dgRow.Cells("APPROVAL_STATUS").Value = "N" Then
                        LblStatus.Visible = True
                        LblStatus.Text = "This RGA Request is Sent for HO Approval"
                    ElseIf dgRow.Cells("APPROVAL_STATUS").Value = "R" Then
                        LblStatus.Visible = True
                        LblStatus.Text = "This RGA Request is Rejected"
                    Else
                        LblStatus.Visible = False
                    End If
                End If
                SetdgrdDetailsFind()
                ' The grid stays read-only until CmdEdit passes its checks and unlocks it.
                dgrdDetails.ReadOnly = True
            End If
            Me.Cursor = Cursors.Default
            dgRow = Nothing
            sstabMain.SelectedTab = sstabDetails
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the loaded return into edit mode after checks that depend on the return type. A
    ''' request cannot be edited once an RGA has been generated from it or once it has been
    ''' approved. A regular return cannot be edited if the list row marks it converted or adjusted,
    ''' or if it is dated before the login date.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click

        Dim dsGRN As DataSet

        Try

            dsGRN = New DataSet
            If mblnRgaRequest = True Then
                If TxtStatus.Tag <> "" Then
                    MsgBox("This RGA Request can't be Edited as RGA is already generated against this Request", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If

                If LblStatus.Tag = "Y" Then
                    MsgBox("This RGA Request Already Approved...So can't Edit", MsgBoxStyle.Critical, "Message")
                    Exit Sub
                End If

            Else
                ' This cast assumes the list grid is bound to a DataSet. If it is not, the
                ' conversion fails and the Catch below shows the error instead of entering edit
                ' mode.
                dsGRN = dgrdList.DataSource
                If Not dsGRN.Tables(0) Is Nothing Then
                    If dsGRN.Tables(0).Rows.Count > 0 Then
                        ' This RowFilter is left set on the first table's default view after the
                        ' method returns.
                        dsGRN.Tables(0).DefaultView.RowFilter = "DOC_ID='" & txtRgaNo.Tag & "'"
                        ' AndAlso means the Y/N test runs only when a matching row exists. A
                        ' return missing from the list is not blocked here.
                        If dsGRN.Tables(0).DefaultView.Count > 0 AndAlso (dsGRN.Tables(0).DefaultView(0).Item("IS_CONVERTED") = "Y" Or dsGRN.Tables(0).DefaultView(0).Item("ADJ_STATUS") = "Y") Then
                            MsgBox("This RGA is already converted to Credit Note / RGA FRC... So Can't Edit", MsgBoxStyle.Critical, "Message")
                            Exit Sub
                        End If
                    End If
                End If
                'Checks whether Month is closed or not
                If DateDiff(DateInterval.Day, DtpRGADate.Value, gStrLoginDate) > 0 Then
                    ' DateDiff counts the days from the RGA date to the login date, so any RGA
                    ' dated even one day earlier blocks the edit. For example, an RGA dated the
                    ' 30th with a login date of the 1st gives 1, which is greater than 0, so the
                    ' message is shown.
                    MsgBox("This RGA can't be Edited because month is alreday closed ", MsgBoxStyle.Critical, "Message")
                    Exit Sub
                End If
            End If

            strMODE = "EDIT"
            ' The grid is unlocked before the column setup runs.
            dgrdDetails.ReadOnly = False
            SetdgrdDetailsCols()

            ' Add and Edit are turned off and Save is turned on, so the user cannot start another
            ' edit or a new entry without saving first.
            CmdAdd.Enabled = False
            CmdSave.Enabled = True
            CmdEdit.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
End Class
