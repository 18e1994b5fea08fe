#Region " Imports "
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System
Imports BusServices.WsRetGoodAdv
Imports BusServices.WsPub
Imports BusServices.WsMiscellaneous
Imports System.Xml
#End Region

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region " Local Variables "
#End Region

#Region " Controls "
#End Region

#Region "Set Values for Non Grid fields"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'To fill  rgadata in dataset
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function AddRgaDataToDataSet(ByVal DSGrd As DataSet, ByVal dsRGADocId As DataSet) As DataSet

        ' Copies every source row that has a product and a positive quantity into a new row of the
        ' first table of DSGrd, renaming columns on the way, and returns that same DataSet.
        Dim DrNewRow As DataRow
        Dim objBSRGA As New BusServices.bsRGA
        Try
            ' An empty source table adds nothing, and DSGrd is returned unchanged.
            For IntRows = 0 To dsRGADocId.Tables(0).Rows.Count - 1
                ' Rows with an empty product id or a quantity whose Val is zero or less are
                ' skipped; for example, Qty "0" or "abc" gives Val 0, and that row is skipped.
                ' VB's And evaluates both sides, so Qty is read even when the product id is empty.
                If dsRGADocId.Tables(0).Rows(IntRows).Item("Prod_id") <> "" And Val(dsRGADocId.Tables(0).Rows(IntRows).Item("Qty")) > 0 Then
                    ' DSGrd.Tables(0) must already have the RGAProduct columns from
                    ' GetGridRGADataSet, or the Item assignments below fail.
                    DrNewRow = DSGrd.Tables(0).NewRow()
                    With DrNewRow
                        .Item("DOC_ID") = dsRGADocId.Tables(0).Rows(IntRows).Item("DOC_ID")
                        .Item("DOC_NO") = dsRGADocId.Tables(0).Rows(IntRows).Item("USER_DOC_NO")
                        .Item("REF_NO") = dsRGADocId.Tables(0).Rows(IntRows).Item("REF_NO")
                        .Item("REF_DATE") = dsRGADocId.Tables(0).Rows(IntRows).Item("REF_DATE")
                        .Item("LR_NO") = dsRGADocId.Tables(0).Rows(IntRows).Item("CUST_LR_NO")
                        .Item("LR_DATE") = dsRGADocId.Tables(0).Rows(IntRows).Item("CUST_LR_DATE")
                        .Item("FRIEGHT") = dsRGADocId.Tables(0).Rows(IntRows).Item("FRIEGHT")
                        .Item("ACC_ID") = dsRGADocId.Tables(0).Rows(IntRows).Item("ACC_ID")
                        .Item("PROD_ID") = dsRGADocId.Tables(0).Rows(IntRows).Item("Prod_id")
                        .Item("PROD_CODE") = dsRGADocId.Tables(0).Rows(IntRows).Item("PROD_CODE")
                        .Item("PROD_NAME") = dsRGADocId.Tables(0).Rows(IntRows).Item("PROD_NAME")
                        ' Batch_Item and BatchNo both take Batch_ID, so the two grid columns hold
                        ' the same value.
                        .Item("Batch_Item") = dsRGADocId.Tables(0).Rows(IntRows).Item("Batch_ID")
                        .Item("LOBID") = dsRGADocId.Tables(0).Rows(IntRows).Item("LOB_ID")
                        .Item("BatchNo") = dsRGADocId.Tables(0).Rows(IntRows).Item("Batch_ID")
                        .Item("ExpDate") = dsRGADocId.Tables(0).Rows(IntRows).Item("Exp_Date")
                        .Item("InvDate") = dsRGADocId.Tables(0).Rows(IntRows).Item("OLD_DATE")
                        .Item("RGADate") = dsRGADocId.Tables(0).Rows(IntRows).Item("doc_date")
                        ' The source's fqty fills both InvFreeQty here and RetFreeQty below.
                        .Item("InvFreeQty") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("fqty"))
                        ' DataRow column lookup by name ignores case when only one column matches,
                        ' so "Invoiceno" here and "MfgDate" below reach the "InvoiceNo" and
                        ' "MFGDate" columns.
                        .Item("Invoiceno") = dsRGADocId.Tables(0).Rows(IntRows).Item("OLD_INV_NO")
                        .Item("InvoiceId") = dsRGADocId.Tables(0).Rows(IntRows).Item("MAIN_ID")
                        .Item("InvQty") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("INV_QTY"))
                        .Item("MfgDate") = dsRGADocId.Tables(0).Rows(IntRows).Item("Mfg_Date")
                        .Item("Mrp") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("Mrp"))
                        .Item("Price") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("Price"))
                        .Item("Reason") = dsRGADocId.Tables(0).Rows(IntRows).Item("Reason_NAME")
                        .Item("ReasonCode") = dsRGADocId.Tables(0).Rows(IntRows).Item("Reason_id")
                        .Item("RetFreeQty") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("fqty"))
                        .Item("RetQty") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("qty"))
                        .Item("Seq_Id") = dsRGADocId.Tables(0).Rows(IntRows).Item("Seq_Id")
                        .Item("Tax") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("STAX_RATE"))
                        .Item("UOM") = dsRGADocId.Tables(0).Rows(IntRows).Item("UOM")
                        .Item("Value") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("Prod_Value"))
                        .Item("OctRate") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("OCT_RATE"))
                        ' Val always returns a Double. Disc, DiscPrice, OctRate, SP_DISC and
                        ' DISC_PER are string columns, so the number is stored as text; for
                        ' example, "12.50" becomes "12.5".
                        .Item("Disc") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("DISC_RATE"))
                        If Val(dsRGADocId.Tables(0).Rows(IntRows).Item("DISC_PRICE")) = 0 Then
                            .Item("DiscPrice") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("DISC_PRICE"))
                        Else
                            .Item("DiscPrice") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("DISC_PRICE"))
                        End If
                        .Item("SP_DISC") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("SP_DISC"))
                        .Item("DISC_PER") = Val(dsRGADocId.Tables(0).Rows(IntRows).Item("DISC_PER"))
                        .Item("NO_OF_CARTONS") = dsRGADocId.Tables(0).Rows(IntRows).Item("NO_OF_CARTONS")
                        .Item("CARTON_REF_NO") = dsRGADocId.Tables(0).Rows(IntRows).Item("CARTON_REF_NO")
                        .Item("VAT_REIMBURSE") = dsRGADocId.Tables(0).Rows(IntRows).Item("VAT_REIMBURSE")
                        .Item("Is_BillToAgency") = dsRGADocId.Tables(0).Rows(IntRows).Item("Is_BillToAgency")
                        .Item("RGA_VALUE") = dsRGADocId.Tables(0).Rows(IntRows).Item("RGA_FRC_VALUE")
                    End With
                    ' The row becomes part of the table only here, after every column has been
                    ' set.
                    DSGrd.Tables(0).Rows.Add(DrNewRow)
                End If
            Next
            Return DSGrd
        Catch ex As Exception
            ' The error is shown in the information box and then rethrown as an
            ' ApplicationException that names the form and the failing method, so the caller still
            ' has to handle it.
            Me.txtInformation.Text = "ERROR_AddGrdToDataSet : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "GetDataSet Structure for Grid"
    ''' <summary>
    ''' Adds a table named "RGAProduct" to the DataSet passed in, and changes that DataSet in place.
    ''' Calling it twice on the same DataSet throws, because table names must be unique.
    ''' </summary>
    Public Function GetGridRGADataSet(ByVal gridDSRGA As DataSet) As DataSet

        Try
            ' The other methods read this table as Tables(0), so it has to be the first table in
            ' the DataSet.
            With gridDSRGA.Tables.Add("RGAProduct")
                ' Every string column defaults to "" and every Double column to 0, so a new row
                ' without a value for a column gets that default, not DBNull.
                .Columns.Add("DOC_ID", Type.GetType("System.String"))
                .Columns("DOC_ID").DefaultValue = ""
                .Columns.Add("DOC_NO", Type.GetType("System.String"))
                .Columns("DOC_NO").DefaultValue = ""
                .Columns.Add("REF_NO", Type.GetType("System.String"))
                .Columns("REF_NO").DefaultValue = ""
                .Columns.Add("REF_DATE", Type.GetType("System.String"))
                .Columns("REF_DATE").DefaultValue = ""
                .Columns.Add("LR_NO", Type.GetType("System.String"))
                .Columns("LR_NO").DefaultValue = ""
                .Columns.Add("LR_DATE", Type.GetType("System.String"))
                .Columns("LR_DATE").DefaultValue = ""
                .Columns.Add("FRIEGHT", Type.GetType("System.String"))
                .Columns("FRIEGHT").DefaultValue = ""
                .Columns.Add("ACC_ID", Type.GetType("System.String"))
                .Columns("ACC_ID").DefaultValue = ""
                .Columns.Add("PROD_ID", Type.GetType("System.String"))
                .Columns("PROD_ID").DefaultValue = ""
                .Columns.Add("PROD_CODE", Type.GetType("System.String"))
                .Columns("PROD_CODE").DefaultValue = ""
                .Columns.Add("PROD_NAME", Type.GetType("System.String"))
                .Columns("PROD_NAME").DefaultValue = ""
                .Columns.Add("LOBID", Type.GetType("System.String"))
                .Columns("LOBID").DefaultValue = ""
                .Columns.Add("Batch_Item", Type.GetType("System.String"))
                .Columns("Batch_Item").DefaultValue = ""
                .Columns.Add("BatchNo", Type.GetType("System.String"))
                .Columns("BatchNo").DefaultValue = ""
                .Columns.Add("InvoiceNo", Type.GetType("System.String"))
                .Columns("InvoiceNo").DefaultValue = ""
                .Columns.Add("InvDate", Type.GetType("System.String"))
                .Columns("InvDate").DefaultValue = ""

                .Columns.Add("Seq_id", Type.GetType("System.String"))
                .Columns("Seq_id").DefaultValue = ""
                .Columns.Add("UOM", Type.GetType("System.String"))
                .Columns("UOM").DefaultValue = ""

                .Columns.Add("MFGDate", Type.GetType("System.String"))
                .Columns("MFGDate").DefaultValue = ""
                .Columns.Add("ExpDate", Type.GetType("System.String"))
                .Columns("ExpDate").DefaultValue = ""

                ' The four quantity columns and the Mrp, Price, Tax and Value columns are Doubles,
                ' so any later arithmetic on them needs no conversion.
                .Columns.Add("InvFreeQty", Type.GetType("System.Double"))
                .Columns("InvFreeQty").DefaultValue = 0

                .Columns.Add("InvQty", Type.GetType("System.Double"))
                .Columns("InvQty").DefaultValue = 0

                .Columns.Add("RetFreeQty", Type.GetType("System.Double"))
                .Columns("RetFreeQty").DefaultValue = 0

                .Columns.Add("RetQty", Type.GetType("System.Double"))
                .Columns("RetQty").DefaultValue = 0

                .Columns.Add("Mrp", Type.GetType("System.Double"))
                .Columns("Mrp").DefaultValue = 0
                .Columns.Add("Price", Type.GetType("System.Double"))
                .Columns("Price").DefaultValue = 0
                .Columns.Add("Tax", Type.GetType("System.Double"))
                .Columns("Tax").DefaultValue = 0
                .Columns.Add("Value", Type.GetType("System.Double"))
                .Columns("Value").DefaultValue = 0

                .Columns.Add("Reason", Type.GetType("System.String"))
                .Columns("Reason").DefaultValue = ""
                .Columns.Add("ReasonCode", Type.GetType("System.String"))
                .Columns("ReasonCode").DefaultValue = ""
                .Columns.Add("InvoiceID", Type.GetType("System.String"))
                .Columns("InvoiceID").DefaultValue = ""

                .Columns.Add("RGADate", Type.GetType("System.String"))
                .Columns("RGADate").DefaultValue = ""

                .Columns.Add("Disc", Type.GetType("System.String"))
                .Columns("Disc").DefaultValue = ""
                .Columns.Add("DiscPrice", Type.GetType("System.String"))
                .Columns("DiscPrice").DefaultValue = ""
                .Columns.Add("OctRate", Type.GetType("System.String"))
                .Columns("OctRate").DefaultValue = ""
                .Columns.Add("SP_DISC", Type.GetType("System.String"))
                .Columns("SP_DISC").DefaultValue = ""
                .Columns.Add("DISC_PER", Type.GetType("System.String"))
                .Columns("DISC_PER").DefaultValue = ""

                .Columns.Add("NO_OF_CARTONS", Type.GetType("System.String"))
                .Columns("NO_OF_CARTONS").DefaultValue = ""
                .Columns.Add("CARTON_REF_NO", Type.GetType("System.String"))
                .Columns("CARTON_REF_NO").DefaultValue = ""
                .Columns.Add("VAT_REIMBURSE", Type.GetType("System.String"))
                .Columns("VAT_REIMBURSE").DefaultValue = ""
                .Columns.Add("Is_BillToAgency", Type.GetType("System.String"))
                .Columns("Is_BillToAgency").DefaultValue = ""
                ' RGA_VALUE is text; setBsRGAProperties turns it back into a number with Val.
                .Columns.Add("RGA_VALUE", Type.GetType("System.String"))
                .Columns("RGA_VALUE").DefaultValue = ""
            End With
            Return gridDSRGA
        Catch ex As Exception
            Me.txtInformation.Text = "ERROR_GetGridDataSet : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "'Set RGA Header Properties"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'To Set properties of Header
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function setBsRGAProperties(ByVal DSGRID As DataSet, ByVal StrDoc_id As String) As ObjRetGoodAdv
        Try
            Dim objRetGood As New ObjRetGoodAdv
            ' Every header value comes from row 0 of the grid table. If the table is empty this
            ' throws, and the Catch turns it into an ApplicationException.
            objRetGood.COM_DOC_ID = DSGRID.Tables(0).Rows(0).Item("DOC_ID")
            ' The document number is carried over only when the form is not adding a new document.
            If _StrMode <> "ADD" Then
                objRetGood.TempCompDocNo = DSGRID.Tables(0).Rows(0).Item("DOC_NO")
            End If
            objRetGood.RefNo = DSGRID.Tables(0).Rows(0).Item("REF_NO")
            If DtpRefDate.Checked Then
                objRetGood.RefDate = DtpRefDate.Value
            Else
                ' When the reference date box is unchecked, the date "01/01/1899" is sent in its
                ' place.
                objRetGood.RefDate = "01/01/1899"
            End If
            ' Single quotes are removed from the remarks here and again in the XML attribute,
            ' which also trims the text first.
            objRetGood.Remarks = Replace(txtRemarks.Text, "'", "")
            objRetGood.RGAValue = Val(DSGRID.Tables(0).Rows(0).Item("RGA_VALUE"))
            objRetGood.RGADate = DSGRID.Tables(0).Rows(0).Item("RGADate")
            objRetGood.LRDate = DSGRID.Tables(0).Rows(0).Item("LR_DATE")
            objRetGood.LRNO = DSGRID.Tables(0).Rows(0).Item("LR_NO")
            objRetGood.AccId = DSGRID.Tables(0).Rows(0).Item("ACC_ID")
            objRetGood.gstrApprovalForSaleableRGA = gstrApprovalForSaleableRGA
            objRetGood.gstrApprovalForNonSaleableRGA = gstrApprovalForNonSaleableRGA
            objRetGood.gblnExpiredRGAPrivodor = gblnExpiredRGAPrivodor

            ' The document type is always "RGAN"; blnRGARequest chooses only the sub type.
            objRetGood.DocType = "RGAN"
            If blnRGARequest Then
                objRetGood.SubDocType = "OA"
            Else
                objRetGood.SubDocType = "RG"
            End If

            objRetGood.RGAFrieght = Val(DSGRID.Tables(0).Rows(0).Item("FRIEGHT"))
            objRetGood.gintExpiryExpDateRgaLrDateDiffLimit = gintExpiryExpDateRgaLrDateDiffLimit

            ' The VAT check box is sent as the string "Y" or "N", and the same value is written to
            ' the XML as ISPREGST.
            If ChkIsVAT.Checked Then
                objRetGood.ChkISVAT = "Y"
            Else
                objRetGood.ChkISVAT = "N"
            End If

            objRetGood.LogDate = ModGlobal.gStrLoginDate
            objRetGood.LogYear = ModGlobal.gStrLOBYear
            objRetGood.UserId = gstrUserId

            objRetGood.CartonNo = txtCartonNo.Text
            objRetGood.CartonRefNo = txtCartonRefNo.Text
            objRetGood.NoofCases = txtNoofCases.Text
            objRetGood.ReceivedDate = DtpReceivedDate.Value
            ' The return value is set here, before the XML is written. Clearing objRetGood later
            ' only clears the local variable, so the caller still gets the object, but an
            ' exception while writing the file still reaches the caller as an
            ' ApplicationException.
            setBsRGAProperties = objRetGood
            Dim strPath As String
            ' Builds the output path by joining the configured parameter folder and the file name.
            ' Each call replaces any RGAHeader.xml already there.
            strPath = ModGlobal.gstrFilePath_IbisParameter + "RGAHeader.xml"
            Dim XmlDocument As New System.Xml.XmlTextWriter(strPath, System.Text.Encoding.UTF8)
            Try
            XmlDocument.WriteStartDocument(True)
            XmlDocument.WriteStartElement("RGAHeader")
            ' The root element and its one child are both named RGAHeader, and the attributes
            ' below go on the child.
            XmlDocument.WriteStartElement("RGAHeader")
            ' DocNo is written from the DOC_ID column, not from DOC_NO.
            XmlDocument.WriteAttributeString("DocNo", DSGRID.Tables(0).Rows(0).Item("DOC_ID"))
            XmlDocument.WriteAttributeString("DocDate", DSGRID.Tables(0).Rows(0).Item("RGADATE"))
            XmlDocument.WriteAttributeString("RefNo", DSGRID.Tables(0).Rows(0).Item("REF_NO"))
            XmlDocument.WriteAttributeString("RefDate", DSGRID.Tables(0).Rows(0).Item("REF_DATE"))
            XmlDocument.WriteAttributeString("AccId", DSGRID.Tables(0).Rows(0).Item("ACC_ID"))
            XmlDocument.WriteAttributeString("RGAValue", Val(DSGRID.Tables(0).Rows(0).Item("RGA_VALUE")))
            XmlDocument.WriteAttributeString("RGAFrieght", Val(DSGRID.Tables(0).Rows(0).Item("FRIEGHT")))
            XmlDocument.WriteAttributeString("Remarks", Replace(Trim(txtRemarks.Text), "'", ""))
            ' ChkISVAT is read here while objRetGood is still set, because the next line clears
            ' the variable.
            XmlDocument.WriteAttributeString("ISPREGST", objRetGood.ChkISVAT)
            objRetGood = Nothing
            ' This closes the inner element, and WriteEndDocument then closes the root that is
            ' still open.
            XmlDocument.WriteEndElement()
            XmlDocument.WriteEndDocument()
            XmlDocument.Flush()
            XmlDocument.Close()
            XmlDocument = Nothing
            Finally
                If XmlDocument IsNot Nothing Then XmlDocument.Close()
            End Try
        Catch ex As Exception
            Me.txtInformation.Text = "ERROR_setBsProperties : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

#End Region

    Private Sub cmdCreditNote_Click(sender As Object, e As EventArgs) Handles cmdCreditNote.Click


    End Sub

    Private Sub cmbReasonType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReasonType.SelectedIndexChanged
        Try
            ' Grid resets happen only in add mode and only when a reason type is shown, so a
            ' cleared combo leaves existing rows alone.
            If _StrMode = "ADD" Then
                If cmbReasonType.Text <> "" Then
                    ' Setting the row count to 1 removes every data row, and setting it to 2 adds
                    ' back one empty data row for input.
                    fgDet.Rows = 1
                    fgDet.Rows = 2
                    ClearGrdControl()
                    ' The grid editing controls are hidden while they are moved into line with the
                    ' grid, and shown again afterwards.
                    Set_ControlVisible(False)
                    HorizontallyAlignAllControlsOnGrid()
                    Set_ControlVisible(True)
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in the information box and in a message box and are not rethrown,
            ' so the event always completes.
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbReasonType_Validated(sender As Object, e As EventArgs) Handles cmbReasonType.Validated
        Try
            ' Reloads the reason list for the newly chosen reason type before the editing controls
            ' are cleared, so the reason combo and the grid inputs change together.
            FillReasonAndReasonType()
            ClearGrdControl()
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Loads return reasons into CmbReason. They are narrowed by reason type when the header flag
    ''' allows it, then filtered by the approval-matrix sub types for the current company, line of
    ''' business and location.
    ''' </summary>
    Private Sub FillReasonAndReasonType()
        Dim objbs As New BusServices.bsMiscelleanous
        Dim objbs_RGA As New BusServices.bsRGA
        Dim mclsUtils As New Utilities.Utilities
        Dim strReasonQuery As String
        Dim dsCheckSeq As DataSet
        Dim strCheckSeqQuery As String
        Dim intRow As Integer
        Try
            ' When the flag is "TRUE", only reasons whose update_stock equals the chosen reason
            ' type's value are loaded. CStr turns a missing selection into "", and single quotes
            ' are doubled inside the SQL literal.
            If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                strReasonQuery = "Select * from SndHoReason where source_id = 'R' and update_stock ='" & Replace(CStr(cmbReasonType.SelectedValue), "'", "''") & "' order by reason_name"
            Else
                strReasonQuery = "Select * from SndHoReason where source_id = 'R' order by reason_name"
            End If

            ' The company, line-of-business and location codes are put into the SQL as literals
            ' with their single quotes doubled.
            strCheckSeqQuery = " SELECT DISTINCT DOC_TYPE,DOC_SUB_TYPE FROM SndApprovalMatrix WHERE COM_ID='" & Replace(gStrCompCode, "'", "''") & "' AND LOB_ID='" & Replace(gStrLOBCode, "'", "''") & "' AND LOC_ID='" & Replace(gStrLocCode, "'", "''") & "' AND DOC_TYPE='R'"

            ' The empty DataSet made here is replaced on the next line by the one that OpenReasons
            ' returns.
            dsCheckSeq = New DataSet
            dsCheckSeq = objbs_RGA.OpenReasons(strCheckSeqQuery)
            adoReasonsRs = objbs_RGA.OpenReasons(strReasonQuery)
            ' Both results are read through a table named "Reason" or by index 0, so OpenReasons
            ' must return its rows that way.
            If dsCheckSeq.Tables("Reason").Rows.Count > 0 Then
                gstrReasonsForRGAApproval = ""
                For intRow = 0 To dsCheckSeq.Tables("Reason").Rows.Count - 1
                    ' Each sub type is wrapped in quotes and followed by a comma; for example, sub
                    ' types A and B give "'A','B',".
                    gstrReasonsForRGAApproval = gstrReasonsForRGAApproval & "'" & dsCheckSeq.Tables("Reason").Rows(intRow).Item("DOC_SUB_TYPE") & "',"
                Next
                ' Drops the trailing comma, and the next line adds parentheses, so the example
                ' becomes "('A','B')", ready for a RowFilter IN clause.
                gstrReasonsForRGAApproval = Mid(gstrReasonsForRGAApproval, 1, Len(gstrReasonsForRGAApproval) - 1)
                gstrReasonsForRGAApproval = "(" & gstrReasonsForRGAApproval & ")"
                ' Request mode keeps only reasons whose REASON_ID is in the approval list, and
                ' normal mode keeps only those that are not, so the two lists never overlap.
                If blnRGARequest Then
                    adoReasonsRs.Tables(0).DefaultView.RowFilter = "REASON_ID IN " & gstrReasonsForRGAApproval & ""
                Else
                    adoReasonsRs.Tables(0).DefaultView.RowFilter = "REASON_ID NOT IN " & gstrReasonsForRGAApproval & ""
                End If
            Else
                ' When no approval rows exist, every loaded reason is shown, and the list string
                ' becomes a marker text, not a valid IN list.
                adoReasonsRs.Tables(0).DefaultView.RowFilter = ""
                gstrReasonsForRGAApproval = "Parameter Not Found"
            End If
            With mclsUtils
                ' ToTable copies only the rows that pass the current RowFilter, so the combo gets
                ' the filtered reasons, ordered by reason_name as in the query.
                .Fill_IBISCombo(CmbReason, adoReasonsRs.Tables(0).DefaultView.ToTable, {"Reason_Name", "Reason_Id", "UPDATE_STOCK", ""})
            End With
        Catch ex As Exception
            ' Failures are shown in a message box only, leaving the combo with whatever it held
            ' before.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' In add mode with the reason type combo enabled, a product cannot be picked until a reason
    ''' type is chosen; the focus is sent back to that combo. This is needed because the reason list
    ''' depends on the reason type.
    ''' </summary>
    Private Sub CmbProduct_Click(sender As Object, e As EventArgs) Handles CmbProduct.Click
        If _StrMode = "ADD" Then
            If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                If cmbReasonType.Text = "" Then
                    MsgBox("Select Reason Type.", MsgBoxStyle.Information, "Message")
                    cmbReasonType.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TxtTax_LostFocus(sender As Object, e As EventArgs) Handles TxtTax.LostFocus
        ' Focus always moves to the cash discount box when the tax box loses focus, whichever
        ' control the user clicked.
        txtCashdisc.Focus()
    End Sub


End Class
