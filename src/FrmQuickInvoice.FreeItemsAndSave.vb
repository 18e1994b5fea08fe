Imports BusServices
Imports Utilities
Imports BusServices.WsRetailOrderEntry
Imports System.Text
Imports System.Xml
Imports System.IO
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

#Region "Free product Group for scheme"
    ''' <summary>
    ''' Collects the ordered product's schemes into a new table and returns it through
    ''' dtProductScheme. It returns True unless the free-goods dialog is shown and the user leaves
    ''' it without OK. If special price is ticked it returns True at once and leaves dtProductScheme
    ''' as the caller passed it.
    ''' </summary>
    Private Function GetFreeItemDetails(ByRef dtProductScheme As DataTable) As Boolean
        Try

            If chkSpecialPrice.Checked Then Return True
            Dim dtScheme As New DataTable

            Dim objSOItemVal As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry
            Dim dtFreeProduct As New DataTable
            Dim drtnew As DataRow
            Dim mdblFreeQty As Double
            Dim mintSchemeFreeValue As Integer
            Dim dblOrdQty As Double
            Dim StrProdID As String
            Dim StrSchemeType As String
            Dim Strschemeno As String

            Dim drCustNew As DataRow
            Dim StrCustTYpe As String
            Dim strTaxbase As String
            Dim strAccountCode As String

            Dim dr As DataRow

            ' The customer row is found by SelectedIndex in the combo's source table, so a
            ' customer must be selected; an index of -1 throws here and reaches the Catch below.
            drCustNew = cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)
            StrCustTYpe = drCustNew("CUST_TYPE_ID")
            strTaxbase = drCustNew("TAX_BASE")
            strAccountCode = drCustNew("ACC_ID")
            drCustNew = Nothing

            ' DISC_RATE is filled only for S000005 rows and stays DBNull on free-goods rows;
            ' FREE_QTY is 0 on S000005 rows.
            dtFreeProduct.Columns.Add("MAIN_PROD_ID", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("FREE_PROD_ID", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("BATCH_ID", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("FREE_QTY", System.Type.GetType("System.Double"))
            dtFreeProduct.Columns.Add("CUST_TYPE_ID", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("TAX_BASE", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("ACC_ID", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("SCHEME_TYPE", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("SCHEME_NO", System.Type.GetType("System.String"))
            dtFreeProduct.Columns.Add("DISC_RATE", System.Type.GetType("System.Double"))

            ' The text is converted to Double implicitly; an empty or non-numeric quantity throws
            ' here and is reported through the Catch below.
            dblOrdQty = TxtOrdQty.Text

            ' The ordered quantity is passed in three argument positions; the scheme rows that
            ' come back drive the loop below.
            dtScheme = Get_Scheme(gStrCompCode, gStrLocCode, cmbProdCode.SelectedItem.col3, _
                                dblOrdQty, gStrLoginDate, gStrLocCode, StrCustTYpe, _
                                strTaxbase, strAccountCode, "", "D", "", _
                                "", "", 0, _
                                dblOrdQty, dblOrdQty, gstrFilePath_IbisParameter & "IbisParameters.xml", _
                                0, False, False, 0, _
                                "", "", "", _
                                False, 0, 0)


            ' Each scheme row adds at most one row to dtFreeProduct; rows of any other scheme type
            ' are skipped.
            For intCtr = 0 To dtScheme.Rows.Count - 1
                mdblFreeQty = 0
                dr = dtScheme.Rows(intCtr)
                If dr("SCHEME_TYPE") = "S000001" Or dr("SCHEME_TYPE") = "S000002" Then
                    ' An exclusive scheme divides by the base quantity only, while a non-exclusive
                    ' one divides by base plus free, so the free goods count toward the ordered
                    ' quantity.
                    If dr("IS_EXCLUSIVE") = "Y" Then
                        ' With 25 ordered and BASE_VALUE 10, 25/10 = 2.5; if Floor_Number rounds
                        ' down, 2 scheme units follow and, with FREE_VALUE 2, 4 free.
                        mintSchemeFreeValue = Floor_Number(dblOrdQty / dr("BASE_VALUE"))
                    Else
                        ' With 25 ordered, BASE_VALUE 10 and FREE_VALUE 2, 25/12 ≈ 2.08; if
                        ' Floor_Number rounds down, 2 units follow, giving 4 free.
                        mintSchemeFreeValue = Floor_Number(dblOrdQty / (dr("BASE_VALUE") + dr("FREE_VALUE")))
                    End If



                    ' Free quantity is whole scheme units times FREE_VALUE; an order below one
                    ' unit gives 0.
                    mdblFreeQty = mintSchemeFreeValue * dr("FREE_VALUE")


                    ' A blank free product means the scheme gives more of the ordered product
                    ' itself.
                    If Trim(dr("free_prod_id")) <> "" Then
                        StrProdID = dr("free_prod_id")
                    Else
                        StrProdID = cmbProdCode.SelectedItem.col3
                    End If

                    StrSchemeType = dr("SCHEME_TYPE")
                    Strschemeno = dr("scheme_no")
                    drtnew = dtFreeProduct.NewRow
                    drtnew.Item("FREE_PROD_ID") = StrProdID
                    drtnew.Item("MAIN_PROD_ID") = cmbProdCode.SelectedItem.col3
                    drtnew.Item("BATCH_ID") = cmbBatch.SelectedItem.col1
                    drtnew.Item("FREE_QTY") = mdblFreeQty
                    drtnew.Item("CUST_TYPE_ID") = StrCustTYpe
                    drtnew.Item("TAX_BASE") = strTaxbase
                    drtnew.Item("ACC_ID") = strAccountCode
                    drtnew.Item("SCHEME_TYPE") = dr("SCHEME_TYPE")
                    drtnew.Item("SCHEME_NO") = dr("scheme_no")

                    dtFreeProduct.Rows.Add(drtnew)
                ElseIf dr("SCHEME_TYPE") = "S000005" Then
                    drtnew = dtFreeProduct.NewRow
                    drtnew.Item("FREE_PROD_ID") = cmbProdCode.SelectedItem.col3
                    drtnew.Item("MAIN_PROD_ID") = cmbProdCode.SelectedItem.col3
                    drtnew.Item("BATCH_ID") = cmbBatch.SelectedItem.col1
                    drtnew.Item("FREE_QTY") = 0
                    drtnew.Item("CUST_TYPE_ID") = StrCustTYpe
                    drtnew.Item("TAX_BASE") = strTaxbase
                    drtnew.Item("ACC_ID") = strAccountCode
                    drtnew.Item("SCHEME_TYPE") = dr("SCHEME_TYPE")
                    drtnew.Item("SCHEME_NO") = dr("scheme_no")
                    drtnew.Item("DISC_RATE") = dr("BASE_VALUE")
                    dtFreeProduct.Rows.Add(drtnew)
                End If
                dr = Nothing
            Next

            ' The caller gets the same table object before the dialog runs, so it holds every
            ' scheme row even when the user cancels. It also gets the RowFilter set below on its
            ' DefaultView.
            dtProductScheme = dtFreeProduct
            GetFreeItemDetails = True

            ' Only rows of the two free-goods scheme types, excluding that FREE_PROD_ID value, go
            ' to the dialog; the filter acts on the view, so Rows still holds every row.
            dtFreeProduct.DefaultView.RowFilter = "FREE_PROD_ID<>'000000000000000000' AND  (SCHEME_TYPE='S000001' or SCHEME_TYPE='S000002')"
            If dtFreeProduct.DefaultView.Count > 0 Then
                Dim objScheme As New frmQuickInvoiceDetails
                ' The dialog gets a reference back to this form.
                objScheme.mobjFrmQuickInvoice = Me
                objScheme.fillGrid(dtFreeProduct.DefaultView.ToTable, mdstHoProduct.Tables(0))
                objScheme.ShowDialog()
                ' Only OK adds the confirmed free rows from the dialog's grid to this form; any
                ' other close returns False.
                If objScheme.mblnokClicked = True Then
                    AddFreeProductToGrid(objScheme.dgFreeDetails)
                Else
                    GetFreeItemDetails = False
                End If
                objScheme.Dispose()
            End If
        Catch ex As Exception
            ' The message is shown on the form, then rethrown with the form type and failing
            ' method name added; the original exception is not kept as the inner exception.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

#Region "Write Quick Invoice file to xml"
    ''' <summary>
    ''' Runs the save path: guard, mandatory-discount check, fill the pack-list object and login
    ''' data, write Invoice.xml, then open billing. Billing must come after FillInvoiceHeader
    ''' because the file is written first.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub

        Dim objMisc As New BusServices.bsMiscelleanous()
        Dim objOrd As New BusServices.WsPackList.fnaPackList
        Dim objLogData As New fnaLoginData
        Dim blnFirstCheck As Boolean
        Dim blnSecondCheck As Boolean
        Dim strCheckMsg As String
        Try
            ' Exit Try jumps past the remaining steps to the cleanup lines at the end of the
            ' method.
            If Me.dgrdOrder.RowCount = 0 Then MsgBox("Nothing to save", MsgBoxStyle.OkOnly) : Exit Try

            ' Every order row needs a positive DiscRate; Val of an empty or non-numeric cell is 0,
            ' so such rows also stop the save.
            If UCase(RetailDiscSchemeMandatory) = "TRUE" Then
                For Ctr As Integer = 0 To dgrdOrder.RowCount - 1
                    Dim drRowItem As DataGridViewRow = dgrdOrder.Rows(Ctr)
                    If Val(drRowItem.Cells("DiscRate").Value) <= 0 Then
                        MsgBox("Please define Rate Disc By % Scheme For Product : " & drRowItem.Cells("PROD_NAME").Value)
                        Exit Sub
                    End If
                Next
            End If

            With objOrd
                .ACC_ID = cmbCustCode.SelectedItem.col3
                .TRANSTYPE = "INV"
                .SUBTRANSTYPE = "RT"
                .CUSTID = CmbCustName.SelectedItem.col3
                .CUSTTYPE = CmbCustName.SelectedItem.col4
                .StrTaxBase = cmbCustCode.SelectedItem.col4
                .ReasonCodeTag = ""
                .CHQ_AMT = 0
                .StrRateType = CmbCustName.SelectedItem.col4
                ' The grid's data becomes the order data set that is later handed to billing.
                .FlxOrd = GetDataSet()
                ' The RowFilter only changes the DefaultView, so mdsTemp gets just the matching
                ' rows, while FlxOrd keeps every row and carries this filter into billing.
                .FlxOrd.Tables(0).DefaultView.RowFilter = "PROD_ID='ABCXYZ'"
                Dim mdsTemp As New DataSet

                mdsTemp.Tables.Add(.FlxOrd.Tables(0).DefaultView.ToTable.Copy)
                .StrPklCustID = cmbCustCode.SelectedItem.col3
                .StrPklID = ""
                .StrPklCustBillBase = cmbCustCode.SelectedItem.col4
                .strPklCustName = txtRemarks.Text
                .StrPklLOBID = gStrLOBCode
                .CONST_DOCTYPE_SALESINVOICE = "ININ"
                .TRANSTYPE = "INV"
                .TotalAmt = 0
                .gstrLocState = gStrLocState
            End With

            With objLogData
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With

            ' These shared document values are set before billing opens: ID and number are
            ' cleared, while bill base and account come from the selected customer.
            pstrDocID = "" : pstrBillBase = cmbCustCode.SelectedItem.col4
            pstrDocNo = "" : pstrACC_ID = cmbCustCode.SelectedItem.col3
            pstrDocType = "PLIN"

            If UCase(blnFirstCheck) = "TRUE" Then
                If strCheckMsg <> "" Then MsgBox(strCheckMsg) : Exit Try
            End If

            If UCase(blnSecondCheck) = "TRUE" Then
                If strCheckMsg <> "" Then MsgBox(strCheckMsg) : Exit Try
            End If

            Dim ofrmbilling As New FrmBilling

            ' gstrBillingElementsFor and the Invoice.xml file must be in place before the billing
            ' form is shown.
            gstrBillingElementsFor = "QuickInvoice"
            FillInvoiceHeader()
            ofrmbilling.mDstQuickInvoice = objOrd.FlxOrd
            ofrmbilling.TranType = "INV"
            ofrmbilling.CNReasonType = "RetailInvoice"
            ofrmbilling.ShowDialog()
            ' PerformClick raises the Cancel button's Click handler once billing finishes without
            ' cancelling.
            If ofrmbilling.mblnCancelClicked = False Then
                Me.CmdCancel.PerformClick()
            End If
        Catch ex As Exception
            ' Any failure, including one rethrown from FillInvoiceHeader, ends as a message box.
            MsgBox(ex.Message)
        End Try
        objMisc = Nothing
        objOrd = Nothing
        objLogData = Nothing

    End Sub

    ''' <summary>
    ''' Builds a one-row InvoiceHeader table from the selected customer, remarks and fixed
    ''' transaction codes, then passes it to CreateInvoiceFile. The file goes to Invoice.xml under
    ''' gstrFilePath_IbisParameter, the folder that also holds IbisParameters.xml.
    ''' </summary>
    Private Function FillInvoiceHeader()
        Try
            Dim dsINV As New DataSet
            Dim dtINV As DataTable
            Dim drINV As DataRow

            ' Each column has a default ("" or 0), so any column not set below still holds a value
            ' rather than DBNull.
            dtINV = dsINV.Tables.Add("InvoiceHeader")
            dtINV.Columns.Add("StrPklCustID", System.Type.GetType("System.String"))
            dtINV.Columns("StrPklCustID").DefaultValue = ""
            dtINV.Columns.Add("StrPklID", System.Type.GetType("System.String"))
            dtINV.Columns("StrPklID").DefaultValue = ""
            dtINV.Columns.Add("StrPklCustBillBase", System.Type.GetType("System.String"))
            dtINV.Columns("StrPklCustBillBase").DefaultValue = ""
            dtINV.Columns.Add("strPklCustName", System.Type.GetType("System.String"))
            dtINV.Columns("strPklCustName").DefaultValue = ""
            dtINV.Columns.Add("StrPklLOBID", System.Type.GetType("System.String"))
            dtINV.Columns("StrPklLOBID").DefaultValue = ""
            dtINV.Columns.Add("CONST_DOCTYPE_SALESINVOICE", System.Type.GetType("System.String"))
            dtINV.Columns("CONST_DOCTYPE_SALESINVOICE").DefaultValue = ""
            dtINV.Columns.Add("TRANSTYPE", System.Type.GetType("System.String"))
            dtINV.Columns("TRANSTYPE").DefaultValue = ""
            dtINV.Columns.Add("SUBTRANSTYPE", System.Type.GetType("System.String"))
            dtINV.Columns("SUBTRANSTYPE").DefaultValue = ""
            dtINV.Columns.Add("TotalAmt", System.Type.GetType("System.Double"))
            dtINV.Columns("TotalAmt").DefaultValue = 0
            dtINV.Columns.Add("gstrLocState", System.Type.GetType("System.String"))
            dtINV.Columns("gstrLocState").DefaultValue = ""

            drINV = dsINV.Tables(0).NewRow

            drINV("StrPklCustID") = cmbCustCode.SelectedItem.col3
            ' Both the customer and document ID columns take the customer combo's col3.
            drINV("StrPklID") = cmbCustCode.SelectedItem.col3
            drINV("StrPklCustBillBase") = cmbCustCode.SelectedItem.col4
            drINV("strPklCustName") = txtRemarks.Text
            drINV("StrPklLOBID") = gStrLOBCode
            drINV("CONST_DOCTYPE_SALESINVOICE") = "INRT"
            drINV("TRANSTYPE") = "INV"
            drINV("SUBTRANSTYPE") = "RT"
            drINV("TotalAmt") = 0
            drINV("gstrLocState") = gStrLocState
            dsINV.Tables(0).Rows.Add(drINV)

            ' XmlTextWriter created with a file path creates the file or replaces an existing one,
            ' so each save overwrites the previous header.
            CreateInvoiceFile(dsINV, gstrFilePath_IbisParameter & "Invoice.xml")

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Writes an Invoice root element with one child Invoice element per row of the first table,
    ''' each column becoming a string attribute. A table with no rows gives an empty root.
    ''' </summary>
    Public Sub CreateInvoiceFile(ByVal ds As DataSet, ByVal StrFilePath As String)
        Dim StrCustid As String
        Dim StrDocId As String
        Dim StrBillBasecode As String
        Dim strCustomerName As String
        Dim strLobId As String
        Dim strCnDoctype As String
        Dim strTranType As String
        Dim strSubTranType As String
        Dim dblTotalAmt As Double
        Dim strLocState As String


        Try
            ' WriteStartDocument(True) writes an XML declaration marked standalone="yes".
            Dim xWriter As New XmlTextWriter(StrFilePath, Encoding.UTF8)
            xWriter.WriteStartDocument(True)
            xWriter.WriteStartElement("Invoice")
            Dim dr As DataRow
            For Each dr In ds.Tables(0).Rows
                ' A DBNull column is written as the literal text "NULL" instead of being left out.
                StrCustid = IIf(IsDBNull(dr("StrPklCustID")) = True, "NULL", dr("StrPklCustID"))
                StrDocId = IIf(IsDBNull(dr("StrPklID")) = True, "NULL", dr("StrPklID"))
                StrBillBasecode = IIf(IsDBNull(dr("StrPklCustBillBase")) = True, "NULL", dr("StrPklCustBillBase"))
                strCustomerName = IIf(IsDBNull(dr("strPklCustName")) = True, "NULL", dr("strPklCustName"))
                strLobId = IIf(IsDBNull(dr("StrPklLOBID")) = True, "NULL", dr("StrPklLOBID"))
                strCnDoctype = IIf(IsDBNull(dr("CONST_DOCTYPE_SALESINVOICE")) = True, "NULL", dr("CONST_DOCTYPE_SALESINVOICE"))
                strTranType = IIf(IsDBNull(dr("TRANSTYPE")) = True, "NULL", dr("TRANSTYPE"))
                strSubTranType = IIf(IsDBNull(dr("SUBTRANSTYPE")) = True, "NULL", dr("SUBTRANSTYPE"))
                dblTotalAmt = IIf(IsDBNull(dr("TotalAmt")) = True, "NULL", dr("TotalAmt"))
                strLocState = IIf(IsDBNull(dr("gstrLocState")) = True, "NULL", dr("gstrLocState"))

                xWriter.WriteStartElement("Invoice")
                xWriter.WriteAttributeString("StrPklCustID", StrCustid)
                xWriter.WriteAttributeString("StrPklID", StrDocId)
                xWriter.WriteAttributeString("StrPklCustBillBase", StrBillBasecode)
                xWriter.WriteAttributeString("strPklCustName", strCustomerName)
                xWriter.WriteAttributeString("StrPklLOBID", strLobId)
                xWriter.WriteAttributeString("CONST_DOCTYPE_SALESINVOICE", strCnDoctype)
                xWriter.WriteAttributeString("TRANSTYPE", strTranType)
                xWriter.WriteAttributeString("SUBTRANSTYPE", strSubTranType)
                ' The Double is converted to text implicitly with the current culture, so 0 is
                ' written as "0".
                xWriter.WriteAttributeString("TotalAmt", dblTotalAmt)
                xWriter.WriteAttributeString("gstrLocState", strLocState)
                xWriter.WriteEndElement()
            Next
            ' This closes the root; each row's element was already closed inside the loop.
            xWriter.WriteEndElement()
            xWriter.WriteEndDocument()
            ' Flush then Close releases the file, which has to happen before the billing form,
            ' opened after FillInvoiceHeader, can use it.
            xWriter.Flush()
            xWriter.Close()
        Catch ex As Exception
            ' Failures are rethrown with the form type and method name, and FillInvoiceHeader
            ' wraps them once more on the way out.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region

End Class
