Imports CALDEMEX

''' <summary>Notes that saved wrong or nothing (issues 38 and 41): interest, price overcharge, claim settlement, a return's credit note.</summary>
<Collection("UI")>
Public Class Crde2Tests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    <Fact>
    Public Sub InterestNotesOfTwoInvoicesKeepTheirOwnInvoiceLines()
        LoginAtDepot()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 82)
        Exec("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_DAYS, OVERDUE_INTEREST) VALUES ('CRC01', 'L01', 'PNDP', 'C01', 30, 18)")
        Dim frm As FrmCRDE = CrdeTests.OpenCrde("D000004", False, "mnuDNI", "Debit Note(Interest)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Dim dtLogin As Date = BusServices.bsBilling.LoginDate(gStrLoginDate)
        frm.dtpFromDate.Value = dtLogin.AddDays(-60)
        frm.dtpFromDate.Checked = True
        frm.dtpRgadate.Value = dtLogin
        frm.dtpRgadate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.True(frm.flxCNDN.get_TextMatrix(2, 3) = "PNDP/IN/000082", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        CrdeTests.PickLine(frm, 1)
        CrdeTests.PickLine(frm, 2)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT H.MAIN_ID, X.INV_ID FROM SndCNDN H JOIN SndCNDNDetail X ON X.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'CRC01' ORDER BY H.DOC_ID")
        Assert.True(dr.Count = 2, dr.Count & ": " & String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("PNDP/IN/000081", dr(0)("INV_ID"))
        Assert.Equal("PNDP/IN/000082", dr(1)("INV_ID"))
        Assert.Equal(dr(0)("MAIN_ID"), dr(0)("INV_ID"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceOverchargeStoresThePriceDifferencesTheGridShows()
        LoginAtDepot()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 82, 43)
        Dim frm As FrmCRDE = CrdeTests.PriceNote("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)", "37")
        Dim tmr As Timer = CrdeTests.OkBillingWhenShown()
        CrdeTests.PickLine(frm, 2)
        tmr.Stop()
        Assert.True(frm.flxCNDN.get_TextMatrix(2, 26) = "6", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("3", frm.flxCNDN.get_TextMatrix(1, 26))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT X.INV_ID, X.PRICE_DIFF FROM SndCNDNDetail X JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID WHERE H.ACC_ID = 'CRC01' ORDER BY X.INV_ID")
        Assert.True(dr.Count = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(3.0, CDbl(dr(0)("PRICE_DIFF")))
        Assert.Equal(6.0, CDbl(dr(1)("PRICE_DIFF")))
        frm.Close()
    End Sub

End Class
