Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports BusServices
Imports Microsoft.Office.Interop.Excel

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region "Fetch Invoices"

    ''' <summary>
    ''' Fetches the customer's invoices for the selected product and batch, stamps them with
    ''' identifying columns, and optionally adds placeholder or zero-valued rows. It writes the
    ''' table and tax data to XML under ProductData, fills CmbInvoice, and finally resets the
    ''' quantity and price fields.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As System.EventArgs) Handles CmdView.Click
        Try
            ' Validation failure leaves the form untouched; the cursor has not been changed yet.
            If Not ValidateControlData() Then Exit Sub
            Dim bsTrx As BusServices.bsRGA
            Dim strfile As String
            Dim strDocs As String
            Me.Cursor = Cursors.AppStarting
            Dim LegacyDS As DataSet
            bsTrx = New BusServices.bsRGA
            Dim bsMiscelleanous As New BusServices.bsMiscelleanous
            Dim CommonUtilities As Utilities.Utilities
            Dim strErrorMessage As String
            LegacyDS = New System.Data.DataSet
            CommonUtilities = New Utilities.Utilities
            Dim strChkField(3) As String
            Dim lngcounter As Integer
            Dim lngcounter1 As Integer

            Dim dsrowInv As DataRow
            Dim dsrowINV1 As DataRow
            Dim dsAccPop As DataSet
            Dim dsProdPop As DataSet
            dsAccPop = New DataSet
            dsProdPop = New DataSet
            strErrorMessage = ""

            Dim strRGAFileName As String
            Dim strRGAInvFileName_Backup As String
            If chkIsPreGST.Checked Then
                strIsPreGST = "Y"
            Else
                strIsPreGST = "N"
            End If
            ' Cleared before the fetch so invoices from an earlier product or batch never remain,
            ' even when the fetch reports an error.
            CmbInvoice.Items.Clear()
            ' Uses customer code col2 and product col3 as ids. dsAccPop, dsProdPop and strDocs are
            ' later handed to CreateRGAInvTax, and a non-empty strErrorMessage stops the click.
            LegacyDS = bsTrx.CmdViewClick(gStrLocCode, gStrCompCode, CmbCustCode.SelectedItem.col2, gStrLOBCode, _
                                                   CmbProduct.SelectedItem.col3, Trim(txtBatchNumber.Text), gStrLoginDate, _
                                                   gStrLocState, dsAccPop, dsProdPop, strDocs, strErrorMessage, strIsPreGST)
            chkIsPreGST.Enabled = False
            ' Error path: clears the invoice text and grid column 7, restores the cursor and exits
            ' before any XML file is written.
            If strErrorMessage <> "" Then
                MsgBox(strErrorMessage, MsgBoxStyle.Information, "Message")
                CmbInvoice.Text = ""
                fgDet.set_TextMatrix(fgDet.Row, 7, "")
                Me.Cursor = Cursors.Default

                If UCase(gstrBatchSelection) = "TRUE" Then
                    dgvBatch.DataSource = Nothing
                    dgvBatch.ReadOnly = True
                    grpBatch.Visible = True
                    grpBatch.BringToFront()
                End If

                Exit Sub
            End If

            ' Each added column gets a DefaultValue, so rows later created with NewRow, such as
            ' the "Inv" placeholder, inherit customer, location, product, batch and LOB. The
            ' returned table must not already contain these seven names, or Columns.Add throws and
            ' the Catch reports it.
            With LegacyDS.Tables(0)
                .Columns.Add("ACC_ID")

                .Columns("ACC_ID").DefaultValue = CmbCustCode.SelectedItem.col2
                With LegacyDS.Tables(0)
                    .Columns.Add("LOC_ID")
                    .Columns("LOC_ID").DefaultValue = gStrLocCode
                End With
                LegacyDS.Tables(0).Columns.Add("PROD_ID")
                With LegacyDS.Tables(0)
                    .Columns("PROD_ID").DefaultValue = CmbProduct.SelectedItem.col3
                End With
                LegacyDS.Tables(0).Columns.Add("BATCH_ID")
                With LegacyDS.Tables(0)
                    .Columns("BATCH_ID").DefaultValue = Trim(txtBatchNumber.Text)
                End With
                LegacyDS.Tables(0).Columns.Add("UOM")
                With LegacyDS.Tables(0)
                    .Columns("UOM").DefaultValue = ""
                End With
                LegacyDS.Tables(0).Columns.Add("PROD_NAME")
                With LegacyDS.Tables(0)
                    .Columns("PROD_NAME").DefaultValue = CmbProduct.Text
                End With
                LegacyDS.Tables(0).Columns.Add("LOB_NAME")
                With LegacyDS.Tables(0)
                    .Columns("LOB_NAME").DefaultValue = gstrLOBName
                End With

                Dim intIdx As Integer
                ' DefaultValue applies only to rows created after it is set, so the rows already
                ' returned are filled explicitly here.
                For intIdx = 0 To .Rows.Count - 1
                    .Rows(intIdx).Item("ACC_ID") = CmbCustCode.SelectedItem.col2
                    .Rows(intIdx).Item("LOC_ID") = gStrLocCode
                    .Rows(intIdx).Item("PROD_ID") = CmbProduct.SelectedItem.col3
                    .Rows(intIdx).Item("BATCH_ID") = Trim(txtBatchNumber.Text)
                    .Rows(intIdx).Item("UOM") = ""
                    .Rows(intIdx).Item("PROD_NAME") = CmbProduct.Text
                    .Rows(intIdx).Item("LOB_NAME") = gstrLOBName


                Next

            End With
            If LegacyDS.Tables(0).Rows.Count > 0 Then
                ' An empty Then: with last-invoice-first set, the list is left exactly as fetched.
                If UCase(gstrLastInvoiceReturnFirst) = "TRUE" Then
                Else
                    If gstrAllowLegacyReturn = "TRUE" Then
                        ' The "Inv" placeholder has Doc_No 0 and an empty Doc_id, and it is
                        ' appended last so it appears at the end of the picker.
                        dsrowINV1 = LegacyDS.Tables(0).NewRow
                        dsrowINV1.Item("user_doc_no") = "Inv"
                        dsrowINV1.Item("Doc_No") = 0
                        dsrowINV1.Item("Doc_id") = ""
                        LegacyDS.Tables(0).Rows.Add(dsrowINV1)
                    End If

                End If

                ' With the flag on and pre-GST unchecked, placeholder rows are deleted. A row
                ' added in this session is removed outright by Delete, so if the legacy flag is
                ' also "TRUE", the placeholder reaches neither the XML nor the picker.
                If UCase(gblnShowIsPreGSTTagtoviewInvoicesInRGA) = "TRUE" And strIsPreGST = "N" Then
                    For lngcounter1 = 0 To LegacyDS.Tables(0).Rows.Count - 1
                        If LegacyDS.Tables(0).Rows(lngcounter1).Item("user_doc_no") = "Inv" Then
                            LegacyDS.Tables(0).Rows(lngcounter1).Delete()
                        End If

                    Next
                End If
                ' Builds the name from product col2 and the trimmed batch, with spaces and slashes
                ' turned into hyphens. For example, col2 "AB 1" and batch "B/7" give
                ' "PAB-1B-7RGA.xml". Colons are also turned into hyphens.
                strRGAFileName = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA.xml"
                strRGAFileName = Replace(strRGAFileName, " ", "-")
                strRGAFileName = Replace(strRGAFileName, "/", "-")
                strRGAFileName = Replace(strRGAFileName, ":", "-")
                ' Writes the stamped table, including any surviving placeholder, under the
                ' parameter path. A later fetch for the same product and batch reuses the same
                ' name.
                LegacyDS.WriteXml(gstrFilePath_IbisParameter & "ProductData\" & strRGAFileName)

                ' Tax data is written only when both the account and product sets came back.
                If Not dsAccPop Is Nothing And Not dsProdPop Is Nothing Then
                    strRGAFileName = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV.xml"
                    ' The backup name is the same stem without ".xml" and goes to CreateRGAInvTax
                    ' separately.
                    strRGAInvFileName_Backup = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV"
                    strRGAFileName = Replace(strRGAFileName, " ", "-")
                    strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, " ", "-")

                    strRGAFileName = Replace(strRGAFileName, "/", "-")
                    strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, "/", "-")
                    strRGAFileName = Replace(strRGAFileName, ":", "-")
                    strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, ":", "-")
                    Call CreateRGAInvTax(LegacyDS, dsAccPop, dsProdPop, gstrFilePath_IbisParameter & "ProductData\" & strRGAFileName, _
                                         strRGAInvFileName_Backup, strDocs)

                End If


                ' The column order here matches the ColumnWidth list: visible number, hidden
                ' Doc_No, hidden Doc_id, visible date.
                strChkField(0) = "user_doc_no"
                strChkField(1) = "Doc_No"
                strChkField(2) = "Doc_id"
                strChkField(3) = "DOC_DATE"
                CmbInvoice.DropDownWidth = 150
                CmbInvoice.ColumnWidth = "80;0;0;70"
                CommonUtilities.Fill_IBISCombo(CmbInvoice, LegacyDS, _
                                                      (strChkField))
                fgDet.Enabled = True
            Else
                MsgBox("No Data Available For The Given Batches For The Selected Customer", MsgBoxStyle.Information, "Message")
                If gstrAllowLegacyReturn = "TRUE" Then
                    strfile = gstrFilePath_IbisParameter & "IbisParameters.xml"
                    ' Read fresh from IbisParameters.xml on every empty fetch rather than relying
                    ' on an earlier value.
                    gstrPacklistAcrossLOB = bsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPacklistAcrossLOB", strfile, "")
                    ' If neither flag allows continuing, the click ends after the message with an
                    ' empty picker.
                    If gstrPacklistAcrossLOB = "FALSE" Or gstrInstitutionRGAAcrossLOB = "TRUE" Then
                        ' Answering No locks the grid and the quantity and tax fields so nothing
                        ' can be entered without an invoice.
                        If MsgBox("Still want to continue ?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                            fgDet.Enabled = False
                            TxtRetFree.Enabled = False
                            TxtInvQty.Enabled = False
                            TxtTax.Enabled = False
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        Else
                            ' Builds a zero-valued invoice with DOC_NO 0, USER_DOC_NO "0", SEQ_ID
                            ' "AA" and the login date for every date. ACC_ID comes from CustName
                            ' COL1, not CustCode col2. The fetched table must contain every column
                            ' named here even when it has no rows.
                            dsrowInv = LegacyDS.Tables(0).NewRow
                            dsrowInv.Item("DOC_ID") = ""
                            dsrowInv.Item("ACC_ID") = CmbCustName.SelectedItem.COL1
                            dsrowInv.Item("LOC_ID") = gStrLocCode
                            dsrowInv.Item("LOB_ID") = gStrLOBCode
                            dsrowInv.Item("SEQ_ID") = "AA"
                            dsrowInv.Item("PROD_ID") = CmbProduct.SelectedItem.COL3
                            dsrowInv.Item("BATCH_ID") = Trim(txtBatchNumber.Text)
                            dsrowInv.Item("OUT_QTY") = 0
                            dsrowInv.Item("FREE_QTY") = 0
                            dsrowInv.Item("RATE") = 0
                            dsrowInv.Item("TAX_RATE") = 0
                            dsrowInv.Item("DISC_RATE") = 0
                            dsrowInv.Item("DISC_PRICE") = 0
                            dsrowInv.Item("MRP") = 0
                            dsrowInv.Item("SP_DISC") = 0
                            dsrowInv.Item("DISC_PER") = 0
                            dsrowInv.Item("UOM") = ""
                            dsrowInv.Item("PROD_NAME") = CmbProduct.SelectedItem.COL1
                            dsrowInv.Item("BATCH_ITEM") = "Y"
                            dsrowInv.Item("OCT_RATE") = 0
                            dsrowInv.Item("DOC_NO") = 0
                            dsrowInv.Item("USER_DOC_NO") = "0"
                            dsrowInv.Item("DOC_DATE") = gStrLoginDate
                            dsrowInv.Item("LOB_NAME") = gstrLOBName
                            dsrowInv.Item("MFG_DATE") = gStrLoginDate
                            dsrowInv.Item("EXP_DATE") = gStrLoginDate
                            LegacyDS.Tables(0).Rows.Add(dsrowInv)

                            ' Same "Inv" placeholder as the found path, appended after the
                            ' zero-valued invoice.
                            dsrowINV1 = LegacyDS.Tables(0).NewRow
                            dsrowINV1.Item("user_doc_no") = "Inv"
                            dsrowINV1.Item("Doc_No") = 0
                            dsrowINV1.Item("Doc_id") = ""
                            LegacyDS.Tables(0).Rows.Add(dsrowINV1)

                            If UCase(gblnShowIsPreGSTTagtoviewInvoicesInRGA) = "TRUE" And strIsPreGST = "N" Then
                                For lngcounter = 0 To LegacyDS.Tables(0).Rows.Count - 1
                                    If LegacyDS.Tables(0).Rows(lngcounter).Item("user_doc_no") = "Inv" Then
                                        LegacyDS.Tables(0).Rows(lngcounter).Delete()
                                    End If

                                Next
                            End If

                            ' Because the table was empty, row 0 is the zero-valued invoice.
                            ' Deleting it from the copy leaves the picker showing only the "Inv"
                            ' placeholder, or nothing if the placeholder was just removed. The XML
                            ' and tax data still keep the zero-valued row.
                            Dim LegacyDS1 As DataSet
                            LegacyDS1 = New DataSet
                            LegacyDS1 = LegacyDS.Copy

                            LegacyDS1.Tables(0).Rows(0).Delete()

                            strRGAFileName = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA.xml"
                            strRGAFileName = Replace(strRGAFileName, " ", "-")
                            strRGAFileName = Replace(strRGAFileName, "/", "-")
                            ' This path also turns colons into hyphens, giving the same file name
                            ' as the found path for the same batch.
                            strRGAFileName = Replace(strRGAFileName, ":", "-")
                            LegacyDS.WriteXml(gstrFilePath_IbisParameter & "ProductData\" & strRGAFileName)

                            strRGAFileName = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV.xml"
                            strRGAInvFileName_Backup = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV"
                            strRGAFileName = Replace(strRGAFileName, " ", "-")
                            strRGAFileName = Replace(strRGAFileName, "/", "-")
                            strRGAFileName = Replace(strRGAFileName, ":", "-")
                            strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, " ", "-")

                            strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, "/", "-")
                            strRGAInvFileName_Backup = Replace(strRGAInvFileName_Backup, ":", "-")
                            ' Receives LegacyDS, which still includes the zero-valued invoice, not
                            ' the trimmed copy shown in the picker.
                            Call CreateRGAInvTax(LegacyDS, dsAccPop, dsProdPop, gstrFilePath_IbisParameter & "ProductData\" & strRGAFileName, _
                             strRGAInvFileName_Backup, strDocs)

                            strChkField(0) = "user_doc_no"
                            strChkField(1) = "Doc_No"
                            strChkField(2) = "Doc_id"
                            strChkField(3) = "DOC_DATE"
                            CommonUtilities.Fill_IBISCombo(CmbInvoice, LegacyDS1, _
                                                                    (strChkField))
                            fgDet.Enabled = True

                        End If
                    Else
                        ' No option to continue: restores the cursor and exits, skipping the field
                        ' reset below.
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If
            ' Reached after a successful fill, after continuing without an invoice, and after an
            ' empty fetch when legacy return is not "TRUE". In that last case it stores an empty
            ' table that still has the added columns.
            dstTempInv = LegacyDS.Copy
            ' Quantity and price fields are emptied and locked whichever branch reached here, and
            ' focus moves to the invoice picker.
            TxtInvFree.Text = ""
            TxtInvQty.Text = ""
            TxtMrp.Text = ""
            TxtPrice.Text = ""
            TxtInvFree.Enabled = False
            TxtInvQty.Enabled = False
            TxtMrp.Enabled = False
            TxtPrice.Enabled = False
            TxtValue.Enabled = False
            CmbInvoice.Focus()
            bsTrx = Nothing
            CommonUtilities = Nothing
            LegacyDS = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any exception, including a duplicate column name from Columns.Add or a failed
            ' WriteXml, is shown in the information box and in a message box.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

End Class
