Imports BusServices
Imports BusServices.WsPurchaseReturn
Imports Utilities
Imports System.Xml

Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds a "ProductDetails" table to the caller's DataSet and returns the same DataSet.
    ''' AddGrdToDataSet fills Tables(0), so this table must be the first one in that DataSet.
    ''' Calling it twice on one DataSet fails because the table name is taken, and the error comes
    ''' back wrapped as an ApplicationException.
    ''' </summary>
    Public Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try

            'Initialize Table Columns
            Dim dtCol1 As DataTable
            dtCol1 = gridDS.Tables.Add("ProductDetails")

            ' Each column gets a default, "" for text and 0 for numbers, so a row built with
            ' NewRow has no DBNull in columns the grid copy leaves unset, such as RGADate.
            dtCol1.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtCol1.Columns("PROD_ID").DefaultValue = ""

            dtCol1.Columns.Add("LOB_ID", Type.GetType("System.String"))
            dtCol1.Columns("LOB_ID").DefaultValue = ""

            dtCol1.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtCol1.Columns("LOC_ID").DefaultValue = ""

            dtCol1.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dtCol1.Columns("DOC_ID").DefaultValue = ""

            dtCol1.Columns.Add("DOC_NO", Type.GetType("System.String"))
            dtCol1.Columns("DOC_NO").DefaultValue = ""

            dtCol1.Columns.Add("ACC_ID", Type.GetType("System.String"))
            dtCol1.Columns("ACC_ID").DefaultValue = ""

            dtCol1.Columns.Add("SUPP_ID", Type.GetType("System.String"))
            dtCol1.Columns("SUPP_ID").DefaultValue = ""

            dtCol1.Columns.Add("BATCH_ID", Type.GetType("System.String"))
            dtCol1.Columns("BATCH_ID").DefaultValue = ""

            dtCol1.Columns.Add("UCP", Type.GetType("System.String"))
            dtCol1.Columns("UCP").DefaultValue = ""

            dtCol1.Columns.Add("DOC_DATE", Type.GetType("System.String"))
            dtCol1.Columns("DOC_DATE").DefaultValue = ""

            ' Quantities, prices and the tax columns are Double, while DISC_RATE, OCT_RATE, TOT
            ' and SURCHARGE are String; AddGrdToDataSet writes numbers into some of these text
            ' columns, and the DataTable converts the values.
            dtCol1.Columns.Add("FREE_QTY", Type.GetType("System.Double"))
            dtCol1.Columns("FREE_QTY").DefaultValue = 0

            dtCol1.Columns.Add("QTY", Type.GetType("System.Double"))
            dtCol1.Columns("QTY").DefaultValue = 0

            dtCol1.Columns.Add("Mrp", Type.GetType("System.Double"))
            dtCol1.Columns("Mrp").DefaultValue = 0

            dtCol1.Columns.Add("Price", Type.GetType("System.Double"))
            dtCol1.Columns("Price").DefaultValue = 0


            dtCol1.Columns.Add("TAX_RATE", Type.GetType("System.Double"))
            dtCol1.Columns("TAX_RATE").DefaultValue = 0

            dtCol1.Columns.Add("DISC_RATE", Type.GetType("System.String"))
            dtCol1.Columns("DISC_RATE").DefaultValue = ""

            dtCol1.Columns.Add("OCT_RATE", Type.GetType("System.String"))
            dtCol1.Columns("OCT_RATE").DefaultValue = ""

            dtCol1.Columns.Add("TOT", Type.GetType("System.String"))
            dtCol1.Columns("TOT").DefaultValue = ""

            dtCol1.Columns.Add("SURCHARGE", Type.GetType("System.String"))
            dtCol1.Columns("SURCHARGE").DefaultValue = ""

            dtCol1.Columns.Add("PROD_CODE", Type.GetType("System.String"))
            dtCol1.Columns("PROD_CODE").DefaultValue = ""

            dtCol1.Columns.Add("PROD_NAME", Type.GetType("System.String"))
            dtCol1.Columns("PROD_NAME").DefaultValue = ""

            dtCol1.Columns.Add("Batch_Item", Type.GetType("System.String"))
            dtCol1.Columns("Batch_Item").DefaultValue = ""

            dtCol1.Columns.Add("GRNNo", Type.GetType("System.String"))
            dtCol1.Columns("GRNNo").DefaultValue = ""

            dtCol1.Columns.Add("GRNDate", Type.GetType("System.String"))
            dtCol1.Columns("GRNDate").DefaultValue = ""


            dtCol1.Columns.Add("Seq_Id", Type.GetType("System.String"))
            dtCol1.Columns("Seq_Id").DefaultValue = ""

            dtCol1.Columns.Add("UOM", Type.GetType("System.String"))
            dtCol1.Columns("UOM").DefaultValue = ""

            dtCol1.Columns.Add("MFGDate", Type.GetType("System.String"))
            dtCol1.Columns("MFGDate").DefaultValue = ""

            dtCol1.Columns.Add("ExpDate", Type.GetType("System.String"))
            dtCol1.Columns("ExpDate").DefaultValue = ""

            dtCol1.Columns.Add("GRNFreeQty", Type.GetType("System.Double"))
            dtCol1.Columns("GRNFreeQty").DefaultValue = 0

            dtCol1.Columns.Add("GRNQty", Type.GetType("System.Double"))
            dtCol1.Columns("GRNQty").DefaultValue = 0

            dtCol1.Columns.Add("Value", Type.GetType("System.Double"))
            dtCol1.Columns("Value").DefaultValue = 0

            dtCol1.Columns.Add("Reason", Type.GetType("System.String"))
            dtCol1.Columns("Reason").DefaultValue = ""

            dtCol1.Columns.Add("ReasonCode", Type.GetType("System.String"))
            dtCol1.Columns("ReasonCode").DefaultValue = ""

            dtCol1.Columns.Add("Update_Stock", Type.GetType("System.String"))
            dtCol1.Columns("Update_Stock").DefaultValue = ""

            dtCol1.Columns.Add("GRNID", Type.GetType("System.String"))
            dtCol1.Columns("GRNID").DefaultValue = ""

            dtCol1.Columns.Add("RGADate", Type.GetType("System.String"))
            dtCol1.Columns("RGADate").DefaultValue = ""

            ' CGST and SGST hold the two halves of local tax and IGST holds out-of-state tax;
            ' TxtTax_TextChanged keeps these in grid columns 34 to 36.
            dtCol1.Columns.Add("CGST", Type.GetType("System.Double"))
            dtCol1.Columns("CGST").DefaultValue = 0

            dtCol1.Columns.Add("SGST", Type.GetType("System.Double"))
            dtCol1.Columns("SGST").DefaultValue = 0

            dtCol1.Columns.Add("IGST", Type.GetType("System.Double"))
            dtCol1.Columns("IGST").DefaultValue = 0

            Return gridDS

        Catch ex As Exception
            ' The reason is shown on the form first, then rethrown with the form's type name and
            ' the failing method's name appended, so callers still see the failure.
            txtInformation.Text = "ERROR_GetGridDataSet : " + ex.Message
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds the return header from the form controls and also writes the same header to
    ''' PurReturn.xml in the parameter folder. The object is assigned to the result before the file
    ''' is written, but an error during the write still throws, so the caller never receives it.
    ''' </summary>
    Private Function setBsProperties() As ObjPurchaseReturn
        Try
            Dim objPurchaseReturn As New ObjPurchaseReturn

            With objPurchaseReturn
                ' Single quotes are removed from the free-text fields before they go into the
                ' object.
                .REF_NO = Replace(Trim(txtRefNo.Text), "'", "")

                ' An unchecked reference date is replaced by gConstMinDate. The XML file below
                ' always writes DtpRefDate.Value, checked or not.
                If DtpRefDate.Checked = True Then
                    .REF_DATE = DtpRefDate.Value
                Else
                    .REF_DATE = gConstMinDate
                End If

                .REMARKS = Replace(txtRemarks.Text, "'", "")
                ' Val reads the leading number from the text, and an empty box gives 0.
                .PURRETVALUE = Val(txtPurchaseReturnValue.Text)

                .DOC_DATE = DtpPurReturnDate.Value
                .LR_DATE = DtpLRDate.Value
                .LR_NO = Replace(Trim(txtLRNo.Text), "'", "")
                ' The object's ACC_ID comes from col2 of the selected customer, while the XML
                ' AccId and the grid rows use col3. SelectedItem must be set, or this line throws.
                .ACC_ID = CmbCustName.SelectedItem.col2
                .TRANSPORTER = txtTransporter.Text

                setBsProperties = objPurchaseReturn
            End With
            'Writing the data i.e.Purchase Return Details in XML file
            Dim FILE_NAME As String = gstrFilePath_IbisParameter & "PurReturn.xml"
            ' The writer is opened on a fixed file name, so each save replaces the previous file's
            ' content rather than adding to it.
            Dim xmlWrite As New XmlTextWriter(FILE_NAME, System.Text.Encoding.UTF8)
            xmlWrite.WriteStartDocument(True)
            ' An outer PurReturn element wraps one inner PurReturn element that holds all header
            ' values as attributes.
            xmlWrite.WriteStartElement("PurReturn")

            xmlWrite.WriteStartElement("PurReturn")
            xmlWrite.WriteAttributeString("DocNo", txtDocNo.Tag)
            xmlWrite.WriteAttributeString("DocDate", DtpPurReturnDate.Value)
            xmlWrite.WriteAttributeString("RefNo", Replace(Trim(txtRefNo.Text), "'", ""))
            xmlWrite.WriteAttributeString("RefDate", DtpRefDate.Value)
            xmlWrite.WriteAttributeString("AccId", CmbCustName.SelectedItem.col3)
            ' Commas are removed before Val here, so a value typed as "1,250.50" is written as
            ' 1250.5.
            xmlWrite.WriteAttributeString("PurRetValue", Val(Replace(Trim(txtPurchaseReturnValue.Text), ",", "")))
            xmlWrite.WriteAttributeString("REMARKS", Replace(Trim(txtRemarks.Text), "'", ""))
            xmlWrite.WriteAttributeString("TRANSPORTER", Replace(Trim(txtTransporter.Text), "'", ""))
            xmlWrite.WriteAttributeString("LRNO", Replace(Trim(txtLRNo.Text), "'", ""))
            xmlWrite.WriteAttributeString("LRDTE", DtpLRDate.Value)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteEndDocument()
            xmlWrite.Flush()
            xmlWrite.Close()
            xmlWrite = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR_setBsProperties : " + ex.Message
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Copies each usable FgDet row into Tables(0) of DSGrd, so GetGridDataSet must have created
    ''' that table first. Grid columns used: 2 sequence, 3 product id, 4 code, 5 name, 7 batch, 9 to
    ''' 15 dates, GRN and GRN quantities, 16 free qty, 17 qty, 18 MRP, 21 price, 22 tax rate, 28 and
    ''' 29 reason, 34 to 36 CGST/SGST/IGST.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As DataSet

        Dim objBsRGA As New bsRGA
        Try

            Dim iRow As Integer
            Dim dr As DataRow

            Dim objPurchaseReturn As ObjPurchaseReturn

            'This formula for Expired products, if the product Line Item - Remarks textbox value is 'R000001'
            'while issuing the expired products to the particular Supplier.
            'Purchase Return generate will generated without tax.
            If UCase(gstrNoTaxForExpiredPurchaseReturn) = "TRUE" Then
                ' Row 0 is the header row, so data rows run from 1 to Rows - 1.
                For iRow = 1 To FgDet.Rows - 1
                    If FgDet.get_TextMatrix(iRow, 28) = "R000001" Then
                        FgDet.set_TextMatrix(iRow, 22, "0")
                    End If
                Next
            End If

            For iRow = 1 To FgDet.Rows - 1
                ' Rows with no product id or with a quantity of zero or less are skipped, so blank
                ' or zero-quantity lines never reach the data set.
                If FgDet.get_TextMatrix(iRow, 3) <> "" And Val(FgDet.get_TextMatrix(iRow, 17)) > 0 Then

                    dr = DSGrd.Tables(0).NewRow

                    With dr

                        .Item("PROD_ID") = FgDet.get_TextMatrix(iRow, 3)
                        .Item("LOB_ID") = FgDet.get_TextMatrix(iRow, 32)
                        .Item("Batch_ID") = FgDet.get_TextMatrix(iRow, 7)
                        ' Every line takes the customer from the header combo, so one return has
                        ' only one party. When no location is selected, SUPP_ID is stored empty
                        ' rather than left null.
                        .Item("ACC_ID") = CmbCustName.SelectedItem.col3
                        If cmbLocName.SelectedItem IsNot Nothing Then
                            .Item("SUPP_ID") = cmbLocName.SelectedItem.col3
                        Else
                            .Item("SUPP_ID") = ""
                        End If

                        .Item("DOC_ID") = ""
                        .Item("DOC_NO") = ""
                        ' The return date is stored as dd/MM/yyyy text, for example 5 March
                        ' becomes "05/03/yyyy" with that year, not as a date value.
                        .Item("DOC_DATE") = Format(DtpPurReturnDate.Value, "dd/MM/yyyy")
                        .Item("LOC_ID") = gStrLocCode

                        .Item("UCP") = Val(FgDet.get_TextMatrix(iRow, 31))
                        .Item("Mrp") = Val(FgDet.get_TextMatrix(iRow, 18))
                        .Item("Price") = Val(FgDet.get_TextMatrix(iRow, 21))
                        .Item("QTY") = Val(FgDet.get_TextMatrix(iRow, 17))
                        ' When CGST or SGST is above zero, or IGST is nonzero, the single rate is
                        ' stored as 0 and the split amounts below carry the tax. Only a row with
                        ' no split at all keeps column 22 as Tax_Rate.
                        If (Val(FgDet.get_TextMatrix(iRow, 34)) > 0 Or Val(FgDet.get_TextMatrix(iRow, 35)) > 0) Or Val(FgDet.get_TextMatrix(iRow, 36)) Then
                            .Item("Tax_Rate") = 0
                        Else
                            .Item("Tax_Rate") = Val(FgDet.get_TextMatrix(iRow, 22))
                        End If
                        ' Octroi and discount rates are always sent as 0 from this screen.
                        .Item("Oct_Rate") = 0
                        .Item("FREE_QTY") = Val(FgDet.get_TextMatrix(iRow, 16))
                        .Item("Disc_rate") = 0

                        .Item("PROD_CODE") = FgDet.get_TextMatrix(iRow, 4)
                        .Item("PROD_NAME") = FgDet.get_TextMatrix(iRow, 5)
                        .Item("ExpDate") = FgDet.get_TextMatrix(iRow, 10)
                        .Item("GRNDate") = FgDet.get_TextMatrix(iRow, 13)
                        .Item("GRNno") = FgDet.get_TextMatrix(iRow, 11)
                        .Item("GRNId") = FgDet.get_TextMatrix(iRow, 12)
                        .Item("GRNQty") = Val(FgDet.get_TextMatrix(iRow, 15))
                        .Item("GRNFreeQty") = Val(FgDet.get_TextMatrix(iRow, 14))
                        .Item("MfgDate") = FgDet.get_TextMatrix(iRow, 9)
                        .Item("Reason") = FgDet.get_TextMatrix(iRow, 29)
                        .Item("ReasonCode") = FgDet.get_TextMatrix(iRow, 28)
                        .Item("Update_Stock") = FgDet.get_TextMatrix(iRow, 30)
                        .Item("Seq_Id") = FgDet.get_TextMatrix(iRow, 2)
                        .Item("Value") = Val(FgDet.get_TextMatrix(iRow, 26))
                        .Item("Tot") = FgDet.get_TextMatrix(iRow, 24)
                        .Item("Surcharge") = FgDet.get_TextMatrix(iRow, 23)
                        ' The split columns are read with Val, so a blank cell is stored as 0.
                        .Item("CGST") = Val(FgDet.get_TextMatrix(iRow, 34))
                        .Item("SGST") = Val(FgDet.get_TextMatrix(iRow, 35))
                        .Item("IGST") = Val(FgDet.get_TextMatrix(iRow, 36))
                    End With

                    ' NewRow only creates a detached row, and Add attaches it, so the row counts
                    ' only after this line runs.
                    DSGrd.Tables(0).Rows.Add(dr)

                End If

            Next

            Return DSGrd

        Catch ex As Exception
            txtInformation.Text = "ERROR_AddGrdToDataSet : " & ex.Message
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Keystrokes go through the shared numeric filter before TextChanged parses the text.
    ''' </summary>
    Private Sub TxtTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTax.KeyPress
        AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' Keeps the current FgDet row's tax split in line with the rate typed in TxtTax. Column 22 is
    ''' always updated, while columns 34 to 36 are rewritten only when their total differs from the
    ''' new rate, so a split that already matches stays as it is.
    ''' </summary>
    Private Sub TxtTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTax.TextChanged

        ' Val turns empty or partial text into a number, so clearing the box writes 0.
        FgDet.set_TextMatrix(FgDet.Row, 22, Val(TxtTax.Text))
        Dim DblSGSTIGSTValues As Decimal = 0
        ' The customer's col4 is compared with the location's state: a different state puts the
        ' whole rate into column 36, and the same state splits it between 34 and 35.
        If CmbCustName.SelectedItem.col4 <> gStrLocState Then
            DblSGSTIGSTValues = Val(FgDet.get_TextMatrix(FgDet.Row, 36))
            ' Example: rate 18 for a different-state customer with column 36 at 12 gives 36 = 18
            ' and 34 = 35 = 0; if column 36 were already 18, nothing would change.
            If DblSGSTIGSTValues <> Val(TxtTax.Text) Then
                FgDet.set_TextMatrix(FgDet.Row, 36, Val(TxtTax.Text))
                FgDet.set_TextMatrix(FgDet.Row, 34, 0)
                FgDet.set_TextMatrix(FgDet.Row, 35, 0)
            End If
        Else
            ' Example: rate 18 for a same-state customer with columns 34 and 35 at 6 and 6 sums to
            ' 12, so they become 9 and 9 and column 36 becomes 0. An odd rate such as 5 gives 2.5
            ' and 2.5.
            DblSGSTIGSTValues = Val(FgDet.get_TextMatrix(FgDet.Row, 34)) + Val(FgDet.get_TextMatrix(FgDet.Row, 35))
            If DblSGSTIGSTValues <> Val(TxtTax.Text) Then
                FgDet.set_TextMatrix(FgDet.Row, 36, 0)
                FgDet.set_TextMatrix(FgDet.Row, 34, Val(TxtTax.Text) / 2)
                FgDet.set_TextMatrix(FgDet.Row, 35, Val(TxtTax.Text) / 2)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs the search and shows the matches on the list tab. The Save button stays off afterwards,
    ''' so a found return cannot be saved from this state.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        ' mblnEdit is always True here, so the Add, Delete and Find buttons depend only on the
        ' permission flags.
        Dim mblnEdit As Boolean = True

        ' Checking the button's Enabled state as well blocks calls made from code, or through a
        ' shortcut, while the button is greyed out.
        If mblnCanFind = False Or CmdFind.Enabled = False Then Exit Sub

        Try
            Cursor = Cursors.AppStarting
            txtInformation.Text = "Finding Records... Please Wait"
            _StrMode = "FIND"

            Dim objBs As New bsPurchaseReturn
            Dim objUtilities As New Utilities.Utilities

            Dim DsTemp As New DataSet

            ' The search is narrowed by the current location and line of business, the request
            ' flag and the filter text built from the form.
            DsTemp = objBs.OpenPurReturn(gStrLocCode, gStrLOBCode, gblnPurchaseRequest, BuildFilterString())

            ' Only a returned Nothing counts as "no data". An empty DataSet still goes to
            ' FillFlxList, which leaves just the header row.
            If Not DsTemp Is Nothing Then
                FillFlxList(DsTemp)
            Else
                MsgBox("No Data Available", MsgBoxStyle.Information, "Message")
                FlxList.Rows = 1
            End If

            CmdAdd.Enabled = mblnEdit And mblnCanAdd
            CmdSave.Enabled = False
            CmdDelete.Enabled = mblnEdit And mblnCanDelete
            CmdFind.Enabled = mblnEdit And mblnCanFind
            CmdPrint.Enabled = True

            CmdCancel.Enabled = True
            txtInformation.Text = "Purchase Returns Details..."
            ssTabMain.SelectedTab = ssTabList
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Errors are only shown to the user, so the buttons and tab keep whatever state they
            ' had when the error happened.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds FlxList from the first table in dsData. Resetting to one row drops all earlier
    ''' results, and each data row i is placed in grid row i + 1, below the header.
    ''' </summary>
    Public Sub FillFlxList(ByVal dsData As DataSet)

        FlxList.Rows = 1
        Dim i As Long
        For i = 0 To dsData.Tables(0).Rows.Count - 1
            ' The grid grows one row at a time, so the row exists before its cells are written.
            FlxList.Rows = FlxList.Rows + 1
            Dim dr As DataRow
            dr = dsData.Tables(0).Rows(i)
            FlxList.set_TextMatrix(i + 1, 3, CType(dr("user_DOC_NO"), String))
            FlxList.set_TextMatrix(i + 1, 4, CType(dr("DOC_ID"), String))
            FlxList.set_TextMatrix(i + 1, 5, CType(dr("DOC_DATE"), String))
            FlxList.set_TextMatrix(i + 1, 2, CType(dr("ACC_ID"), String))
            FlxList.set_TextMatrix(i + 1, 1, CType(dr("ACC_NAME"), String))
            FlxList.set_TextMatrix(i + 1, 8, CType(dr("CUST_LR_NO"), String))
            FlxList.set_TextMatrix(i + 1, 12, CType(dr("CNDN_DOC_NO"), String))
            FlxList.set_TextMatrix(i + 1, 11, CType(dr("CN_DOC_ID"), String))
            FlxList.set_TextMatrix(i + 1, 6, CType(dr("REF_NO"), String))
            FlxList.set_TextMatrix(i + 1, 7, CType(dr("REF_DATE"), String))
            FlxList.set_TextMatrix(i + 1, 13, CType(dr("TOLOC_ID"), String))
            FlxList.set_TextMatrix(i + 1, 14, CType(dr("TOLOC_NAME"), String))
            ' REMARKS is the only column checked for DBNull here; a null shows as an empty cell.
            If (IsDBNull(dr("REMARKS")) = True) Then
                FlxList.set_TextMatrix(i + 1, 15, "")
            Else
                FlxList.set_TextMatrix(i + 1, 15, CType(dr("REMARKS"), String))
            End If
            FlxList.set_TextMatrix(i + 1, 16, CType(dr("TRANSPORTER_NAME"), String))
            FlxList.set_TextMatrix(i + 1, 9, CType(dr("CUST_LR_DATE"), String))
            ' The value is formatted with two decimals, for example 1234.5 becomes "1234.50" and
            ' 0.5 becomes ".50".
            FlxList.set_TextMatrix(i + 1, 10, Format(dr("RGA_FRC_VALUE"), ".00"))
            FlxList.set_TextMatrix(i + 1, 17, CType(dr("STATUS"), String))
            ' Column 18 holds a readable status. In request mode, APPROVAL_STATUS decides it, and
            ' STATUS is used only to tell Cancelled (N) from Pending (Y) when approval is N.
            If gblnPurchaseRequest = True Then
                If IsDBNull(dr("APPROVAL_STATUS")) = True Then
                    FlxList.set_TextMatrix(i + 1, 18, "")
                ElseIf dr("APPROVAL_STATUS") = "Y" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Approved")
                ElseIf dr("APPROVAL_STATUS") = "N" And dr("STATUS") = "N" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Cancelled")
                ElseIf dr("APPROVAL_STATUS") = "N" And dr("STATUS") = "Y" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Pending")
                ElseIf dr("APPROVAL_STATUS") = "R" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Rejected")
                End If
            Else
                ' In normal mode, Converted is tested before Cancelled, so the Converted text
                ' needs STATUS = "Y". Any combination not listed, such as ADJ_STATUS "N" with
                ' IS_CONVERTED "Y", leaves column 18 blank.
                If dr("ADJ_STATUS") = "Y" And dr("STATUS") = "Y" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Converted")
                ElseIf dr("STATUS") = "N" Then
                    FlxList.set_TextMatrix(i + 1, 18, "Cancelled")
                ElseIf dr("ADJ_STATUS") = "N" And dr("IS_CONVERTED") = "N" And dr("STATUS") = "Y" Then
                    FlxList.set_TextMatrix(i + 1, 18, "App Not Converted")
                End If
            End If
            dr = Nothing
        Next

    End Sub

End Class
