Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    'Reports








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



End Class
