Imports System.Xml
Imports BusServices.WsRetGoodAdv

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region "GetGridDataSet"
    ''' <summary>
    ''' Adds a table named RGAProduct to the dataset passed in and defines its columns.
    ''' AddGrdToDataSet later fills Tables(0), so this table must be the first one in that dataset.
    ''' Calling this twice on the same dataset fails because the name already exists, and that
    ''' failure comes back as the rethrown ApplicationException.
    ''' </summary>
    Public Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim dt As DataTable
            dt = gridDS.Tables.Add("RGAProduct")
            dt.Columns.Add("PROD_ID", System.Type.GetType("System.String"))
            ' Every column gets a default: empty text for strings and zero for numbers. A row made
            ' by NewRow therefore holds these values, not DBNull, until a field is set.
            dt.Columns("PROD_ID").DefaultValue = ""
            dt.Columns.Add("PROD_CODE", System.Type.GetType("System.String"))
            dt.Columns("PROD_CODE").DefaultValue = ""
            dt.Columns.Add("PROD_NAME", System.Type.GetType("System.String"))
            dt.Columns("PROD_NAME").DefaultValue = ""
            dt.Columns.Add("LOBID", System.Type.GetType("System.String"))
            dt.Columns("LOBID").DefaultValue = ""
            dt.Columns.Add("Batch_Item", System.Type.GetType("System.String"))
            dt.Columns("Batch_Item").DefaultValue = ""
            dt.Columns.Add("BatchNo", System.Type.GetType("System.String"))
            dt.Columns("BatchNo").DefaultValue = ""
            dt.Columns.Add("InvoiceNo", System.Type.GetType("System.String"))
            dt.Columns("InvoiceNo").DefaultValue = ""
            dt.Columns.Add("InvDate", System.Type.GetType("System.String"))
            dt.Columns("InvDate").DefaultValue = ""
            dt.Columns.Add("Seq_id", System.Type.GetType("System.String"))
            dt.Columns("Seq_id").DefaultValue = ""
            dt.Columns.Add("UOM", System.Type.GetType("System.String"))
            dt.Columns("UOM").DefaultValue = ""
            dt.Columns.Add("MFGDate", System.Type.GetType("System.String"))
            dt.Columns("MFGDate").DefaultValue = ""
            dt.Columns.Add("ExpDate", System.Type.GetType("System.String"))
            dt.Columns("ExpDate").DefaultValue = ""
            ' Quantities, prices, tax and line value are Double columns. AddGrdToDataSet fills
            ' them with Val of the grid text, so a blank cell becomes 0.
            dt.Columns.Add("InvFreeQty", System.Type.GetType("System.Double"))
            dt.Columns("InvFreeQty").DefaultValue = 0
            dt.Columns.Add("InvQty", System.Type.GetType("System.Double"))
            dt.Columns("InvQty").DefaultValue = 0
            dt.Columns.Add("RetFreeQty", System.Type.GetType("System.Double"))
            dt.Columns("RetFreeQty").DefaultValue = 0
            dt.Columns.Add("RetQty", System.Type.GetType("System.Double"))
            dt.Columns("RetQty").DefaultValue = 0
            dt.Columns.Add("Mrp", System.Type.GetType("System.Double"))
            dt.Columns("Mrp").DefaultValue = 0
            dt.Columns.Add("Price", System.Type.GetType("System.Double"))
            dt.Columns("Price").DefaultValue = 0
            dt.Columns.Add("Tax", System.Type.GetType("System.Double"))
            dt.Columns("Tax").DefaultValue = 0
            dt.Columns.Add("Value", System.Type.GetType("System.Double"))
            dt.Columns("Value").DefaultValue = 0
            dt.Columns.Add("Reason", System.Type.GetType("System.String"))
            dt.Columns("Reason").DefaultValue = ""
            dt.Columns.Add("ReasonCode", System.Type.GetType("System.String"))
            dt.Columns("ReasonCode").DefaultValue = ""
            dt.Columns.Add("InvoiceID", System.Type.GetType("System.String"))
            dt.Columns("InvoiceID").DefaultValue = ""

            dt.Columns.Add("RGADate", System.Type.GetType("System.String"))
            dt.Columns("RGADate").DefaultValue = ""
            ' These discount, rate and carton columns are typed String, so the numbers
            ' AddGrdToDataSet assigns to them are stored as text.
            dt.Columns.Add("Disc", System.Type.GetType("System.String"))
            dt.Columns("Disc").DefaultValue = ""
            dt.Columns.Add("DiscPrice", System.Type.GetType("System.String"))
            dt.Columns("DiscPrice").DefaultValue = ""
            dt.Columns.Add("OctRate", System.Type.GetType("System.String"))
            dt.Columns("OctRate").DefaultValue = ""
            dt.Columns.Add("SP_DISC", System.Type.GetType("System.String"))
            dt.Columns("SP_DISC").DefaultValue = ""
            dt.Columns.Add("DISC_PER", System.Type.GetType("System.String"))
            dt.Columns("DISC_PER").DefaultValue = ""
            dt.Columns.Add("NO_OF_CARTONS", System.Type.GetType("System.String"))
            dt.Columns("NO_OF_CARTONS").DefaultValue = ""
            dt.Columns.Add("CARTON_REF_NO", System.Type.GetType("System.String"))
            dt.Columns("CARTON_REF_NO").DefaultValue = ""

            dt.Columns.Add("VAT_REIMBURSE", System.Type.GetType("System.String"))
            dt.Columns("VAT_REIMBURSE").DefaultValue = ""

            dt.Columns.Add("Is_BillToAgency", System.Type.GetType("System.String"))
            dt.Columns("Is_BillToAgency").DefaultValue = ""

            ' The GST amounts and the miscellaneous charge are numeric and are filled from grid
            ' columns 40 to 43.
            dt.Columns.Add("CGST", System.Type.GetType("System.Double"))
            dt.Columns("CGST").DefaultValue = 0

            dt.Columns.Add("SGST", System.Type.GetType("System.Double"))
            dt.Columns("SGST").DefaultValue = 0

            dt.Columns.Add("IGST", System.Type.GetType("System.Double"))
            dt.Columns("IGST").DefaultValue = 0

            dt.Columns.Add("Misc_Charge", System.Type.GetType("System.Double"))
            dt.Columns("Misc_Charge").DefaultValue = 0
        Catch ex As Exception
            ' Every method here handles errors the same way. It shows the message in
            ' txtInformation, then throws an ApplicationException whose message joins the original
            ' message, a line break, the form's type name and the name of the method that raised
            ' the error.
            txtInformation.Text = "ERROR_GetGridDataSet : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "setLoginProperties"
    ''' <summary>
    ''' Builds the login object for the service from the session globals; it reads no form controls.
    ''' </summary>
    Private Function setLoginProperties() As fnaLoginInf
        Try
            Dim ObjBeLoginInf As New fnaLoginInf
            ObjBeLoginInf.CompCode = gStrCompCode
            ObjBeLoginInf.LOB = gStrLOBCode
            ObjBeLoginInf.LocCode = gStrLocCode
            ObjBeLoginInf.LogDate = gStrLoginDate
            ObjBeLoginInf.LogYear = gStrLOBYear
            ObjBeLoginInf.UserId = gstrUserId
            setLoginProperties = ObjBeLoginInf
            ' Clearing the local variable does not affect the returned object, because the
            ' function result still references it.
            ObjBeLoginInf = Nothing

        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "setBsProperties"
    ''' <summary>
    ''' Builds the RGA header from the form controls and globals, then writes a shorter copy of it
    ''' to RGAHeader.xml. The result is assigned before the file is written, but a write failure
    ''' still reaches the Catch and is rethrown, so the caller never receives a header in that case.
    ''' </summary>
    Private Function setBsProperties() As ObjRetGoodAdv
        Try
            Dim ObjBeRGAHead As New ObjRetGoodAdv
            Dim strXMLPath As String
            With ObjBeRGAHead

                ' The document id comes from the Tag of txtRgaNo, not from its text.
                .COM_DOC_ID = txtRgaNo.Tag
                ' Outside ADD mode, the number shown in txtRgaNo is also sent. In ADD mode,
                ' TempCompDocNo is left unset.
                If _StrMode <> "ADD" Then .TempCompDocNo = txtRgaNo.Text
                ' Reference number, LR number and remarks are sent with single quotes removed, so
                ' "Joe's stock" becomes "Joes stock". Reference and LR numbers are also trimmed;
                ' remarks are not.
                .RefNo = Replace(Trim(TxtRefNo.Text), "'", "")

                ' If the reference-date picker is unchecked, a fixed early date is sent instead of
                ' the picker's value.
                If DtpRefDate.Checked = True Then
                    .RefDate = DtpRefDate.Value
                Else
                    .RefDate = CDate("01/01/1899")
                End If
                If chkIsPreGST.Checked = True Then
                    strIsPreGST = "Y"
                Else
                    strIsPreGST = "N"
                End If
                .Remarks = Replace(txtRemarks.Text, "'", "")
                ' Val reads only the leading number, so "250abc" gives 250 and empty text gives 0.
                ' Freight is read the same way further down.
                .RGAValue = Val(txtRgaValue.Text)
                .RGADate = DtpRGADate.Value
                .LRDate = DtpLRDate.Value
                .LRNO = Replace(Trim(txtLRNo.Text), "'", "")
                ' The customer account id is the col2 member of the selected combo item.
                .AccId = CmbCustCode.SelectedItem.col2
                .gstrApprovalForSaleableRGA = gstrApprovalForSaleableRGA
                .gstrApprovalForNonSaleableRGA = gstrApprovalForNonSaleableRGA
                .gblnExpiredRGAPrivodor = gblnExpiredRGAPrivodor
                .DocType = "RGAN"
                If blnRGARequest = True Then
                    .SubDocType = "OA"
                Else
                    .SubDocType = "RG"
                End If
                .RGAFrieght = Val(TxtFrieght.Text)
                .gintExpiryExpDateRgaLrDateDiffLimit = gintExpiryExpDateRgaLrDateDiffLimit

                ' The VAT and pre-GST flags travel as the strings "Y" and "N", not as Booleans.
                If ChkIsVAT.Checked = True Then
                    .ChkISVAT = "Y"
                Else
                    .ChkISVAT = "N"
                End If

                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId

                .CartonNo = txtCartonNo.Text
                .CartonRefNo = txtCartonRefNo.Text
                .NoofCases = txtNoofCases.Text
                .ReceivedDate = DtpReceivedDate.Value
                .IsPreGST = strIsPreGST

            End With
            setBsProperties = ObjBeRGAHead
            ObjBeRGAHead = Nothing


            ' The file name is appended directly to gstrFilePath_IbisParameter, so that value must
            ' already end with a path separator. Each call overwrites any existing RGAHeader.xml.
            strXMLPath = "" & gstrFilePath_IbisParameter & "RGAHeader.xml"
            Dim xmlWtr As XmlTextWriter
            xmlWtr = New XmlTextWriter(strXMLPath, System.Text.Encoding.UTF8)
            ' Writes the XML declaration marked standalone, with the file encoded as UTF-8.
            xmlWtr.WriteStartDocument(True)
            xmlWtr.WriteStartElement("RGAHeader")
            ' An RGAHeader element nested inside a root of the same name carries every value as an
            ' attribute. WriteEndDocument closes the root, which is still open at that point.
            xmlWtr.WriteStartElement("RGAHeader")
            xmlWtr.WriteAttributeString("DocNo", txtRgaNo.Tag)
            ' Dates are written through VB's implicit Date-to-String conversion, so their text
            ' follows the current culture's format.
            xmlWtr.WriteAttributeString("DocDate", DtpRGADate.Value)
            xmlWtr.WriteAttributeString("RefNo", Replace(Trim(TxtRefNo.Text), "'", ""))
            xmlWtr.WriteAttributeString("RefDate", DtpRefDate.Value)
            xmlWtr.WriteAttributeString("AccId", CmbCustCode.SelectedItem.col2)
            ' Commas are removed before Val because Val stops at the first comma. For example,
            ' "1,250.50" gives 1250.5 here.
            xmlWtr.WriteAttributeString("RGAValue", Val(Replace(Trim(txtRgaValue.Text), ",", "")))
            xmlWtr.WriteAttributeString("RGAFrieght", Val(Replace(Trim(TxtFrieght.Text), ",", "")))
            xmlWtr.WriteAttributeString("Remarks", Replace(Trim(txtRemarks.Text), "'", ""))
            xmlWtr.WriteAttributeString("ISPREGST", strIsPreGST)
            xmlWtr.WriteEndElement()
            xmlWtr.WriteEndDocument()
            xmlWtr.Flush()
            xmlWtr.Close()
            xmlWtr = Nothing
        Catch ex As Exception
            txtInformation.Text = "ERROR_setBsProperties : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Copies each grid row that has a product id and a returned quantity into the first table of
    ''' DSGrd, which GetGridDataSet must already have created. Other rows are skipped.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As DataSet
        Dim drow As DataRow

        Dim ObjBeRGA As New BusServices.bsRGA

        Try

            ' The loop starts at 1, so row 0 of the grid is never copied.
            For IntRows = 1 To fgDet.Rows - 1
                ' A row is copied only if both tests pass. A blank product id, or a returned
                ' quantity that is 0, blank or negative, skips the row: "2" in column 17 is
                ' copied, "0" is not.
                If (fgDet.TextMatrix(IntRows, 1) <> "" And Val(fgDet.TextMatrix(IntRows, 17)) > 0) Then

                    drow = DSGrd.Tables(0).NewRow
                    With drow
                        .Item("PROD_ID") = fgDet.TextMatrix(IntRows, 1)
                        .Item("PROD_CODE") = fgDet.TextMatrix(IntRows, 2)
                        .Item("PROD_NAME") = fgDet.TextMatrix(IntRows, 3)
                        .Item("Batch_Item") = fgDet.TextMatrix(IntRows, 34)
                        .Item("LOBID") = fgDet.TextMatrix(IntRows, 11)
                        .Item("BatchNo") = fgDet.TextMatrix(IntRows, 5)
                        .Item("ExpDate") = fgDet.TextMatrix(IntRows, 14)
                        .Item("InvDate") = fgDet.TextMatrix(IntRows, 8)

                        .Item("RGADate") = fgDet.TextMatrix(IntRows, 31)
                        .Item("InvFreeQty") = Val(fgDet.TextMatrix(IntRows, 16))
                        ' Names such as "Invoiceno", "InvoiceId", "MfgDate" and "Seq_Id" differ in
                        ' case from the columns defined in GetGridDataSet. They still resolve,
                        ' because a DataTable column lookup falls back to a case-insensitive
                        ' match.
                        .Item("Invoiceno") = fgDet.TextMatrix(IntRows, 7)
                        .Item("InvoiceId") = fgDet.TextMatrix(IntRows, 30)
                        .Item("InvQty") = Val(fgDet.TextMatrix(IntRows, 15))
                        .Item("MfgDate") = fgDet.TextMatrix(IntRows, 13)
                        .Item("Mrp") = Val(fgDet.TextMatrix(IntRows, 19))
                        .Item("Price") = Val(fgDet.TextMatrix(IntRows, 20))
                        .Item("Reason") = fgDet.TextMatrix(IntRows, 28)
                        .Item("ReasonCode") = fgDet.TextMatrix(IntRows, 29)
                        .Item("RetFreeQty") = Val(fgDet.TextMatrix(IntRows, 18))
                        .Item("RetQty") = Val(fgDet.TextMatrix(IntRows, 17))
                        .Item("Seq_Id") = fgDet.TextMatrix(IntRows, 9)
                        .Item("Tax") = Val(fgDet.TextMatrix(IntRows, 21))
                        .Item("UOM") = fgDet.TextMatrix(IntRows, 10)
                        .Item("Value") = Val(fgDet.TextMatrix(IntRows, 25))

                        .Item("OctRate") = Val(fgDet.TextMatrix(IntRows, 33))
                        .Item("Disc") = Val(fgDet.TextMatrix(IntRows, 24))

                        ' A zero or blank discounted price falls back to the plain price in column
                        ' 20. With price "100" and column 32 empty, DiscPrice gets 100; with
                        ' "92.5" in column 32, it gets 92.5.
                        If Val(fgDet.TextMatrix(IntRows, 32)) = 0 Then
                            .Item("DiscPrice") = Val(fgDet.TextMatrix(IntRows, 20))
                        Else
                            .Item("DiscPrice") = Val(fgDet.TextMatrix(IntRows, 32))
                        End If

                        .Item("SP_DISC") = Val(fgDet.TextMatrix(IntRows, 23))
                        .Item("DISC_PER") = Val(fgDet.TextMatrix(IntRows, 22))
                        .Item("NO_OF_CARTONS") = fgDet.TextMatrix(IntRows, 27)
                        .Item("CARTON_REF_NO") = fgDet.TextMatrix(IntRows, 26)

                        .Item("VAT_REIMBURSE") = fgDet.TextMatrix(IntRows, 37)

                        .Item("Is_BillToAgency") = fgDet.TextMatrix(IntRows, 38)

                        .Item("CGST") = Val(fgDet.TextMatrix(IntRows, 40))
                        .Item("SGST") = Val(fgDet.TextMatrix(IntRows, 41))
                        .Item("IGST") = Val(fgDet.TextMatrix(IntRows, 42))
                        .Item("Misc_Charge") = Val(fgDet.TextMatrix(IntRows, 43))

                    End With
                    ' A row joins the table only after every field is set. If any field throws,
                    ' that row is left out, but rows added on earlier passes stay in DSGrd.
                    DSGrd.Tables(0).Rows.Add(drow)
                End If
            Next

            ' Returns the same dataset object that was passed in, now holding the added rows.
            AddGrdToDataSet = DSGrd

        Catch ex As Exception
            txtInformation.Text = "ERROR_AddGrdToDataSet : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class
