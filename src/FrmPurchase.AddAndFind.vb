Imports System.windows.Forms
Imports System.IO
Imports System.XML
Imports BusServices.bsPurchaseGrn
Imports BusServices.bsMiscelleanous
Imports Utilities.Utilities
Imports BusServices.bsHelpFile
Imports BusServices.bsOpenPurchase


Partial Public Class FrmPurchase

    Inherits System.Windows.Forms.Form

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        ' Exits silently unless the user holds add rights and the button is enabled, so a keyboard
        ' shortcut or a direct call cannot start a receipt when the button is greyed out.
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub

        Dim objbsMiscelleanous As New BusServices.bsMiscelleanous
        Dim objBsGrn As New BusServices.bsPurchaseGrn
        Dim objUtility As New Utilities.Utilities
        Dim strxmlfilepath1 As String
        strxmlfilepath1 = gstrFilePath_IbisParameter & "IbisParameters.xml"

        Try
            Dim strRetDate As String
            Dim strErrorMessage As String
            Dim dtRetDate As Date

            ' The form is cleared before any of the checks below, so a refused add still leaves an
            ' empty screen rather than the previous receipt.
            ClearForm()
            Me.Cursor = Cursors.AppStarting
            ' The parameter is read from IbisParameters.xml for the current company, line of
            ' business and location; only the text TRUE, in any letter case, blocks entry.
            If UCase(objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPacklistAcrossLOB", strxmlfilepath1, "")) = "TRUE" Then
                MessageBox.Show("GRN Entry is not allowed for INSTITUTION Team ....")
                Exit Sub
            End If
            If gStrLocCode = "HDOF" Then
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Infomation")
                Exit Sub
            End If
            ' In-transit mode "I" is refused only when the business layer reports that this is not
            ' the head office database, so the same mode is accepted when running against that
            ' database.
            If Not objBsGrn.IsHodatabase Then
                If gstrTransferMode = "I" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Can't enter In-Transit GRN at location....", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If

            If gStrLocCode = "HDOF" Then
                Me.Cursor = Cursors.Default
                MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The document date check is skipped in mode "I". For every other mode, CheckDocDate
            ' returns a non-empty message and a date through dtRetDate when the login date is not
            ' accepted, and both are shown together.
            If gstrTransferMode = "I" Then
            Else
                strErrorMessage = objbsMiscelleanous.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, dtRetDate, gStrLOBCode)

                If strErrorMessage <> "" Then
                    Me.Cursor = Cursors.Default
                    MsgBox(strErrorMessage & " " & objUtility.DateInUIFormat(dtRetDate), MsgBoxStyle.Information, "Error Message")
                    Exit Sub
                End If
            End If

            ' Save is enabled only when the user has save rights. Modes "P" and "N" then turn it
            ' off again, while tax details stay available in every mode.
            CmdSave.Enabled = True And mblnCanSave

            cmdTaxDetails.Enabled = True
            If gstrTransferMode = "P" Or gstrTransferMode = "N" Then
                CmdSave.Enabled = False
                cmdTaxDetails.Enabled = True
            Else
            End If
            flxSettingLoad()
            mblnAddFlag = True
            txtGrnNo.Text = "New"
            txtGrnNo.ReadOnly = True
            dtpGrnDate.Value = gStrLoginDate
            dtpGrnDate.Enabled = False
            ' Without local SAP, the header fields are locked only when the SAP import parameter
            ' is TRUE; with local SAP they are always locked.
            If gblnLocalsap = False Then
                If UCase(gblnPurchasegrnforSapImport) = "TRUE" Then
                    SetHeaderControls()
                End If
            Else
                SetHeaderControls()
            End If



            ' GetLocationColumn is called twice because IIf evaluates both branches. When the
            ' location has no value, the field shows 0.
            txtUnloadingRate.Text = IIf(IsNothing(objBsGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "UNLOADING_RATE")), 0, objBsGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "UNLOADING_RATE"))

            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            ' Without local SAP, View stays disabled unless SAP import is TRUE and the mode is
            ' "P". With local SAP, the state set earlier, possibly by SetHeaderControls, is kept.
            If Not gblnLocalsap Then
                cmdView.Enabled = False
                If UCase(gblnPurchasegrnforSapImport) = "TRUE" And gstrTransferMode = "P" Then
                    cmdView.Enabled = True
                End If
            End If
            ' The flag is set before the grid's enter-cell handler is called directly, so the
            ' handler runs as if the user had entered the current cell and loads the entry
            ' controls for the first row.
            blnIsInEnterCell = True
            grdGrn_EnterCell(sender, e)
            txtRefNo.Focus()
            Me.Cursor = Cursors.Default


        Catch ex As Exception
            ' Any failure is shown both in the status box and in a message box, and the cursor is
            ' reset. The business objects are still released after the Try block.
            txtInformation.Text = ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        objbsMiscelleanous = Nothing
        objBsGrn = Nothing
        objUtility = Nothing
    End Sub

    ''' <summary>
    ''' Locks the transport and STN header fields against typing and enables View, so these values
    ''' come from the viewed source document rather than from keyboard entry.
    ''' </summary>
    Sub SetHeaderControls()

        txtGpNo.ReadOnly = True
        txtLrNo.ReadOnly = True
        txtTransporter.ReadOnly = True
        txtShippers.ReadOnly = True
        txtStnValue.ReadOnly = True
        cmdView.Enabled = True

    End Sub


    ''' <summary>
    ''' Loads detail rows from Barcode.xml in the parameter folder. The folder is created when it is
    ''' missing, but a missing file ends the method with no change to the grid.
    ''' </summary>
    Sub BarcodeEntry()
        Dim dtsBarcode As New DataSet
        Dim strxmlfilepath1 As String
        strxmlfilepath1 = gstrFilePath_IbisParameter

        If Not Directory.Exists(strxmlfilepath1) Then
            Directory.CreateDirectory(strxmlfilepath1)
        End If
        If Not File.Exists(strxmlfilepath1 & "\Barcode.xml") Then
            Exit Sub
        End If
        ' The file is expected to contain a table named PurchaseGrn. Rows are passed to
        ' FillDetailsGrid only when that table has at least one row.
        dtsBarcode.ReadXml(strxmlfilepath1 & "\Barcode.xml")
        If Not dtsBarcode Is Nothing Then
            If dtsBarcode.Tables("PurchaseGrn").Rows.Count > 0 Then
                FillDetailsGrid(dtsBarcode, "PurchaseGrn")
            End If
        End If
        dtsBarcode = Nothing
    End Sub
    ''' <summary>
    ''' These focus handlers put a short description of the focused header field into
    ''' txtInformation, which acts as the form's status line.
    ''' </summary>
    Private Sub txtRefNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRefNo.Enter
        txtInformation.Text = "STN Number"
    End Sub
    Private Sub dtpRefDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtInformation.Text = "STN Date"
    End Sub
    Private Sub txtGpNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGpNo.GotFocus
        txtInformation.Text = "Excise Gate Pass Number"
    End Sub
    Private Sub dtpGpDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtInformation.Text = "Excise Gate Pass Date"
    End Sub
    Private Sub txtLrNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLrNo.GotFocus
        txtInformation.Text = "Lorry Reciept Number"
    End Sub
    Private Sub dtpLrDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtInformation.Text = "Lorry Reciept Date"
    End Sub
    Private Sub txtTransporter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTransporter.GotFocus
        txtInformation.Text = "Transporter Name"
    End Sub
    Private Sub txtStnValue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStnValue.GotFocus
        txtInformation.Text = "STN Value"
    End Sub
    Private Sub txtShippers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShippers.GotFocus
        txtInformation.Text = "Number of Shippers"
    End Sub
    Private Sub txtRemark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemark.GotFocus
        txtInformation.Text = "Remarks"
    End Sub
    ''' <summary>
    ''' Blanks the line-entry controls and unchecks both batch dates. The product and batch
    ''' drop-down lists are emptied only in mode "P" when the PO-number or batches-from-PO parameter
    ''' is TRUE; otherwise only their text is cleared.
    ''' </summary>
    Public Function ClearGridCnt()
        txtBatchId.Text = ""
        txtDcQty.Text = ""
        txtRecQty.Text = ""
        txtBillQty.Text = ""
        txtFreeQty.Text = ""
        txtCartons.Text = ""
        dtpMfgDate.Checked = False
        dtpExpDate.Checked = False
        cmbProduct.Text = ""
        If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
            cmbProduct.Items.Clear()
        End If

        If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
            cmbBatch.Items.Clear()
        End If
    End Function


    ''' <summary>
    ''' Picks a rate from the first row of the product table. The gintShowGRNRate parameter chooses
    ''' the column: 11 to 14 map to NRP, MRP, UED and TRF, and 15 to 23 map to RATE1 to RATE9. A
    ''' missing parameter or an unlisted code leaves the rate at 0, and an empty table raises an
    ''' error.
    ''' </summary>
    Public Function ReturnRate(ByVal dtblProduct As DataTable, ByVal strScheduled As String) As Double

        Dim dblRate As Double
        Dim objbsMiscelleanous As New BusServices.bsMiscelleanous
        Dim strValue1 As String
        Try
            strValue1 = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gintShowGRNRate", xmlfilePath, "")
            If strValue1 <> "Parameter Not Found!" Then
                Select Case strValue1
                    Case "11" : dblRate = dtblProduct.Rows(0).Item("NRP")
                    Case "12" : dblRate = dtblProduct.Rows(0).Item("MRP")
                    Case "13" : dblRate = dtblProduct.Rows(0).Item("UED")
                    Case "14" : dblRate = dtblProduct.Rows(0).Item("TRF")
                    Case "15" : dblRate = dtblProduct.Rows(0).Item("RATE1")
                    Case "16" : dblRate = dtblProduct.Rows(0).Item("RATE2")
                    Case "17" : dblRate = dtblProduct.Rows(0).Item("RATE3")
                    Case "18" : dblRate = dtblProduct.Rows(0).Item("RATE4")
                    Case "19" : dblRate = dtblProduct.Rows(0).Item("RATE5")
                    Case "20" : dblRate = dtblProduct.Rows(0).Item("RATE6")
                    Case "21" : dblRate = dtblProduct.Rows(0).Item("RATE7")
                    Case "22" : dblRate = dtblProduct.Rows(0).Item("RATE8")
                    Case "23" : dblRate = dtblProduct.Rows(0).Item("RATE9")
                End Select
                ' Outside mode "N", a positive gdblGRNRatePer reduces the rate. For scheduled
                ' items the percentage is treated as already included in the rate; for others it
                ' is taken off the rate. Example with rate 112 and percentage 12: scheduled gives
                ' 112 - 12 = 100; other items give 112 - 13.44 = 98.56. Both the deduction and the
                ' result are rounded to 2 places.
                If gstrTransferMode <> "N" Then
                    If Val(gdblGRNRatePer) > 0 Then

                        If strScheduled = "Y" Then
                            dblRate = Math.Round(dblRate - Math.Round(((dblRate * gdblGRNRatePer) / (100 + gdblGRNRatePer)), 2), 2)
                        Else
                            dblRate = Math.Round(dblRate - Math.Round(((dblRate * gdblGRNRatePer) / 100), 2), 2)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error is rethrown with the form type and failing method name added, so the
            ' caller sees where it happened.
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType().Name & ":" & ex.TargetSite.Name)
        End Try
        ReturnRate = dblRate

        objbsMiscelleanous = Nothing

    End Function

    Private Sub txtDcQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDcQty.Validating
        ' Only a numeric, non-zero DC quantity is copied into grid column 13. Column 36 is then
        ' recalculated as (column 13 - column 16) * column 22, for example (10 - 2) * 5 = 40.
        If Val(txtDcQty.Text) <> 0 And IsNumeric(txtDcQty.Text) Then
            grdGrn.TextMatrix(grdGrn.Row, 13) = txtDcQty.Text
            With grdGrn
                grdGrn.TextMatrix(grdGrn.Row, 36) = (Val(.TextMatrix(.Row, 13)) - Val(.TextMatrix(.Row, 16))) * Val(.TextMatrix(.Row, 22))
            End With

        End If
    End Sub

    Private Sub txtBillQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBillQty.TextChanged

    End Sub

    Private Sub txtBillAndFreeQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFreeQty.Validated, txtBillQty.Validated
        Try
            ' When the SYTENIA master parameter is TRUE, both the DC and the received quantity
            ' are forced to bill plus free, for example 8 + 2 = 10. Both are written to grid
            ' columns 13 and 14, and column 36 is recalculated.
            If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                txtDcQty.Text = Val(txtBillQty.Text) + Val(txtFreeQty.Text)
                txtRecQty.Text = Val(txtBillQty.Text) + Val(txtFreeQty.Text)
                With grdGrn
                    .TextMatrix(.Row, 13) = txtDcQty.Text
                    .TextMatrix(.Row, 14) = txtRecQty.Text
                    .TextMatrix(.Row, 36) = (Val(.TextMatrix(.Row, 13)) - Val(.TextMatrix(.Row, 16))) * Val(.TextMatrix(.Row, 22))
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the free quantity against the received quantity (column 14) and the DC quantity
    ''' (column 13) of the current grid row. The check runs only when the textbox or the grid's free
    ''' cell holds a number, and only when the SYTENIA parameter is FALSE. It returns False after
    ''' showing a message and selecting the text.
    ''' </summary>
    Private Function ValidateFree() As Boolean
        Dim strRecQty As String
        Try


            If ((txtFreeQty.Text <> "" And IsNumeric(txtFreeQty.Text)) Or (grdGrn.TextMatrix(grdGrn.Row, 16) <> "" And IsNumeric(grdGrn.TextMatrix(grdGrn.Row, 16)))) Then
                With grdGrn
                    ' The free quantity is written to column 16 before the checks, so a rejected
                    ' value still stays in the grid cell.
                    grdGrn.TextMatrix(grdGrn.Row, 16) = txtFreeQty.Text
                    If grdGrn.TextMatrix(grdGrn.Row, 14) <> "" Then
                        strRecQty = Val(grdGrn.TextMatrix(grdGrn.Row, 14))
                        If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                            ' The comparison uses greater-than, so a free quantity equal to the
                            ' received quantity is accepted. With received 10, a free quantity of
                            ' 10 passes and 12 is rejected.
                            If (Val(txtFreeQty.Text) > Val(grdGrn.TextMatrix(grdGrn.Row, 14)) Or Val(.TextMatrix(.Row, 16)) > Val(grdGrn.TextMatrix(grdGrn.Row, 14))) Then
                                MessageBox.Show("Free Quauntity should be less the Received Quantity")
                                ValidateFree = False
                                txtFreeQty.Select(0, txtFreeQty.Text.Length)
                                Exit Function
                            End If
                        End If
                    End If
                    If grdGrn.TextMatrix(grdGrn.Row, 13) <> "" Then
                        If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                            If (Val(txtFreeQty.Text) > Val(grdGrn.TextMatrix(grdGrn.Row, 13)) Or Val(.TextMatrix(.Row, 16)) > Val(grdGrn.TextMatrix(grdGrn.Row, 13))) Then
                                MessageBox.Show("Free Quantity should be less than DC Quantity")
                                ValidateFree = False
                                txtFreeQty.Select(0, txtFreeQty.Text.Length)
                                Exit Function
                            End If
                        End If
                    End If
                    If txtFreeQty.Text <> "" Then
                        grdGrn.TextMatrix(grdGrn.Row, 16) = txtFreeQty.Text
                    End If
                    ' Column 36 is refreshed from the accepted values: (DC - free) * column 22.
                    With grdGrn
                        grdGrn.TextMatrix(grdGrn.Row, 36) = (Val(.TextMatrix(.Row, 13)) - Val(.TextMatrix(.Row, 16))) * Val(.TextMatrix(.Row, 22))
                    End With

                End With
            Else
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Function
    ''' <summary>
    ''' Applies the same checks as ValidateFree while focus leaves the free quantity box. It reports
    ''' a rejection only by a message and by selecting the text, and e.Cancel is left unchanged.
    ''' </summary>
    Private Sub txtFreeQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFreeQty.Validating
        Dim strRecQty As String
        Try
            If ((txtFreeQty.Text <> "" And IsNumeric(txtFreeQty.Text)) Or (grdGrn.TextMatrix(grdGrn.Row, 16) <> "" And IsNumeric(grdGrn.TextMatrix(grdGrn.Row, 16)))) Then
                With grdGrn
                    grdGrn.TextMatrix(grdGrn.Row, 16) = txtFreeQty.Text
                    If grdGrn.TextMatrix(grdGrn.Row, 14) <> "" Then
                        strRecQty = Val(grdGrn.TextMatrix(grdGrn.Row, 14))
                        If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                            If (Val(txtFreeQty.Text) > Val(grdGrn.TextMatrix(grdGrn.Row, 14)) Or Val(.TextMatrix(.Row, 16)) > Val(grdGrn.TextMatrix(grdGrn.Row, 14))) Then
                                MessageBox.Show("Free Quauntity should be less the Received Quantity")
                                txtFreeQty.Select(0, txtFreeQty.Text.Length)
                                Exit Sub
                            End If
                        End If
                    End If
                    If grdGrn.TextMatrix(grdGrn.Row, 13) <> "" Then
                        If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                            If (Val(txtFreeQty.Text) > Val(grdGrn.TextMatrix(grdGrn.Row, 13)) Or Val(.TextMatrix(.Row, 16)) > Val(grdGrn.TextMatrix(grdGrn.Row, 13))) Then
                                MessageBox.Show("Free Quantity should be less than DC Quantity")
                                txtFreeQty.Select(0, txtFreeQty.Text.Length)
                                Exit Sub
                            End If
                        End If
                    End If
                    If txtFreeQty.Text <> "" Then
                        grdGrn.TextMatrix(grdGrn.Row, 16) = txtFreeQty.Text
                    End If
                    With grdGrn
                        grdGrn.TextMatrix(grdGrn.Row, 36) = (Val(.TextMatrix(.Row, 13)) - Val(.TextMatrix(.Row, 16))) * Val(.TextMatrix(.Row, 22))
                    End With

                End With
            Else
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        If Not mblnCanFind Or Not cmdFind.Enabled Then Exit Sub
        Try
            Dim objBsGrn As New BusServices.bsPurchaseGrn
            Dim drowOpenGrn As DataRow

            ' The filter built from the form fields is appended by OpenGrn. The result is kept in
            ' dstOpenGrn at form level, and the find grid is filled from its OpenGrn table.
            dstOpenGrn = objBsGrn.OpenGrn(gDocType, gStrLocCode, gStrCompCode, gStrLOBYear, gblnLocalsap, gstrTransferMode, Trim(BuildString()))

            If dstOpenGrn.Tables("OpenGrn").Rows.Count > 0 Then
                mblnAddFlag = False

                tbGrn.SelectedTab = tbFind

                ' The find grid is reset to 9 columns with its widths, headers and alignment.
                ' Restricted merging combines equal cells only when the cells to their left also
                ' match, and merging is turned on for column 1 alone.
                With grdFind
                    .Cols = 9
                    SetColWidth()
                    SetColHeader()
                    setColAlignment()
                    .MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeRestrictColumns
                End With
                grdFind.MergeCol(1) = True
                FillFindGrid(dstOpenGrn)
                tbFind.BringToFront()
                tbFind.Focus()
            Else
                ' When nothing matches, the form stays on its current tab and only the status line
                ' is updated.
                txtInformation.Text = "No records are present"
            End If
            objBsGrn = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns SQL conditions, each starting with "and", for every filled search field; with no
    ''' criteria it returns an empty string. Quotes in text values are doubled, for example AB'1
    ''' becomes 'AB''1'. Dates are added in the form DateInDBFormat returns, and a selected source
    ''' adds its col2 value as the account id.
    ''' </summary>
    Public Function BuildString() As String
        Dim objUtil As New Utilities.Utilities
        Dim strQuery As String
        Try
            strQuery = ""

            If txtGrnNo.Text <> "" Then
                strQuery = strQuery & " and SndDocument.USER_DOC_NO = '" & Replace(txtGrnNo.Text, "'", "''") & "'  "
            End If
            If txtRefNo.Text <> "" Then
                strQuery = strQuery & " and SndFGRN.REF_NO= '" & Replace(txtRefNo.Text, "'", "''") & "' "
            End If
            If dtpGrnDate.Checked Then
                strQuery = strQuery & " AND SndDocument.DOC_DATE = " & objUtil.DateInDBFormat(dtpGrnDate.Value.ToShortDateString) & " "
            End If
            If dtpRefDte.Checked Then
                strQuery = strQuery & "and SndFGRN.REF_DATE= " & objUtil.DateInDBFormat(dtpRefDte.Value.ToShortDateString) & " "
            End If

            If Not cmbSource.SelectedItem Is Nothing Then
                strQuery = strQuery & " and SndFGRN.ACC_ID='" & Replace(CStr(cmbSource.SelectedItem.col2), "'", "''") & "'"
            End If

            BuildString = strQuery
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType().Name & ":" & ex.TargetSite.Name)
        End Try
        objUtil = Nothing

    End Function

End Class
