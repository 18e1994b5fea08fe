Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Data
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Same flow as the pack list handlers, with FrmOrderEntry as the child and the stock transfer
    ''' codes.
    ''' </summary>
    Private Sub mnuTrfOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrfOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "STN"
        OrderEntry.gstrSubTranType = "ST"
        OrderEntry.gstrDocType = "SOST"
        OrderEntry.strMnuItem = "mnuTrfOrder"
        OrderEntry.Text = "Order Entry(Stock Transfer)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Uses the invoice codes INV, SI and SOIN, which mnuSalePacklist_Click also passes to its pack
    ''' list screen.
    ''' </summary>
    Private Sub mnuSaleOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaleOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "INV"
        OrderEntry.gstrSubTranType = "SI"
        OrderEntry.gstrDocType = "SOIN"
        OrderEntry.strMnuItem = "mnuSaleOrder"
        OrderEntry.Text = "Order Entry(Invoice)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Unlike the order and pack list screens, no type codes are passed; blnRGARequest False is the
    ''' only mode flag set on FrmRGA.
    ''' </summary>
    Private Sub mnuRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGA.Click
        Me.Cursor = Cursors.AppStarting
        Dim SalReturn As New FrmRGA
        SalReturn.MdiParent = Me
        SalReturn.strMnuItem = "mnuRGA"
        SalReturn.Text = "Sales Returns"
        SalReturn.blnRGARequest = False
        SalReturn.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub

End Class
