Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Packs the session globals into one string of "Name = value" pairs, and puts the same
    ''' separator string after every pair, so the string also ends with it. The keys and their order
    ''' are fixed, and the last key keeps its gstr prefix. Values go in exactly as they are, without
    ''' escaping, so a value that contains the separator splits into extra pairs for whatever parses
    ''' this string. An empty global still yields its key, for example "LOBID = " followed by the
    ''' separator.
    ''' </summary>
    Function BuildCommandLine() As String
        Dim strValues As String
        strValues = "CompanyID = " & gStrCompCode & "/*^"
        strValues = strValues & "Mandatory = " & gstrMandatory & "/*^"
        strValues = strValues & "LocationID = " & gStrLocCode & "/*^"
        strValues = strValues & "LOBID = " & gStrLOBCode & "/*^"
        strValues = strValues & "LocationName = " & gstrLocationName & "/*^"
        strValues = strValues & "LOBName = " & gstrLOBName & "/*^"
        strValues = strValues & "LoginDate = " & gStrLoginDate & "/*^"
        strValues = strValues & "UserName = " & gstrUserId & "/*^"
        strValues = strValues & "CompanyName = " & gstrISCompanyName & "/*^"
        strValues = strValues & "CompAddress1 = " & gstrCompAddress1 & "/*^"
        strValues = strValues & "CompAddress2 = " & gstrCompAddress2 & "/*^"
        strValues = strValues & "ReportFolderPath = " & gstrReportsFolderPath & "/*^"
        strValues = strValues & "ReportCaption = " & gstrReportCaption & "/*^"
        strValues = strValues & "gstrReportDSNName = " & gstrReportDSNName & "/*^"

        Return strValues
    End Function
    'Reports
    Private Sub mnuReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReports.Click
        ' Decides at click time how reports open, using the gstrReportApplicationType parameter
        ' read from IbisParameters.xml for the current company, LOB and location. "OFFLINE" runs
        ' the external program at mstrReportExePath and "ONLINE" shows the in-process report
        ' screen. Any other value, including an empty one, opens nothing.
        Try
            Dim Ows As BusServices.bsMiscelleanous
            Ows = New BusServices.bsMiscelleanous
            Dim mstrReportApplicationType As String = Ows.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrReportApplicationType", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            If mstrReportApplicationType = "OFFLINE" Then
                ' An unset path stops here with a message, before ShowEXE is reached.
                If (mstrReportExePath = "") Then

                    MsgBox("Report Exe Path not Set.", vbInformation, "Message")
                    Exit Sub
                End If
                ShowEXE(mstrReportExePath)
            ElseIf mstrReportApplicationType = "ONLINE" Then
                ' FrmReports is used through its default instance rather than a new object, so the
                ' module name and MDI parent are set again on that shared instance each time
                ' before it is shown.
                FrmReports.mstrModuleName = "SND"
                FrmReports.MdiParent = Me
                FrmReports.Show()
            End If
            ' Runs for every handled report type, so the layout panel behind the MDI children is
            ' pushed back even when nothing was opened.
            TableLayoutPanel1.SendToBack()

            Ows = Nothing
        Catch ex As Exception
            ' Only an exception whose message names the report viewer assembly produces a prompt;
            ' any other exception ends the handler without a message.
            If ex.Message.Contains("Microsoft.ReportViewer.WinForms") Then
                MsgBox("To view reports, you need to install Microsoft Report Viewer " & vbCrLf & " Please download and install from the below mention path." & vbCrLf & " http://download.microsoft.com/download/3/a/e/3aeb7a63-ade6-48c2-9b6a-d3b6bed17fe9/ReportViewer.exe")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Every master-screen handler below follows this sequence: busy cursor, a fresh form instance
    ''' parented to this window, the menu item name passed through strMnuItem, a non-modal Show,
    ''' cursor reset, then disableMenus with the clicked item. Because Show returns at once, the
    ''' cursor goes back to normal as soon as the form appears, not when it closes.
    ''' </summary>
    Private Sub mnuCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomer.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmCustomer
        Obj = New FrmCustomer
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuCustomer"
        Obj.Text = "Customer Master"

        Obj.Show()
        Cursor = Cursors.Default
        ' The sender is cast to the classic MenuItem type, so this handler relies on being raised
        ' by a MenuItem; any other sender type raises InvalidCastException here.
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Same open sequence as the customer screen, applied to the transporter master.
    ''' </summary>
    Private Sub mnuTransporter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTransporter.Click
        Cursor = Cursors.AppStarting
        Dim obj As FrmTransporter
        obj = New FrmTransporter
        obj.MdiParent = Me
        obj.strMnuItem = "mnuTransporter"
        obj.Text = "Transporter Master"

        obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Blank and post-dated cheques share FrmBlankCheques. The two handlers differ only in
    ''' strChequeType ("B" here, "P" in the next handler), the caption and the menu item name.
    ''' </summary>
    Private Sub mnuBlankChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBlankChq.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBlankCheques

        Obj = New FrmBlankCheques
        Obj.MdiParent = Me
        Obj.strChequeType = "B"
        Obj.Text = "Blank Cheques Master"

        Obj.strMnuItem = "mnuBlankChq"
        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Post-dated variant of the cheque screen; it sets type "P" before Show, so the form has the
    ''' value when it loads.
    ''' </summary>
    Private Sub mnuPostDtChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPostDtChq.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBlankCheques

        Obj = New FrmBlankCheques
        Obj.MdiParent = Me
        Obj.strChequeType = "P"
        Obj.Text = "Post Dated Cheques Master"
        Obj.strMnuItem = "mnuPostDtChq"
        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub



    ''' <summary>
    ''' Runs the month close, or the year close when the close type says so, and then ends the whole
    ''' process. The checks run in this order: view right on mnuMonthClose, parameters from
    ''' IbisParameters.xml, login date equal to the period end, then the close type from the
    ''' business layer. Each failed check resets the cursor and returns without changing anything.
    ''' </summary>
    Private Sub mnuMonthClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMonthClose.Click
        Try
            Cursor = Cursors.AppStarting
            Dim strCloseMonth As String
            Dim VFlag As Boolean, AFlag As Boolean, DFlag As Boolean, PFlag As Boolean, CFlag As Boolean, EFlag As Boolean, PrFlag As Boolean
            Dim strTags As String
            Dim sMsg As String
            Dim ownsCm As BusServices.bsMonthClose
            Dim ownsMisc As BusServices.bsMiscelleanous
            Dim strIsLRReqdMnthCls As String
            Dim gstrMnthClsOrderCancellation As String
            Dim strMnthLastName As String
            strCloseMonth = ""

            ownsCm = New BusServices.bsMonthClose
            ownsMisc = New BusServices.bsMiscelleanous
            sMsg = ""
            Dim strxmlFile As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            ' Only VFlag is consulted afterwards; the other rights flags are passed in but not
            ' used in this handler.
            SetRightsAndlabels1("mnuMonthClose", Me, VFlag, AFlag, PrFlag, DFlag, PFlag, EFlag, CFlag)

            If VFlag = False Then
                MsgBox("You don't have rights to Close the Month." & "Please Contact HO", vbCritical, "Message")
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' CBool accepts parameter text such as "True" or "False". An empty or non-boolean
            ' value raises InvalidCastException, which the Catch below reports, so the close never
            ' starts.
            mblnAutoMonthClose = CBool(ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAutoMonthClose", strxmlFile, ""))
            strTags = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gStrTags_Company", strxmlFile, "")
            strIsLRReqdMnthCls = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrIsLRReqdMnthCls", strxmlFile, "")
            gstrMnthClsOrderCancellation = ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMonClOrderCancellation", strxmlFile, "")
            mblnAutoCustMonthClose = CBool(ownsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnAutoCustMonthClose", strxmlFile, ""))


            ' The dates are compared as strings, so both must have identical text. For example, a
            ' login date of the 30th against an up-to date of the 31st blocks the close.
            If gstrUpToDate <> gStrLoginDate Then
                MsgBox("For Month Close Login Date Should Be MonthEnd Date.", vbInformation + vbOKOnly, "Sales & Distribution")
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' The result selects the branch: "YEAR" asks for two confirmations, "MONTH" asks for
            ' one, and an empty result leads to the error message. strMnthLastName supplies the
            ' month shown in the monthly prompt.
            strCloseMonth = ownsCm.CheckForMonthYearClose(gStrLocCode, gStrCompCode, gStrLoginDate, gStrLOBCode, strMnthLastName)
            If strCloseMonth <> "" Then
                If strCloseMonth = "YEAR" Then
                    ' With automatic month close, the prompt says all divisions are closed;
                    ' otherwise it names only the current LOB.
                    If mblnAutoMonthClose Then
                        sMsg = "THIS PROCESS WILL CLOSE THE CURRENT MONTH AND ALSO THE CURRENT YEAR FOR ALL THE DIVISIONS. " & vbCrLf
                    Else
                        sMsg = "THIS PROCESS WILL CLOSE THE CURRENT MONTH AND ALSO THE CURRENT YEAR FOR " & gstrLOBName & ". " & vbCrLf
                    End If
                    sMsg = sMsg + "INITIALIZE THE NEXT FINANCIAL YEAR. (Y/N) ? "
                    ' vbOKOnly is zero, so the box shows only Yes and No. Answering No returns
                    ' before any close runs.
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Confirmation") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    sMsg = "CAUTION " & vbCrLf
                    sMsg = "CLICK YES IF :       YOU ARE SURE THAT ALL THE TRANSACTIONS IN ALL THE " & vbCr & _
                        Space(30) & " DIVISIONS FOR THE CURRENT YEAR ARE COMPLETED. " & vbCr & _
                        Space(30) & " (CLOSING OF YEAR CANNOT BE UNDONE. RECOMMENDED TO TAKE " & _
                        Space(38) & " BACKUP NOW.) " & vbCrLf & vbCrLf
                    sMsg = sMsg & "CLICK NO  IF :       NOT SURE ABOUT CLOSING." & vbCrLf & vbCrLf
                    ' The second, cautionary confirmation follows the first because a year close
                    ' cannot be undone. Answering No here still returns with nothing changed.
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Caution") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                ElseIf strCloseMonth = "MONTH" Then
                    If mblnAutoMonthClose Then
                        sMsg = "This process will close the current month " & strMnthLastName & " Acrosss all divisions" & vbCrLf
                    Else
                        sMsg = "This process will close the current month " & strMnthLastName & vbCrLf
                    End If
                    sMsg = sMsg + "And initialise next month. (Y/N) ? "
                    If MsgBox(sMsg, vbYesNo + vbOKOnly, "Sales & Distribution") = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                ' The automatic path clears strCloseMonth before calling UpdatedMonthClose. The
                ' per-LOB path instead passes it to NextMonthClose, along with the user, the LR
                ' setting and the order-cancellation setting read earlier.
                If mblnAutoMonthClose = True Then
                    strCloseMonth = ""
                    ownsCm.UpdatedMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strCloseMonth)
                Else
                    ownsCm.NextMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gstrUserId, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strIsLRReqdMnthCls, gstrMnthClsOrderCancellation, strCloseMonth)
                End If
            Else
                ' After this message the handler does not return: the customer close, if enabled,
                ' still runs, and the application still shuts down.
                MsgBox("Fatal Error : Cannot perform the Month Closing operation.", vbCritical, "Message")
            End If
            ' Runs after whichever close path was taken, and passes strCloseMonth as it stands at
            ' this point; the automatic path set it to empty.
            If mblnAutoCustMonthClose = True Then
                ownsCm.UpdatedCustomerMonthClose(gStrLocCode, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstFromDate, gstrUpToDate, strTags, strCloseMonth)
            End If
            ownsCm = Nothing
            ownsMisc = Nothing

            ' After the cursor reset, Login.xml is deleted and End stops the process at once. End
            ' skips form closing events, so other open screens get no chance to react. If an
            ' exception occurs earlier, the Catch keeps the application running and Login.xml
            ' stays in place.
            Cursor = Cursors.Default
            'Shutting-Down the Application as already informed.
            System.IO.File.Delete(gstrFilePath_IbisParameter & "Login.xml")
            End
        Catch ex As Exception
            ' Any failure, including a parameter conversion error or an error from the business
            ' layer, is shown here and the application stays open. This handler does nothing to
            ' reverse work that completed before the failure.
            MsgBox(ex.Message, vbCritical, "Error")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Stock transfer and invoice processing share FrmOrderProcess. TranType ("STN" or "INV") and
    ''' gstrSubTranType ("ST" or "IN") are set before Show, so the form has them when it loads.
    ''' </summary>
    Private Sub mnuOrderProcessSTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessSTN.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderProcess

        Obj = New FrmOrderProcess
        Obj.MdiParent = Me
        Obj.TranType = "STN"
        Obj.gstrSubTranType = "ST"
        Obj.strMnuItem = "mnuOrderProcessSTN"
        Obj.Text = "Order Process(Stock Transfer)"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Same form as the stock transfer handler, given the invoice pair "INV" and "IN".
    ''' </summary>
    Private Sub mnuOrderProcessINV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderProcessINV.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderProcess

        Obj = New FrmOrderProcess
        Obj.MdiParent = Me
        Obj.TranType = "INV"
        Obj.gstrSubTranType = "IN"
        Obj.strMnuItem = "mnuOrderProcessINV"
        Obj.Text = "Order Process(Invoice)"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    Private Sub mnuBatchHold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBatchHold.Click

    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to product analysis.
    ''' </summary>
    Private Sub mnuProdAnal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProdAnal.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProductAnalysis

        Obj = New FrmProductAnalysis
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProdAnal"
        Obj.Text = "Product Analysis Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to the product master.
    ''' </summary>
    Private Sub mnuProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProduct.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProductMaster

        Obj = New FrmProductMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProduct"
        Obj.Text = "Product Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Opens FrmProdInfo under the product tax caption and menu name.
    ''' </summary>
    Private Sub mnuProductTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductTax.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmProdInfo

        Obj = New FrmProdInfo
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductTax"
        Obj.Text = "Product Tax Details Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Opens batch prices; batch price editing below uses a different form, FrmRateEdit.
    ''' </summary>
    Private Sub mnuBatchPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchPrice.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBatchPrice

        Obj = New FrmBatchPrice
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBatchPrice"
        Obj.Text = "Batch Price"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to product mapping.
    ''' </summary>
    Private Sub mnuProductMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductMapping.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductMapping

        Obj = New frmProductMapping
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductMapping"
        Obj.Text = "Product Mapping Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' The product scheme menu opens frmBonusMaster; only the caption and menu name tie it to this
    ''' entry.
    ''' </summary>
    Private Sub mnuProductScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductScheme.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmBonusMaster

        Obj = New frmBonusMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductScheme"
        Obj.Text = "Product Scheme Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Opens FrmRateEdit with its own menu item name, separate from the batch price entry above.
    ''' </summary>
    Private Sub mnuBatchPriceEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchPriceEdit.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmRateEdit

        Obj = New FrmRateEdit
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBatchPriceEdit"
        Obj.Text = "Edit Batch Price Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Same sequence for the CST tax master, written without the blank-line spacing of its
    ''' neighbours.
    ''' </summary>
    Private Sub mnuProductCST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductCST.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductCST
        Obj = New frmProductCST
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductCST"
        Obj.Text = "Product Tax Master(CST)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)

    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to the bank book.
    ''' </summary>
    Private Sub mnuBankBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBankBook.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmBankBook

        Obj = New FrmBankBook
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuBankBook"
        Obj.Text = "Bank Book Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to suppliers.
    ''' </summary>
    Private Sub mnuSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupplier.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmSupplier

        Obj = New frmSupplier
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSupplier"
        Obj.Text = "Supplier Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to sales tax forms.
    ''' </summary>
    Private Sub mnuSalesTaxForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesTaxForm.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmSalesTaxMaster

        Obj = New frmSalesTaxMaster
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSalesTaxForm"
        Obj.Text = "Sales Tax Form Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to states.
    ''' </summary>
    Private Sub mnuState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuState.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmState

        Obj = New FrmState
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuState"
        Obj.Text = "States Master"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' FrmReasonMaster serves two menu entries, and FrmType selects between them: "REASON" here,
    ''' "RECEIV" in the receiver handler.
    ''' </summary>
    Private Sub mnuReasonMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReasonMaster.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmReasonMaster

        Obj = New FrmReasonMaster
        Obj.MdiParent = Me
        Obj.FrmType = "REASON"
        Obj.strMnuItem = "mnuReasonMaster"
        Obj.Text = "Reason Master"

        Obj.Show()


        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Special prices open frmRateInsti with the standard sequence.
    ''' </summary>
    Private Sub mnuSpecialPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpecialPrice.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmRateInsti

        Obj = New frmRateInsti
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuSpecialPrice"
        Obj.Text = "Special Price Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' frmMkthHierarchy serves both hierarchies. The only data difference is gstrstrAttributeId,
    ''' "M" here and "D" for the sales hierarchy, besides the caption and menu name.
    ''' </summary>
    Private Sub mnuFieldHeirarchy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFieldHeirarchy.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmMkthHierarchy

        Obj = New frmMkthHierarchy
        Obj.MdiParent = Me
        Obj.gstrstrAttributeId = "M"
        Obj.Text = "Field Hierarchy"
        Obj.strMnuItem = "mnuFieldHeirarchy"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Sales hierarchy variant of frmMkthHierarchy, with attribute "D".
    ''' </summary>
    Private Sub mnuSalesHeirarchy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSalesHeirarchy.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmMkthHierarchy

        Obj = New frmMkthHierarchy
        Obj.MdiParent = Me
        Obj.gstrstrAttributeId = "D"
        Obj.Text = "Sales Hierarchy"
        Obj.strMnuItem = "mnuSalesHeirarchy"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Receiver variant of FrmReasonMaster. No caption is assigned here, so the form keeps whatever
    ''' Text it sets for itself.
    ''' </summary>
    Private Sub mnuReceiverMst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReceiverMst.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmReasonMaster

        Obj = New FrmReasonMaster
        Obj.MdiParent = Me
        Obj.FrmType = "RECEIV"
        Obj.strMnuItem = "mnuReceiverMst"

        Obj.Show()

        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' FrmOrderApproval handles both approval screens, and mstrDocType selects between them: "SOIN"
    ''' for sales orders here, "RGAN" in the sales return handler.
    ''' </summary>
    Private Sub MnuOrderApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOrderApp.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderApproval
        Obj = New FrmOrderApproval
        Obj.MdiParent = Me
        Obj.mstrDocType = "SOIN"
        Obj.strMnuItem = "MnuOrderApp"
        Obj.Text = "Approval (Sales Order)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Sales return variant of the approval screen, with document type "RGAN".
    ''' </summary>
    Private Sub mnuRgaApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRgaApproval.Click
        Cursor = Cursors.AppStarting
        Dim Obj As FrmOrderApproval
        Obj = New FrmOrderApproval
        Obj.MdiParent = Me
        Obj.mstrDocType = "RGAN"
        Obj.strMnuItem = "mnuRgaApproval"
        Obj.Text = "Approval(Sales Return)"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to product octroi.
    ''' </summary>
    Private Sub mnuProductOctroi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductOctroi.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmProductOctroi
        Obj = New frmProductOctroi
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuProductOctroi"
        Obj.Text = "Product Octroi Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    ''' <summary>
    ''' Standard master-screen sequence, applied to the doctor master.
    ''' </summary>
    Private Sub mnuDoctor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoctor.Click
        Cursor = Cursors.AppStarting
        Dim Obj As frmDoctor
        Obj = New frmDoctor
        Obj.MdiParent = Me
        Obj.strMnuItem = "mnuDoctor"
        Obj.Text = "Doctor Master"
        Obj.Show()
        Cursor = Cursors.Default
        disableMenus(CType(sender, System.Windows.Forms.MenuItem), Me)
    End Sub

    Private Sub mnuTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Click

    End Sub
End Class
