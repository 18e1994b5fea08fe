Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Data
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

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
