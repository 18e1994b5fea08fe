Imports System.IO
Imports System.Web.Services
Imports System.Xml.Serialization.XmlSerializer
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports System.IO.File
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    'Function for Validation of Ref Date
    Public Function ValidateRefDate() As Boolean
        Dim objbsCDMisceleanous As New BusServices.bsCDMiscelleanous
        Dim objUtilities As New Utilities.Utilities
        Dim strMsg As String
        Try
            If mblnAddFlag = True Then
                If dtpRefDate.Checked = True Then
                    ' The business layer returns an empty string for a valid date, and otherwise
                    ' the text to show the user.
                    strMsg = objbsCDMisceleanous.validateDate(dtpRefDate, gStrCompCode, gStrLOBYear, gStrLoginDate)
                    If strMsg <> "" Then
                        MessageBox.Show(strMsg, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Leaving here keeps the default False, so ValidateData also stops.
                        Exit Function
                    End If
                    ValidateRefDate = True
                End If
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            ' The form's type name and the failing method's name are appended to the message so
            ' the caller's handler can tell where the error came from.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

        ' These releases run only when no exception was raised.
        objbsCDMisceleanous = Nothing
        objUtilities = Nothing

    End Function

    Private Sub dtpRefDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpRefDate.Validating
        ' The result is ignored and e.Cancel is never set, so the user sees the message but can
        ' still move focus away. The real enforcement happens again in ValidateData when saving.
        If dtpRefDate.Checked = True Then
            ValidateRefDate()
        End If
    End Sub

    Public Function ValidateData() As Boolean
        Dim objbsCDMisceleanous As BusServices.bsCDMiscelleanous
        Dim objUtilities As New BusServices.bsMiscelleanous
        Dim i As Integer
        Dim strMsg As String
        Dim blnRecExists As Boolean = False
        Dim blnAllRowsOK As Boolean
        objbsCDMisceleanous = New BusServices.bsCDMiscelleanous

        '**********************************************************************************
        Try

            ' Grid checks run first, so a bad grid stops validation before any date message
            ' appears.
            If ValidateGridData() = False Then Exit Function
            Select Case gstrCDReasonType
                Case "C000002" 'Customer Scheme Disc
                    ' The return-date check runs only when both pickers are ticked. Leaving either
                    ' one unticked skips it silently.
                    If dtpFromDate.Checked = True And dtpRgaRefDate.Checked = True Then
                        strMsg = objbsCDMisceleanous.validateDate(dtpRgaRefDate, gStrCompCode, gStrLOBYear, gStrLoginDate)
                        If strMsg <> "" Then
                            MessageBox.Show(strMsg, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    End If

                Case "D000004" 'Creditors-debit

            End Select

            If dtpRefDate.Checked = True Then
                If ValidateRefDate() = False Then
                    Exit Function
                Else
                    ' DateDiff counts days from the reference date to the document date. For
                    ' example, reference date 1 Mar and document date 5 Apr gives 35, which
                    ' exceeds 31 and is rejected.
                    If (DateDiff(DateInterval.Day, CDate(dtpRefDate.Value), CDate(dtpDocDate.Value)) > 31) Then
                        MessageBox.Show("Invalid Reference Date.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Function
                    End If

                    If dtpRefDate.Value > dtpDocDate.Value Then
                        MessageBox.Show("Reference Date cannot be greater than Document Date.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Function
                    End If

                End If
            End If

            ' The loop stops at the first row flagged "Y", so only that row's value is tested. If
            ' that value is 0, the loop exits before blnRecExists is set. The user then also gets
            ' the "Incomplete Details" message, and the function returns False.
            For i = 1 To flxCNDN.Rows - 2
                If (Trim(flxCNDN.TextMatrix(i, 49)) = "Y" And flxCNDN.TextMatrix(i, 49) <> "") Then
                    If flxCNDN.TextMatrix(i, 50) <= 0 Then
                        MessageBox.Show("Invalid Document Value. ", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If
                End If
                If flxCNDN.TextMatrix(i, 49) = "Y" Then
                    blnRecExists = True
                    Exit For
                Else
                    blnRecExists = False
                End If
            Next

            ' At least one row flagged "Y" is required; otherwise there is nothing to raise a note
            ' against.
            If blnRecExists = False Then
                MsgBox(" Incomplete Details to raise the " & IIf(gblnCN = True, "Credit Note.", "Debit Note."), MsgBoxStyle.Information, "Message")
                Exit Function

            End If


            ' The parameter is compared after UCase, so "true" or "True" in the XML also makes the
            ' remark mandatory. Any other value leaves it optional.
            If UCase(objUtilities.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRemarksMandatoryForCNDN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then 'Remark is mandatory
                If txtRemark.Text.Trim = "" Then
                    MsgBox("Enter Remark ", MsgBoxStyle.Information, "Message")
                    txtRemark.Focus()
                    Exit Function
                End If
            End If

            ' Reason types C000001 and D000001 are exempt from the duplicate-request check, even
            ' in request mode.
            If gblnCNDNRequest = True And (gstrCDReasonType <> "C000001" And gstrCDReasonType <> "D000001") Then
                Dim StrOutput As String = ""
                If flxCNDN.Rows > 1 Then
                    For i = 1 To flxCNDN.Rows - 2
                        If Not (Trim(flxCNDN.TextMatrix(i, 3)) = "") Then
                            ' Each non-blank row is checked by invoice, product and batch columns
                            ' together with the reason type. The first row that already has a
                            ' pending request ends validation with False.
                            If objbsCDMisceleanous.CheckRequestExists(Trim(flxCNDN.TextMatrix(i, 3)), Trim(flxCNDN.TextMatrix(i, 7)), Trim(flxCNDN.TextMatrix(i, 10)), StrOutput, gstrCDReasonType) = True Then
                                ' For D000004 the message names only the invoice, without product
                                ' or batch.
                                If gstrCDReasonType <> "D000004" Then
                                    MsgBox("Already Request For Invoice No : " & Trim(flxCNDN.TextMatrix(i, 1)) & " Product : " & Trim(flxCNDN.TextMatrix(i, 9)) & " and Batch : " & Trim(flxCNDN.TextMatrix(i, 10)) & " is pending for Approval. " & vbCrLf & "Please get that Request cleared from HO!!!")
                                Else
                                    MsgBox("Already Request For Invoice No : " & Trim(flxCNDN.TextMatrix(i, 1)) & " is pending for Approval. " & vbCrLf & "Please get that Request cleared from HO!!!")
                                End If
                                Exit Function
                            End If
                        End If
                    Next
                End If

            End If
            ' This line is reached only after every check above has passed; every earlier exit
            ' leaves the result False.
            ValidateData = True

            objbsCDMisceleanous = Nothing
            objUtilities = Nothing
            '**********************************************************************************
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim intMsg As Int32
        Dim strMsg As String
        Dim objbsCDMisceleanous As BusServices.bsCDMiscelleanous
        Dim CustDetail() As BusServices.WSCDMiscelleanous.CustomerDetails
        Dim dst As DataSet
        Dim strCustCode As String
        Dim strFolderName As String ' Added 20/04/2009
        Dim Retval As MsgBoxResult

        ' The button is disabled before any work starts, so a second click during the save returns
        ' immediately.
        If mblnCanSave = False Then Exit Sub
        If CmdSave.Enabled = False Then Exit Sub
        CmdSave.Enabled = False

        If Not Main.isSystemDateFormatDDMMYYYY(False) Then
            Exit Sub
        End If

        objbsCDMisceleanous = New BusServices.bsCDMiscelleanous
        Try

            ' Answering No re-enables the button and saves nothing.
            intMsg = MsgBox("Save ?", MsgBoxStyle.YesNo)

            Select Case intMsg
                Case MsgBoxResult.No
                    CmdSave.Enabled = True
                    Exit Sub
                Case MsgBoxResult.Yes

                    Me.Cursor = Cursors.WaitCursor

                    ' A failed validation restores the cursor and the button so the user can
                    ' correct the data and try again.
                    If ValidateData() = False Then
                        Me.Cursor = Cursors.Arrow
                        CmdSave.Enabled = True
                        Exit Sub
                    End If

                    ' The instance returned here supplies DocType, SubDocType, CDDocType and
                    ' Status to the insert calls below, so it must be set up before them.
                    objbsCDMisceleanous = objbsCDMisceleanous.setbsProperties(gblnCN, gblnCNDNRequest)

                    dst = New DataSet
                    dst = AddGrdToDataset(CustDetail)

                    ' Only the listed reason codes run a calculation on CustDetail. Other codes
                    ' pass the grid data through unchanged.
                    Select Case gstrCDReasonType

                        Case "C000002", "C000003", "C000017"
                            Call calculateDoc(CustDetail)

                        Case "D000002", "D000003", "D000004"
                            Call calculateDoc(CustDetail)

                        Case "C000005" 'Trade Scheme Disc
                            Call calculateSchemeDiscDoc(CustDetail)

                    End Select

                    ' The business layer is called only when the grid produced at least one row.
                    If dst.Tables(0).Rows.Count > 0 Then
                        If Not cmbCustomer.SelectedItem Is Nothing Then
                            ' When no customer is selected, "%" is passed in place of a customer
                            ' code.
                            strCustCode = cmbCustomer.SelectedItem.col3
                        Else
                            strCustCode = "%"
                        End If

                        ' The request and direct-note calls take identical arguments. The only
                        ' difference is whether the business layer records a note or a request
                        ' awaiting approval.
                        If gblnCNDNRequest = True Then

                            strMsg = objbsCDMisceleanous.InsertCNDNRequest(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, objbsCDMisceleanous.DocType, objbsCDMisceleanous.SubDocType, objbsCDMisceleanous.CDDocType, gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim, gstrUserId, gstrCDReasonType, "", txtAmount.Text.Trim, "", IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), IIf(dtpRefDate.Checked, dtpRefDate.Value.ToShortDateString, Nothing), "", objbsCDMisceleanous.Status, gstrCurrency, gstrExchangeRate, strCustCode, CustDetail, dst, cmbDiscReason.SelectedValue)
                        Else
                            strMsg = objbsCDMisceleanous.InsertCNDN(gblnCN, gStrCompCode, gStrLOBCode, gStrLocCode, objbsCDMisceleanous.DocType, objbsCDMisceleanous.SubDocType, objbsCDMisceleanous.CDDocType, gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim, gstrUserId, gstrCDReasonType, "", txtAmount.Text.Trim, "", IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), IIf(dtpRefDate.Checked, dtpRefDate.Value.ToShortDateString, Nothing), "", objbsCDMisceleanous.Status, gstrCurrency, gstrExchangeRate, strCustCode, CustDetail, dst, cmbDiscReason.SelectedValue)
                        End If
                    End If

                    ' Success is decided purely by the returned text containing "Successfully".
                    ' Any other text is treated as a failure and is shown in txtInformation.
                    If strMsg.Contains("Successfully") Then
                        MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                        strFolderName = gstrFilePath_IbisParameter & "CrdNdebN"
                        ' The CrdNdebN folder under the parameter path is deleted recursively,
                        ' together with all its contents, but only after a successful save.
                        Directory.Delete(strFolderName, True)
                        '***********************************************
                        ClearForm()
                        ' The notes just saved are the DOS print's until another is found or saved.
                        txtDocNo.Tag = objbsCDMisceleanous.DocIds
                    Else
                        MsgBox("Fail to Save Records!!! Please check whether data is already saved", MsgBoxStyle.Information, "Message")
                        txtInformation.Text = strMsg
                        ' The form is cleared on failure as well, so the user must re-enter the
                        ' data before trying again.
                        ClearForm()

                    End If

                    ' Releasing the cached tax and element datasets means the next document cannot
                    ' reuse figures from this one.
                    dst = Nothing
                    dstEleCombined = Nothing
                    dstEleCombinedTaxes = Nothing
                    dstEleProductTaxes = Nothing

            End Select

            Me.Cursor = Cursors.Arrow

        Catch ex As Exception
            ' Errors from validation or saving end here. The cursor is restored and the message is
            ' shown, both in a dialog and in txtInformation.
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        objbsCDMisceleanous = Nothing

    End Sub

End Class
