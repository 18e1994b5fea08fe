Imports CALDEMEX.ModGlobal
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region "Event Declarations"


#Region "Sales"
#Region "Sam Entry"

#Region "Expiry"
#End Region
#Region "Shortage"
#End Region
#Region "Excess"
#End Region
#Region "Sample"
#End Region
#Region "Breakage"
#End Region

#Region "Batch Transfer"
#End Region
#Region "Stand Alone FRC Entry"
#End Region
#End Region






    Private Sub MnuSchemeDisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSchemeDisc.Click
        ' FrmCRDE is also opened by mnuCNPriceDiff with a different reason code. The reason code
        ' and gblnCN are the only fields that separate the two screens.
        Dim frm As New FrmCRDE
        frm.MdiParent = Me
        frm.gstrCDReasonType = "C000005" 'scheme disc
        frm.gblnCN = True
        frm.strMnuItem = "MnuSchemeDisc"
        frm.Text = "Credit Note(Scheme Discount)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub














#Region "Cash Memo"


#End Region

#Region "Credit Note"

    Private Sub mnuCNPriceDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPriceDiff.Click
        Dim frm As New FrmCRDE
        frm.MdiParent = Me
        ' The same FrmCRDE credit-note form as the scheme discount menu, distinguished only by
        ' this reason code and title.
        frm.gstrCDReasonType = "C000017"
        frm.gblnCN = True
        frm.strMnuItem = "mnuCNPriceDiff"
        frm.Text = "Credit Note(Price Difference)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Non Salable"


#End Region


#End Region
#Region "Retail Sale"
#End Region







#End Region

End Class
