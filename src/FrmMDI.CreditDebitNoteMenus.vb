#Region "Imports"

Imports System.Data.SqlClient
Imports System.Xml
Imports System.Net.Mail
Imports System.Data


#End Region

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region "Private Functions"


#End Region

#Region "Menu Events"

    '(Post Dated Cheque)



    '(Blank Cheque)


    '(Proper Cheque) 


    'Demand Draft



    Private Sub mnuMiscellaneousC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNMiscellaneous.Click

        ' Miscellaneous notes open FrmCNDN, which also takes gstrSubTranType (CN or DN). The
        ' reason-specific notes below open FrmCRDE and do not pass that value.
        Dim frmCreditDebitNotes = New FrmCNDN
        frmCreditDebitNotes.MdiParent = Me
        ' C000001 is the same code the miscellaneous credit note request filter in
        ' CheckMenuVisible looks for.
        frmCreditDebitNotes.gstrCDReasonType = "C000001"
        frmCreditDebitNotes.gblnCN = True
        frmCreditDebitNotes.gstrSubTranType = "CN"
        frmCreditDebitNotes.strMnuItem = "mnuCNMiscellaneous"
        frmCreditDebitNotes.Text = "Credit Note(Miscelleanous With No Tax)"
        frmCreditDebitNotes.Show()

        disableMenus(sender, Me)

    End Sub



    Private Sub mnuCrRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNRGA.Click

        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        ' C000004 covers sales returns. CheckMenuVisible has no sub-type filter for this code; RGA
        ' requests are shown through DOC_TYPE 'R' instead.
        frmCreditDebitNotes.gstrCDReasonType = "C000004"
        frmCreditDebitNotes.strMnuItem = "mnuCNRGA"
        frmCreditDebitNotes.Text = "Credit Note(Sales Returns)"
        frmCreditDebitNotes.gblnCN = True
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuCNPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPO.Click
        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        ' C000002 matches mnuCNPORequest. The visibility of this menu item comes from the
        ' price-difference parameter blocks.
        frmCreditDebitNotes.gstrCDReasonType = "C000002"
        frmCreditDebitNotes.gblnCN = True
        frmCreditDebitNotes.strMnuItem = "mnuCNPO"
        frmCreditDebitNotes.Text = "Credit Note(Price Overcharge)"
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuCNSTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNSTO.Click

        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        ' C000003 matches mnuCNSTORequest.
        frmCreditDebitNotes.gstrCDReasonType = "C000003"
        frmCreditDebitNotes.gblnCN = True
        frmCreditDebitNotes.strMnuItem = "mnuCNSTO"
        frmCreditDebitNotes.Text = "Credit Note(Sales Tax Overcharge)"
        frmCreditDebitNotes.Show()

        disableMenus(sender, Me)
    End Sub

    Private Sub mnuCNDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNDiscount.Click

        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        ' C000005 is the same code as the scheme-discount request filter. mnuCNDiscount is visible
        ' only when gblnSchemeDiscCustomerwise is not TRUE.
        frmCreditDebitNotes.gstrCDReasonType = "C000005"
        frmCreditDebitNotes.gblnCN = True
        frmCreditDebitNotes.strMnuItem = "mnuCNDiscount"
        frmCreditDebitNotes.Text = "Credit Note(Scheme Discount)"
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuDNPU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNPU.Click
        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        ' Debit note reasons D000002 to D000004 line up with mnuDNPURequest, mnuDNSTORequest and
        ' mnuDNIntRequest in CheckMenuVisible.
        frmCreditDebitNotes.gstrCDReasonType = "D000002"
        frmCreditDebitNotes.gblnCN = False
        frmCreditDebitNotes.strMnuItem = "mnuDNPU"
        frmCreditDebitNotes.Text = "Debit Note(Price Undercharge)"
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuDNSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNSTU.Click
        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        frmCreditDebitNotes.gstrCDReasonType = "D000003"
        frmCreditDebitNotes.gblnCN = False
        frmCreditDebitNotes.strMnuItem = "mnuDNSTU"
        frmCreditDebitNotes.Text = "Debit Note(Sales Tax Undercharge)"
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuDNI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNI.Click
        Dim frmCreditDebitNotes = New FrmCRDE
        frmCreditDebitNotes.MdiParent = Me
        frmCreditDebitNotes.gstrCDReasonType = "D000004"
        frmCreditDebitNotes.gblnCN = False
        frmCreditDebitNotes.strMnuItem = "mnuDNI"
        frmCreditDebitNotes.Text = "Debit Note(Interest)"
        frmCreditDebitNotes.Show()
        disableMenus(sender, Me)
    End Sub



#End Region

End Class
