Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form






    ''' <summary>
    ''' This is the credit note price-difference request for institutions. gblnCN True is paired
    ''' with the C-prefixed reason code C000017, and gblnCNDNRequest is set as well. All flags are
    ''' assigned before Show. This handler changes no cursor.
    ''' </summary>
    Private Sub mnuCNPDRequestInsti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPDRequestInsti.Click
        Dim frmCrde As New FrmCRDE_InstNew

        frmCrde.MdiParent = Me
        frmCrde.gstrCDReasonType = "C000017"
        frmCrde.gblnCN = True
        frmCrde.strMnuItem = "mnuCNPDRequestInsti"
        frmCrde.Text = "Credit Note(Price Difference Request Institution(NEW))"
        frmCrde.gblnCNDNRequest = True
        frmCrde.Show()

        Call disableMenus(sender, Me)
    End Sub

    ''' <summary>
    ''' This uses the same form class, reason code C000017 and gblnCN as the request handler above,
    ''' but it leaves gblnCNDNRequest unassigned and passes its own menu key and caption.
    ''' </summary>
    Private Sub mnuCNPriceDiffInsti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPriceDiffInsti.Click
        Dim FrmCRDENEW As New FrmCRDE_InstNew
        FrmCRDENEW.MdiParent = Me
        FrmCRDENEW.gstrCDReasonType = "C000017"
        FrmCRDENEW.gblnCN = True


        FrmCRDENEW.strMnuItem = "mnuCNPriceDiffInsti"
        FrmCRDENEW.Text = "Credit Note(Price Difference Institution(NEW))"


        FrmCRDENEW.gblnCN = True
        FrmCRDENEW.Show()
        Call disableMenus(sender, Me)
    End Sub




































End Class
