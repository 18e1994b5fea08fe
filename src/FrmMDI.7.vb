Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    'Reports




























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
