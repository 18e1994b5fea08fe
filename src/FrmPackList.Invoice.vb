Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the loaded pack list into an invoice or a stock transfer note. For "INV" it writes the
    ''' header XML and opens FrmBilling as a modal dialog. For "STN" it posts the transfer directly
    ''' through InsertData. Either way it then clears and refreshes the screen and disables this
    ''' button.
    ''' </summary>
    Private Sub CmdInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInvoice.Click
        Dim varChoice As MsgBoxResult
        Dim strInvoiceMessage As String

        If Not Main.isSystemDateFormatDDMMYYYY(False) Then Exit Sub

        Try
            ' Row 0 is the grid header, so a count of 1 or less means no pack list has been
            ' loaded.
            If flxPendingOrders.Rows <= 1 Then
                Exit Sub
            End If
            Cursor = Cursors.AppStarting
            ' The date check reads the cell in row 1, column 2 of the pending grid, so the pack
            ' list must be loaded before invoicing.
            Dim strPklNo As String = flxPendingOrders.TextMatrix(1, 2)
            If Not ValidateLastTransactDate(strPklNo) Then
                Exit Sub
            End If
            If gblnCheckDLNoExpired = "TRUE" Then
                If TranType = "INV" Then
                    Dim objSales As New BusServices.WsOrderEntry.WsOrderEntry
                    ' The licence lookup uses col2 of the selected customer-name item, together
                    ' with the company, location and login date.
                    If objSales.IsDLNoExpired(cmbPklCustName.SelectedItem.col2, gStrCompCode, gStrLocCode, gStrLoginDate) = True Then
                        MsgBox("Customer " & cmbPklCustName.Text & " Drug Licence is Expired.", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            End If
            If TranType = "INV" Then
                strInvoiceMessage = "Invoice ?"
            Else
                strInvoiceMessage = "STN ?"
            End If
            ' The result of this prompt picks the path. Cancel or No returns with nothing posted,
            ' and Yes goes on to create the document.
            varChoice = MsgBox(strInvoiceMessage, MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Message")
            Select Case varChoice
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes

                    Dim objWsPackList As New BusServices.bsPackList
                    Dim objBusPackList As New BusServices.bsPackList
                    Dim objWsLoginData As New BusServices.WsPackList.fnaLoginData
                    Dim objWsPCData As New BusServices.WsPackList.fnaPackList
                    Dim objWsPackHeader As New BusServices.WsPackList.fnaPackList
                    Dim objFrmBilling As New FrmBilling
                    Dim rStrMessage As String
                    ' These pstr values are set before FrmBilling opens, so they hold the selected
                    ' pack list id and number, the customer account, the bill base and the
                    ' description.
                    pstrDocID = Me.CmbPklNo.SelectedItem.col3
                    pstrBillBase = cmbPklCustcode.SelectedItem.col3
                    pstrDocNo = Me.CmbPklNo.SelectedItem.col1
                    pstrACC_ID = cmbPklCustcode.SelectedItem.col2
                    If TranType = "INV" Then
                        ' The document type follows TranType: "INV" gives "PLIN" and "STN" gives
                        ' "PLST". Any other value leaves pstrDocType as it was.
                        pstrDocType = "PLIN"
                    ElseIf TranType = "STN" Then
                        pstrDocType = "PLST"
                    End If
                    pstrDocDesc = cmbPklCustName.SelectedItem.col1
                    With objWsPackHeader
                        .StrPklCustID = cmbPklCustcode.SelectedItem.col2
                        .StrPklID = Me.CmbPklNo.SelectedItem.col3
                        .StrPklCustBillBase = cmbPklCustcode.SelectedItem.col3
                        .strPklCustName = cmbPklCustName.SelectedItem.col1
                        ' Characters 9 to 12 of the pack-list id become the LOB id. For example,
                        ' "ABCDEFGH1234XY" yields "1234".
                        .StrPklLOBID = Mid(Me.CmbPklNo.SelectedItem.col3, 9, 4)
                        .CONST_DOCTYPE_SALESINVOICE = gstrDocType
                        .TRANSTYPE = TranType
                        .SUBTRANSTYPE = gstrSubTranType
                        ' Val reads the leading number of the label. "0.00", which the validation
                        ' handlers reset it to, gives 0.
                        .TotalAmt = Val(LblValue.Text)
                        .gstrLocState = gStrLocState
                    End With
                    With objWsLoginData
                        .CompCode = gStrCompCode
                        .LOB = gStrLOBCode
                        .LocCode = gStrLocCode
                        .LogDate = gStrLoginDate
                        .LogYear = gStrLOBYear
                        .UserId = gstrUserId
                    End With
                    objFrmBilling.TranType = TranType

                    ' Only the invoice path writes Invoice.xml before FrmBilling opens. The header
                    ' built above is sent to the service only on the STN path.
                    If TranType = "INV" Then
                        FillInvoiceHeader()
                        gstrBillingElementsFor = "PackList"
                        objFrmBilling.ShowDialog()
                    ElseIf TranType = "STN" Then
                        Dim RsDataPackDetl As DataSet
                        Dim RsDataAllocDetl As DataSet
                        Dim dsRef As DataSet
                        rStrMessage = ""
                        RsDataPackDetl = New DataSet
                        RsDataAllocDetl = New DataSet
                        dsRef = New DataSet
                        ' A transfer is posted with document type "INST" and sub-type "ST". The
                        ' three DataSets are passed empty.
                        objWsPackHeader.CONST_DOCTYPE_TRANSFERINVOICE = "INST"
                        objWsPackHeader.CONST_SUBDOCTYPE_TRANSFERINVOICE = "ST"
                        rStrMessage = objWsPackList.InsertData(objWsPackHeader, objWsLoginData, RsDataPackDetl, RsDataAllocDetl, dsRef, gstrCurrency, gstrExchangeRate)
                        ' InsertData reports failure through its returned text. A message starting
                        ' with "ERR" is shown as critical, and any other message is shown as
                        ' information.
                        If Mid(rStrMessage, 1, 3) = "ERR" Then
                            MsgBox(rStrMessage, MsgBoxStyle.Critical, "Error Message")
                        Else
                            MsgBox(rStrMessage, MsgBoxStyle.Information, "Message")
                        End If
                    End If
                    ' Runs whichever document path was taken. It clears the screen, then re-runs
                    ' the tab handler so the lists reload without the processed pack list.
                    ClearScreen()
                    sstab_SelectedIndexChanged(sender, e)
                    CmdInvoice.Enabled = False
                    objFrmBilling = Nothing
            End Select
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-table, one-row DataSet named "InvoiceHeader" from the current selections. It
    ''' then hands it to CreateInvoiceFile to be written as Invoice.xml. The caller runs this only
    ''' for "INV".
    ''' </summary>
    Private Function FillInvoiceHeader()
        Try
            Dim MydsData As New DataSet
            Dim MydataRow As DataRow
            Dim myDataTable As DataTable
            myDataTable = MydsData.Tables.Add("InvoiceHeader")
            myDataTable.Columns.Add("StrPklCustID", System.Type.GetType("System.String"))
            ' Each column gets a default of "" (or 0 for TotalAmt), so a field left unset still
            ' holds a value and is not DBNull.
            myDataTable.Columns("StrPklCustID").DefaultValue = ""
            myDataTable.Columns.Add("StrPklID", System.Type.GetType("System.String"))
            myDataTable.Columns("StrPklID").DefaultValue = ""
            myDataTable.Columns.Add("StrPklCustBillBase", System.Type.GetType("System.String"))
            myDataTable.Columns("StrPklCustBillBase").DefaultValue = ""
            myDataTable.Columns.Add("strPklCustName", System.Type.GetType("System.String"))
            myDataTable.Columns("strPklCustName").DefaultValue = ""
            myDataTable.Columns.Add("StrPklLOBID", System.Type.GetType("System.String"))
            myDataTable.Columns("StrPklLOBID").DefaultValue = ""
            myDataTable.Columns.Add("CONST_DOCTYPE_SALESINVOICE", System.Type.GetType("System.String"))
            myDataTable.Columns("CONST_DOCTYPE_SALESINVOICE").DefaultValue = ""
            myDataTable.Columns.Add("TRANSTYPE", System.Type.GetType("System.String"))
            myDataTable.Columns("TRANSTYPE").DefaultValue = ""
            myDataTable.Columns.Add("SUBTRANSTYPE", System.Type.GetType("System.String"))
            myDataTable.Columns("SUBTRANSTYPE").DefaultValue = ""
            myDataTable.Columns.Add("TotalAmt", System.Type.GetType("System.Double"))
            myDataTable.Columns("TotalAmt").DefaultValue = 0
            myDataTable.Columns.Add("gstrLocState", System.Type.GetType("System.String"))
            myDataTable.Columns("gstrLocState").DefaultValue = ""
            MydataRow = MydsData.Tables(0).NewRow()

            MydataRow("StrPklCustID") = cmbPklCustcode.SelectedItem.col2
            MydataRow("StrPklID") = Me.CmbPklNo.SelectedItem.col3
            MydataRow("StrPklCustBillBase") = cmbPklCustcode.SelectedItem.col3
            MydataRow("strPklCustName") = cmbPklCustName.SelectedItem.col1
            MydataRow("StrPklLOBID") = Mid(Me.CmbPklNo.SelectedItem.col3, 9, 4)
            MydataRow("CONST_DOCTYPE_SALESINVOICE") = gstrDocType
            ' TRANSTYPE is written as the fixed "INV" rather than read from TranType, which
            ' matches the only branch that calls this method.
            MydataRow("TRANSTYPE") = "INV"
            If gstrSubTranType = "CM" Then
                MydataRow("SUBTRANSTYPE") = "CM"
            Else
                MydataRow("SUBTRANSTYPE") = "IN"
            End If

            MydataRow("TotalAmt") = Val(LblValue.Text)
            MydataRow("gstrLocState") = gStrLocState
            MydsData.Tables(0).Rows.Add(MydataRow)
            ' The file name is appended directly to gstrFilePath_IbisParameter, so that prefix
            ' must already end with a path separator.
            CreateInvoiceFile(MydsData, gstrFilePath_IbisParameter & "Invoice.xml")
        Catch ex As Exception
            ' The error is rethrown with this form's type name and the failing method's name.
            ' CmdInvoice_Click then shows it in a message box.
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Writes an XML document with an "Invoice" root element. Each row of the first table becomes a
    ''' child "Invoice" element, with one attribute per header column.
    ''' </summary>
    Public Sub CreateInvoiceFile(ByVal ds As DataSet, ByVal StrFilePath As String)
        Dim StrPklCustID As String, StrPklID As String, StrPklCustBillBase As String, strPklCustName As String, StrPklLOBID As String, CONST_DOCTYPE_SALESINVOICE As String
        Dim StrTRANSTYPE As String, StrSUBTRANSTYPE As String, StrTotalAmt As Double, StrgstrLocState As String
        Dim dtrData As DataRow
        Try
            ' XmlTextWriter creates the file at this path, replacing any existing file with the
            ' same name. It writes the text as UTF-8.
            Dim write As New System.Xml.XmlTextWriter(StrFilePath, System.Text.Encoding.UTF8)
            ' The True argument marks the XML declaration as standalone.
            write.WriteStartDocument(True)
            write.WriteStartElement("Invoice")
            For Each dtrData In ds.Tables(0).Rows
                ' A DBNull field is written as the literal text "NULL" rather than left out. Rows
                ' built by FillInvoiceHeader have defaults, so they do not hit this case.
                StrPklCustID = IIf(IsDBNull(dtrData.Item("StrPklCustID")), "NULL", dtrData.Item("StrPklCustID"))
                StrPklID = IIf(IsDBNull(dtrData.Item("StrPklID")), "NULL", dtrData.Item("StrPklID"))
                StrPklCustBillBase = IIf(IsDBNull(dtrData.Item("StrPklCustBillBase")), "NULL", dtrData.Item("StrPklCustBillBase"))
                strPklCustName = IIf(IsDBNull(dtrData.Item("strPklCustName")), "NULL", dtrData.Item("strPklCustName"))
                StrPklLOBID = IIf(IsDBNull(dtrData.Item("StrPklLOBID")), "NULL", dtrData.Item("StrPklLOBID"))
                CONST_DOCTYPE_SALESINVOICE = IIf(IsDBNull(dtrData.Item("CONST_DOCTYPE_SALESINVOICE")), "NULL", dtrData.Item("CONST_DOCTYPE_SALESINVOICE"))
                StrTRANSTYPE = IIf(IsDBNull(dtrData.Item("TRANSTYPE")), "NULL", dtrData.Item("TRANSTYPE"))
                StrSUBTRANSTYPE = IIf(IsDBNull(dtrData.Item("SUBTRANSTYPE")), "NULL", dtrData.Item("SUBTRANSTYPE"))
                StrTotalAmt = IIf(IsDBNull(dtrData.Item("TotalAmt")), "NULL", dtrData.Item("TotalAmt"))
                StrgstrLocState = IIf(IsDBNull(dtrData.Item("gstrLocState")), "NULL", dtrData.Item("gstrLocState"))
                write.WriteStartElement("Invoice")
                write.WriteAttributeString("StrPklCustID", StrPklCustID)
                write.WriteAttributeString("StrPklID", StrPklID)
                write.WriteAttributeString("StrPklCustBillBase", StrPklCustBillBase)
                write.WriteAttributeString("strPklCustName", strPklCustName)
                write.WriteAttributeString("StrPklLOBID", StrPklLOBID)
                write.WriteAttributeString("CONST_DOCTYPE_SALESINVOICE", CONST_DOCTYPE_SALESINVOICE)
                write.WriteAttributeString("TRANSTYPE", StrTRANSTYPE)
                write.WriteAttributeString("SUBTRANSTYPE", StrSUBTRANSTYPE)
                ' The Double amount is converted to text by Visual Basic's implicit conversion
                ' before it is written as an attribute.
                write.WriteAttributeString("TotalAmt", StrTotalAmt)
                write.WriteAttributeString("gstrLocState", StrgstrLocState)
                write.WriteEndElement()
            Next
            ' Closes the root element after the loop. An empty table still produces a valid
            ' document with an empty root.
            write.WriteEndElement()
            write.WriteEndDocument()
            write.Flush()
            write.Close()
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the pack list discards the loaded rows. The view button is enabled only when the
    ''' selected item has a non-empty col1.
    ''' </summary>
    Private Sub CmbPklNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPklNo.SelectedIndexChanged
        Me.flxPendingOrders.Rows = 1
        If CmbPklNo.SelectedItem IsNot Nothing Then
            If Not (CmbPklNo.SelectedItem.col1 = "") Then
                Me.CmdViewPkl.Enabled = True
            Else
                Me.CmdViewPkl.Enabled = False
            End If
        Else
            Me.CmdViewPkl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Does the same check as the selection handler. It also resets the total to "0.00", so a total
    ''' from an earlier pack list is not carried into TotalAmt.
    ''' </summary>
    Private Sub CmbPklNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPklNo.Validated
        If CmbPklNo.SelectedItem IsNot Nothing Then
            If Not (CmbPklNo.SelectedItem.col1 = "") Then
                Me.CmdViewPkl.Enabled = True
            Else
                Me.CmdViewPkl.Enabled = False
            End If
        Else
            Me.CmdViewPkl.Enabled = False
        End If
        Me.flxPendingOrders.Rows = 1
        Me.LblValue.Text = "0.00"


    End Sub

    ''' <summary>
    ''' Reverses the selected pack list through ReversePkList, using the id held in col3. It is
    ''' guarded by the same loaded-grid and date checks as invoicing.
    ''' </summary>
    Private Sub CmdCancelPkL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelPkL.Click
        Try
            If flxPendingOrders.Rows <= 1 Then
                Exit Sub
            End If
            Dim strPackDate As String = flxPendingOrders.TextMatrix(1, 2)
            If Not ValidateLastTransactDate(strPackDate) Then
                Exit Sub
            End If
            Dim varChoice As MsgBoxResult = MsgBox("Reverse Pack List", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Message")
            Select Case varChoice
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Cursor = Cursors.AppStarting
                    Dim objWsPackList As New BusServices.bsPackList
                    Dim objWsPCData As New BusServices.WsPackList.fnaPackList
                    Dim objWsLoginData As New BusServices.WsPackList.fnaLoginData
                    With objWsPCData
                        .TRANSTYPE = TranType
                        .SUBTRANSTYPE = gstrSubTranType
                    End With
                    With objWsLoginData
                        .CompCode = gStrCompCode
                        .LOB = gStrLOBCode
                        .LocCode = gStrLocCode
                        .LogDate = gStrLoginDate
                        .LogYear = gStrLOBYear
                        .UserId = gstrUserId
                    End With
                    ' A False result means the error text comes back in objWsPCData.ErrorMessage
                    ' rather than as an exception.
                    If objWsPackList.ReversePkList(Me.CmbPklNo.SelectedItem.col3, objWsPCData, objWsLoginData) = True Then
                        MsgBox("PackList Reversed", MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox(objWsPCData.ErrorMessage, MsgBoxStyle.Critical, "Error Message")
                    End If
                    ' The screen is cleared and the button disabled whether the reversal succeeded
                    ' or not.
                    Call ClearScreen()
                    Me.CmdCancelPkL.Enabled = False
                    Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A new customer clears the pending grid and the total, because invoicing reads row 1 of that
    ''' grid and this label.
    ''' </summary>
    Private Sub cmbPklCustName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPklCustName.Validated

        flxPendingOrders.Rows = 1
        LblValue.Text = "0.00"

    End Sub

    ''' <summary>
    ''' Enables the order view only for a selected item with a non-empty col1. It empties the order
    ''' grid down to its header row and hides the edit box, so no box is left over a row that has
    ''' gone.
    ''' </summary>
    Private Sub CmbOrderNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbOrderNo.Validated
        If CmbOrderNo.SelectedItem IsNot Nothing Then
            If Not (CmbOrderNo.SelectedItem.col1 = "") Then
                Me.cmdViewOrder.Enabled = True
            Else
                Me.cmdViewOrder.Enabled = False
            End If
        Else
            Me.cmdViewOrder.Enabled = False
        End If
        Me.flxOrd.Rows = 1
        Me.TxtValue.Visible = False
    End Sub

    ''' <summary>
    ''' Places TxtValue over column 23 of the clicked order row for editing, but only when column 5
    ''' of that row has text. Whether the box is then shown depends on the allocation-edit flag or
    ''' an "STN" transaction, checked even when column 5 is blank.
    ''' </summary>
    Private Sub flxOrd_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        If flxOrd.Row > 0 Then
            If Trim(flxOrd.TextMatrix(flxOrd.Row, 5)) <> "" Then
                SetControl(TxtValue, flxOrd.Row, 23, flxOrd)
                TxtValue.Focus()
                blnEnter_Cell = True
            End If
            ' With editing not allowed for "INV", the box is hidden even if it was just positioned
            ' and given focus.
            If UCase(gblnAllowAllocationEdit) = "TRUE" Or TranType = "STN" Then
                TxtValue.Visible = True
            Else
                TxtValue.Visible = False
            End If
        End If

    End Sub


End Class
