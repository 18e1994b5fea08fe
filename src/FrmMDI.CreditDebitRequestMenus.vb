Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports BusServices
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "





    ''' <summary>
    ''' All credit/debit note requests share FrmCRDE. Each handler sets a reason-type code, gblnCN
    ''' (True for credit notes, False for debit notes), a menu key, a caption and gblnCNDNRequest =
    ''' True. These handlers leave the cursor alone.
    ''' </summary>
    Private Sub mnuCNPORequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPORequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE

        With FrmObj
            .MdiParent = Me
            ' The reason-type code string is passed to the form exactly as written; only the form
            ' itself interprets it.
            .gstrCDReasonType = "C000002"
            .gblnCN = True
            .strMnuItem = "mnuCNPORequest"
            .Text = "Credit Note(Price Overcharged Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuCNSTORequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNSTORequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE

        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "C000003"
            .gblnCN = True
            .strMnuItem = "mnuCNSTORequest"
            .Text = "Credit Note(Sales Tax Overcharged Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' This handler and the customerwise one below both pass "C000005". Only the menu key and the
    ''' caption differ between them.
    ''' </summary>
    Private Sub mnuCNDiscRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNDiscRequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE

        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "C000005"
            .gblnCN = True
            .strMnuItem = "mnuCNDiscRequest"
            .Text = "Credit Note(Scheme Discount Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCNSchDiscRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNSchDiscRequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE

        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "C000005"
            .gblnCN = True
            .strMnuItem = "mnuCNSchDiscRequest"
            .Text = "Credit Note(Scheme Discount Customerwise Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuCNPDRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPDRequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE
        With FrmObj
            .MdiParent = Me
            ' "C000017" is also passed by both FrmCRDENew handlers further down, so this code is
            ' shared by the old and the new price-difference screens.
            .gstrCDReasonType = "C000017"
            .gblnCN = True
            .strMnuItem = "mnuCNPDRequest"
            .Text = "Credit Note(Price Difference Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Debit-note requests pass gblnCN = False and take their reason codes from the "D" series,
    ''' while credit notes use the "C" series.
    ''' </summary>
    Private Sub mnuDNPURequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNPURequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE
        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "D000002"
            .gblnCN = False
            .strMnuItem = "mnuDNPURequest"
            .Text = "Debit Note(Price Undercharge Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDNSTORequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNSTORequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE
        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "D000003"
            .gblnCN = False
            .strMnuItem = "mnuDNSTORequest"
            .Text = "Debit Note(Sales Tax Undercharge Request)"
            .gblnCNDNRequest = True
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDNIntRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNIntRequest.Click
        Dim FrmObj As FrmCRDE
        FrmObj = New FrmCRDE
        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "D000004"
            .gblnCN = False
            .strMnuItem = "mnuDNIntRequest"
            ' All assignments happen before Show, so their order does not matter. Here the request
            ' flag is set before the caption.
            .gblnCNDNRequest = True
            .Text = "Debit Note(Interest Request)"
            .Show()
        End With
        disableMenus(sender, Me)
    End Sub





















    ''' <summary>
    ''' FrmCRDENew is opened with reason code "C000017" and gblnCN True. This handler leaves
    ''' gblnCNDNRequest unset, while the request handler below sets it True. Neither of the two
    ''' changes the cursor or calls disableMenus.
    ''' </summary>
    Private Sub mnuCNPriceDiffNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPriceDiffNew.Click
        Dim FrmObj As FrmCRDENew
        FrmObj = New FrmCRDENew
        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "C000017"
            .gblnCN = True
            .strMnuItem = "mnuCNPriceDiffNew"
            .Text = "Credit Note(Price Difference(NEW))"
            .Show()
        End With
    End Sub

    Private Sub mnuCNPDRequestNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPDRequestNew.Click
        Dim FrmObj As FrmCRDENew
        FrmObj = New FrmCRDENew
        With FrmObj
            .MdiParent = Me
            .gstrCDReasonType = "C000017"
            .gblnCN = True
            .strMnuItem = "mnuCNPDRequestNew"
            .Text = "Credit Note(Price Difference Request(NEW))"
            .gblnCNDNRequest = True
            .Show()
        End With
    End Sub









#End Region

End Class
