' Exercises the purchase return form, the OS-VAT commission form and barcode decoding, each test
' working from the rows it seeds itself. SeedGrn and SeedAgentInvoice insert the documents the
' forms need. OpenPurchaseReturn and OpenOSVat set the menu item and caption before showing the
' form. The remaining helpers press the controls in the order a user would: Add, header fields,
' then the grid line. Saves that open FrmBilling get a handler registered first. Results are
' checked both in the tables written (SndRGA, SndRGADetail, SndCommissionOSVAT and its details)
' and by reopening the entry through Find.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Purchase returns and their requests, payments and OS VAT, and barcodes.</summary>
<Collection("UI")>
Public Class PurchaseReturnOsVatAndBarcodeTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so NewDatabase runs before each
    ''' one. The "UI" collection keeps these tests from running in parallel with others in that
    ''' collection.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A goods receipt at the depot from the seeded supplier: 20 of PARACETAMOL batch PB001 at 30, taken into stock.</summary>
    Private Shared Sub SeedGrn(ByVal strNo As String)
        ' The document id joins location, type and number, so "901" gives "PNDP/PGRN/901", the
        ' value later expected in the return line's MAIN_ID; strNo must be numeric because DOC_NO
        ' takes CInt(strNo).
        Dim strId As String = "PNDP/PGRN/" & strNo
        ' DOC_AMT 600 is the line's 20 received at rate 30.
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES (?, 'C01', 'PNDP', 'L01', 'PGRN', 'GR', ?, ?, ?, 'S0001', 600, 'A')", strId, CInt(strNo), strNo, #4/2/2026#)
        BusServices.Db.Execute("INSERT INTO SndFGRN (DOC_ID, COM_ID, LOC_ID, LOB_ID, TRF_MODE, ACC_ID, REF_NO) VALUES (?, 'C01', 'PNDP', 'L01', 'P', 'S0001', 'SUPINV-1')", strId)
        ' FREE_QTY starts at 0; a test that needs free goods raises it afterwards, as the
        ' loaded-twice test does.
        BusServices.Db.Execute("INSERT INTO SndFGRNDetail (DOC_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, PROD_ID, BATCH_ID, IN_QTY, REF_QTY, FREE_QTY, NRP, MRP, UED, RATE, UCP) VALUES (?, 1, 'C01', 'PNDP', 'L01', 'P00001', 'PB001', 20, 20, 0, 40, 50, 45, 30, 'N')", strId)
        ' Raising the batch by the 20 received is what makes the later stock checks work out: 15
        ' after a return of 5, and still 20 after a return request.
        BusServices.Db.Execute("UPDATE SndBatch SET QTY = QTY + 20 WHERE LOC_ID = 'PNDP' AND PROD_ID = 'P00001' AND BATCH_ID = 'PB001'")
    End Sub

    ''' <summary>
    ''' The request variant differs in menu item, caption and gblnPurchaseRequest. All three are set
    ''' before Show, which raises the form's Load event, so they are in place when it runs.
    ''' </summary>
    Private Shared Function OpenPurchaseReturn(ByVal blnRequest As Boolean) As FrmPurchaseReturn
        Dim frm As New FrmPurchaseReturn
        If blnRequest Then
            frm.strMnuItem = "MnuPurchaseReturnNew"
            frm.Text = "Purchase Returns Request"
            frm.gblnPurchaseRequest = True
        Else
            frm.strMnuItem = "MnuPurchaseReturn"
            frm.Text = "Purchase Returns"
        End If
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Opens the form (blnRequest: the request menu's), presses Add and enters the seeded supplier and the supplier's LR number, dated.</summary>
    Private Shared Function AddReturnWithLr(ByVal blnRequest As Boolean, ByVal strLrNo As String) As FrmPurchaseReturn
        Dim frm As FrmPurchaseReturn = OpenPurchaseReturn(blnRequest)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.CmbCustName, "MEDILINK PHARMA SUPPLIERS")
        frm.txtLRNo.Text = strLrNo
        ' Ticking the picker's check box marks the LR date as entered; its value is left at the
        ' picker's default.
        frm.DtpLRDate.Checked = True
        Return frm
    End Function

    ''' <summary>Enters one line against the receipt: product, batch, the receipt (after View), the quantity and the reason, then Enter.</summary>
    Private Shared Sub EnterLine(ByVal frm As FrmPurchaseReturn, ByVal strGrnNo As String, ByVal intQty As Integer, ByVal strReason As String)
        ' Row 1, column 5 is made the grid's current cell before the product is picked, so the
        ' line is entered on the first row.
        frm.FgDet.Row = 1
        frm.FgDet.Col = 5
        Ui.Pick(frm.cmbProduct, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbBatch, "PB001")
        frm.CmdView.PerformClick()
        Ui.Pick(frm.CmbGRN, strGrnNo)
        ' The Validated event is raised directly because no focus change happens here; the same
        ' holds for the quantity box below.
        Raise(frm.CmbGRN, "OnValidated", EventArgs.Empty)
        frm.TxtRetQty.Text = CStr(intQty)
        Raise(frm.TxtRetQty, "OnValidated", EventArgs.Empty)
        Ui.Pick(frm.cmbReason, strReason)
        ' Enter on the reason box is the key that finishes the line.
        Raise(frm.cmbReason, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub PurchaseReturn_AgainstGrn_PostsReturnDebitNoteAndStock()
        SeedGrn("901")
        LoginAtDepot()
        Dim frm As FrmPurchaseReturn = OpenPurchaseReturn(False)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.CmbCustName, "MEDILINK PHARMA SUPPLIERS")
        frm.txtRefNo.Text = "PR-REF-1"
        frm.txtLRNo.Text = "LR-55"
        frm.DtpLRDate.Checked = True
        frm.txtTransporter.Text = "SWIFT CARRIERS"
        EnterLine(frm, "901", 5, "DAMAGED IN TRANSIT")
        ' The value is 5 returned × rate 30 = 150; only the part before the decimal point is
        ' compared, so the number of decimals shown does not matter.
        Assert.Equal("150", frm.txtPurchaseReturnValue.Text.Split("."c)(0))
        ' The handler is registered before Save so it is ready when the save opens the billing
        ' dialog.
        WhenShown(Of FrmBilling)(Sub(b) b.CmdOK.PerformClick())
        frm.CmdSave.PerformClick()
        Ui.Pump()

        Assert.True(Rows("SELECT * FROM SndRGA WHERE DOC_TYPE = 'RGAP'").Count = 1, String.Join(" | ", Ui.Messages))
        Dim drRet As DataRow = Rows("SELECT * FROM SndRGA WHERE DOC_TYPE = 'RGAP' AND LOC_ID = 'PNDP'")(0)
        Assert.Equal("S0001", drRet("ACC_ID"))
        Assert.Equal("PR-REF-1", drRet("REF_NO"))
        Assert.Equal("LR-55", drRet("CUST_LR_NO"))
        Assert.Equal("SWIFT CARRIERS", drRet("TRANSPORTER_NAME"))
        ' The line links back to the receipt through MAIN_ID. R000005 is the id the seed data
        ' gives the reason picked.
        Dim drLine As DataRow = Rows("SELECT * FROM SndRGADetail WHERE DOC_ID = ?", drRet("DOC_ID"))(0)
        Assert.Equal(5.0, CDbl(drLine("QTY")))
        Assert.Equal("PNDP/PGRN/901", drLine("MAIN_ID"))
        Assert.Equal("R000005", drLine("REASON_ID"))
        ' CN_DOC_ID on the return header points at the document written with it, a DBNT.
        Dim drDn As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_ID = ?", drRet("CN_DOC_ID"))(0)
        Assert.Equal("DBNT", drDn("DOC_TYPE"))
        ' 20 received less the 5 returned leaves 15 in the batch.
        Assert.Equal(15.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))

        ' Find lists it; the next return against the same receipt sees the 5 already returned.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        ' In the Find list, column 1 holds the supplier and column 8 the LR number.
        Assert.Equal("MEDILINK PHARMA SUPPLIERS", frm.FlxList.get_TextMatrix(1, 1))
        Assert.Equal("LR-55", frm.FlxList.get_TextMatrix(1, 8))
        ' The business service is called directly with company, location, receipt, product and
        ' batch; its PurRetDetails Qty of 5 is the quantity already returned against that receipt.
        Dim ds As DataSet = New BusServices.bsPurchaseReturn().OpenGRNData("C01", "PNDP", "PNDP/PGRN/901", "P00001", "PB001")
        Assert.Equal(5.0, CDbl(ds.Tables("PurRetDetails").Rows(0)("Qty")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PurchaseReturn_GrnLoadedTwice_SavesTheReceivedQuantityLessPaidReturns()
        ' 20 received with 4 free; an earlier return took back 5 and 2 free.
        SeedGrn("906")
        ' The receipt line gets 4 free, and the seeded earlier return (QTY 5, FQTY 2) points at
        ' this receipt through MAIN_ID.
        BusServices.Db.Execute("UPDATE SndFGRNDetail SET FREE_QTY = 4 WHERE DOC_ID = 'PNDP/PGRN/906'")
        BusServices.Db.Execute("INSERT INTO SndRGA (DOC_ID, COM_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE) VALUES ('PNDP/RGAP/1', 'C01', 'PNDP', 'RGAP', 'PR')")
        BusServices.Db.Execute("INSERT INTO SndRGADetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, MAIN_ID, QTY, FQTY) VALUES ('PNDP/RGAP/1', 1, 'P00001', 'PB001', 'PNDP/PGRN/906', 5, 2)")
        LoginAtDepot()
        Dim frm As FrmPurchaseReturn = AddReturnWithLr(False, "LR-57")
        frm.FgDet.Row = 1
        frm.FgDet.Col = 5
        Ui.Pick(frm.cmbProduct, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbBatch, "PB001")
        frm.CmdView.PerformClick()
        Ui.Pick(frm.CmbGRN, "906")
        ' Focus leaves the receipt box twice: the receipt is loaded again.
        Raise(frm.CmbGRN, "OnValidated", EventArgs.Empty)
        ' Loading the receipt a second time must not change the result: INV_QTY must still be 20
        ' received less 5 paid returned = 15, with neither free quantity taken in.
        Raise(frm.CmbGRN, "OnValidated", EventArgs.Empty)
        frm.TxtRetQty.Text = "5"
        Raise(frm.TxtRetQty, "OnValidated", EventArgs.Empty)
        Ui.Pick(frm.cmbReason, "DAMAGED IN TRANSIT")
        Raise(frm.cmbReason, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
        WhenShown(Of FrmBilling)(Sub(b) b.CmdOK.PerformClick())
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The seeded earlier return is excluded by its DOC_ID, so only the line this save wrote is
        ' counted.
        Dim drLine As DataRowCollection = Rows("SELECT INV_QTY FROM SndRGADetail WHERE DOC_ID <> 'PNDP/RGAP/1'")
        Assert.True(drLine.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(15.0, CDbl(drLine(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PurchaseReturn_BlankLrNo_ShowsMessageAndSavesNothing()
        SeedGrn("902")
        LoginAtDepot()
        Dim frm As FrmPurchaseReturn = OpenPurchaseReturn(False)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.CmbCustName, "MEDILINK PHARMA SUPPLIERS")
        ' No LR number is ever entered and no billing handler is registered, since the save must
        ' stop at the LR check before writing anything.
        EnterLine(frm, "902", 5, "DAMAGED IN TRANSIT")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Enter Supplier's LR No. .", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE DOC_TYPE = 'RGAP'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PurchaseReturn_MoreThanReceived_IsRefusedOnTheLine()
        SeedGrn("903")
        LoginAtDepot()
        Dim frm As FrmPurchaseReturn = OpenPurchaseReturn(False)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.CmbCustName, "MEDILINK PHARMA SUPPLIERS")
        ' 25 is more than the 20 received on receipt 903, so the form refuses the quantity while
        ' the line is entered, before any save.
        EnterLine(frm, "903", 25, "DAMAGED IN TRANSIT")
        Assert.Contains("Invoice Qty Cannot Be Greater Than Returned Qty.", Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PurchaseReturnRequest_IsPendingAndLeavesStock()
        SeedGrn("904")
        LoginAtDepot()
        Dim frm As FrmPurchaseReturn = AddReturnWithLr(True, "LR-77")
        EnterLine(frm, "904", 4, "DAMAGED IN TRANSIT")
        WhenShown(Of FrmBilling)(Sub(b) b.CmdOK.PerformClick())
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A request is stored as an RGAP with sub type PQ and approval status N. The batch stays
        ' at the 20 received, and the Find list's column 18 shows it as Pending.
        Dim drRet As DataRow = Rows("SELECT * FROM SndRGA WHERE DOC_TYPE = 'RGAP' AND DOC_SUB_TYPE = 'PQ'")(0)
        Assert.Equal("N", drRet("APPROVAL_STATUS"))
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal("Pending", frm.FlxList.get_TextMatrix(1, 18))
        frm.Close()
    End Sub

    ''' <summary>An agent (a customer account) with one invoice of 1000 + 12% tax on the login date.</summary>
    Private Shared Function SeedAgentInvoice(ByVal strAcc As String, ByVal strName As String, ByVal strInvNo As String) As Date
        ' The invoice is dated on the login date, and that date is returned so AddOSVatInvoice can
        ' enter the same date on the form.
        Dim dtInv As Date = CDate(ModGlobal.gStrLoginDate)
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, STATE_ID, ACTIVE) VALUES (?, 'C01', 'HDOF', 'L01', ?, ?, 'D', 'MH', 'Y')", strAcc, strAcc, strName)
        ' DOC_AMT 1120 is the line amount 1000 plus 12 % tax of 120.
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES (?, 'C01', 'HDOF', 'L01', 'IN', 'IN', ?, ?, ?, ?, 1120, 'A')", "HDOF/IN/" & strInvNo, CInt(strInvNo), strInvNo, dtInv, strAcc)
        ' The line is 10 × 100 = 1000 at TAX_PER 12, which is where the VAT_AMOUNT of 120 checked
        ' in the grid comes from.
        BusServices.Db.Execute("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, DISC_PER, TAX_PER, AMOUNT) VALUES (?, 1, 'P00001', 'B1', 10, 0, 100, 0, 12, 1000)", "HDOF/IN/" & strInvNo)
        Return dtInv
    End Function

    Private Shared Function OpenOSVat() As FrmOSVat
        Dim frm As New FrmOSVat
        frm.strMnuItem = "mnuOSVAT"
        frm.Text = "OS-VAT with Held"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Adds the agent's invoice to a new OS-VAT entry.</summary>
    Private Shared Sub AddOSVatInvoice(ByVal frm As FrmOSVat, ByVal strAcc As String, ByVal strInvNo As String, ByVal dtInv As Date)
        frm.CmdAdd.PerformClick()
        ' The party is chosen by its account id, then Validated is raised so the form reacts as if
        ' the user had left the box.
        frm.cmbPartyName.SelectedValue = strAcc
        Raise(frm.cmbPartyName, "OnValidated", EventArgs.Empty)
        ' The invoice is identified by its user number ("7001"), not by DOC_ID, together with the
        ' seeded date.
        frm.CMBINVOICE.Text = strInvNo
        frm.dtInvoiceDate.Value = dtInv
        frm.cmdAddDetails.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub OSVat_HeldVatOnInvoice_IsSavedAndFound()
        Ui.Login()
        Dim dtInv As Date = SeedAgentInvoice("AG001", "ASHA AGENCIES", "7001")
        Dim frm As FrmOSVat = OpenOSVat()
        AddOSVatInvoice(frm, "AG001", "7001", dtInv)
        Assert.Equal(1, frm.dgrdOSVAT.Rows.Count)
        Assert.Equal(120.0, CDbl(frm.dgrdOSVAT.Rows(0).Cells("VAT_AMOUNT").Value))
        ' IS_VAT is set as the string "True" and is read back from SndCommissionOSVATDtls as that
        ' same string.
        frm.dgrdOSVAT.Rows(0).Cells("IS_VAT").Value = "True"
        frm.dgrdOSVAT.Rows(0).Cells("OSVAT_AMOUNT").Value = 120.0
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Contains("OS VAT Commission Saved Successfully.", Ui.Messages)
        ' Detail rows are reached through the header's COMMISSIONOSVAT_ID, filtered by the agent
        ' account.
        Dim dr As DataRow = Rows("SELECT D.* FROM SndCommissionOSVATDtls D JOIN SndCommissionOSVAT H ON H.COMMISSIONOSVAT_ID = D.COMMISSIONOSVAT_ID WHERE H.ACC_ID = 'AG001'")(0)
        Assert.Equal("HDOF/IN/7001", dr("DOC_ID"))
        Assert.Equal("True", dr("IS_VAT"))
        Assert.Equal(120.0, CDbl(dr("OSVAT_AMOUNT")))

        ' Find lists the saved entries for the selected party. The list row is made the current
        ' cell before the double click is raised, and the double click loads that entry back into
        ' dgrdOSVAT.
        frm.cmbPartyName.SelectedValue = "AG001"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal("ASHA AGENCIES", frm.dgrdOsVATDetails.Rows(0).Cells("ACC_NAME").Value)
        frm.dgrdOsVATDetails.CurrentCell = frm.dgrdOsVATDetails.Rows(0).Cells("ACC_NAME")
        Raise(frm.dgrdOsVATDetails, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.Equal("7001", frm.dgrdOSVAT.Rows(0).Cells("USER_DOC_NO").Value)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OSVat_NeitherVatNorOutstanding_ShowsMessageAndSavesNothing()
        Ui.Login()
        Dim dtInv As Date = SeedAgentInvoice("AG002", "BHARAT AGENCIES", "7002")
        Dim frm As FrmOSVat = OpenOSVat()
        AddOSVatInvoice(frm, "AG002", "7002", dtInv)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        ' Neither IS_VAT nor OSVAT_AMOUNT is set on the line, so the save stops with a message
        ' naming invoice 7002 and writes no header for AG002.
        Assert.Contains("Please Select Vat Or Outstanding on Invoice No :7002", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndCommissionOSVAT WHERE ACC_ID = 'AG002'").Count)
        frm.Close()
    End Sub

    ''' <summary>An entry added, saved, then opened from the list and edited: the save changes that entry and adds none.</summary>
    <Fact>
    Public Sub OSVat_EntryEditedAfterAnAdd_IsUpdatedNotAddedAgain()
        Ui.Login()
        Dim dtInv As Date = SeedAgentInvoice("AG003", "CHETAN AGENCIES", "7003")
        Dim frm As FrmOSVat = OpenOSVat()
        AddOSVatInvoice(frm, "AG003", "7003", dtInv)
        frm.dgrdOSVAT.Rows(0).Cells("IS_VAT").Value = "True"
        frm.dgrdOSVAT.Rows(0).Cells("OSVAT_AMOUNT").Value = 120.0
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        frm.CmdFind.PerformClick()
        Ui.Pump()
        frm.dgrdOsVATDetails.CurrentCell = frm.dgrdOsVATDetails.Rows(0).Cells("ACC_NAME")
        Raise(frm.dgrdOsVATDetails, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        ' After the entry is reopened from the list and Edit is pressed, the amount changes from
        ' 120 to 100. The checks that follow expect one header for AG003 and a detail amount of
        ' 100, not a second entry.
        frm.CmdEdit.PerformClick()
        frm.dgrdOSVAT.Rows(0).Cells("OSVAT_AMOUNT").Value = 100.0
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Equal(1, Rows("SELECT * FROM SndCommissionOSVAT WHERE ACC_ID = 'AG003'").Count)
        Assert.Equal(100.0, CDbl(Rows("SELECT OSVAT_AMOUNT FROM SndCommissionOSVATDtls")(0)("OSVAT_AMOUNT")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Barcode_BadOrRepeatedCodes_ShowTheFormsMessages()
        Ui.Login()
        Dim frm As New FrmBarcode
        frm.Show()
        Ui.Pump()
        ' The codes are separated by CRLF. The second is two characters shorter than the first,
        ' and the form names it in its format message.
        frm.txtBarcode.Text = "AP1C6B0012" & vbCrLf & "AP1C6B00"
        frm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("Invalid Batch Format AP1C6B00 Has been Entered", Ui.Messages)
        ' The same valid code twice gives the repeated-batch message instead.
        frm.txtBarcode.Text = "AP1C6B0012" & vbCrLf & "AP1C6B0012"
        frm.cmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("The Batch AP1C6B0012 Has been selected more than once", Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Barcode_CodeParts_AreDecodedByBrandProductAndMasks()
        ' Brand code A maps to brand M01 under L01 and HDOF, and product P00001 gets barcode code
        ' P1 under that brand.
        BusServices.Db.Execute("INSERT INTO SndHoBrand (BRAND_CODE, COM_ID, BRAND_ID, BRAND_NAME, LOB_ID, LOC_ID) VALUES ('A', 'C01', 'M01', 'ACME', 'L01', 'HDOF')")
        BusServices.Db.Execute("UPDATE SndHoProduct SET MFG_ID = 'M01', BARCODE_CODE = 'P1' WHERE PROD_ID = 'P00001'")
        Dim objGrn As New BusServices.bsPurchaseGrn
        Dim objLoc As Object = objGrn.Openloc("A", "C01")
        ' Openloc returns the brand's id, line of business and location as a string array.
        Assert.Equal(New String() {"M01", "L01", "HDOF"}, CType(objLoc, String()))
        ' With brand M01 and product code P1, the product lookup for the full code finds P00001.
        Dim ds As DataSet = objGrn.Open_Products_Barcode("%", "M01", "F", "Y", "Y", "L01", "C01", "P1", "AP1C6B0012")
        Assert.Equal("P00001", ds.Tables("PurchaseGRN").Rows(0)("PROD_ID"))
        ' Month letter C maps to "03" and year digit 6 maps to "2026"; an unknown letter such as Z
        ' gives an empty string.
        Assert.Equal("03", objGrn.OpenMonthMask("C"))
        Assert.Equal("2026", objGrn.OpenYearMask("6"))
        Assert.Equal("", objGrn.OpenMonthMask("Z"))
        ' For brand code Q, which has no brand row, Openloc still returns an array, with a single
        ' element.
        Assert.Single(CType(objGrn.Openloc("Q", "C01"), String()))
    End Sub

End Class
