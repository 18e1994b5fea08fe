Imports CALDEMEX.CommonForms
Imports CALDEMEX.Main
Imports CALDEMEX.FrmMDI
Imports System.Xml.XPath
Imports System.Data.SQLClient
Imports Microsoft.Office.Interop

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region " SNDPROJECTS - System Code "

#Region " Web Form Designer Generated Code "

 

#End Region

#Region " Private Data Members "

#End Region

#Region " Events "

    ''' <summary>
    ''' Runs after the form has closed and makes its calls in a fixed order: it passes itself to
    ''' Main.EnableMenus, then deletes its XML file, and calls Dispose last so the earlier calls act
    ''' on an undisposed form.
    ''' </summary>
    Private Sub FrmRGA_FormClosed(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed

        Main.EnableMenus(Me)
        Me.Delete_XMLFile()
        Me.Dispose()

    End Sub

#End Region

#End Region

End Class
