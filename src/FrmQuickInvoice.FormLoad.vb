Option Explicit On

Imports System.Windows.Forms
Imports System.Object
Imports BusServices
Imports Utilities
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the form has closed: the menus are passed the form while it still exists, and
    ''' only then is the form disposed.
    ''' </summary>
    Private Sub FrmQuickInvoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
        ' Once disposed, the form cannot be shown again, so each use of the screen needs a new
        ' FrmQuickInvoice.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Sets up the screen in a fixed order: it reads two parameters, applies the user's rights,
    ''' prepares the grid settings, fills the lists and then resets the entry fields through the
    ''' Cancel handler.
    ''' </summary>
    Private Sub FrmQuickInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A single parameter service instance serves both reads below and is dropped at the end of
        ' the handler.
        Dim objbsMiscelleanous As bsMiscelleanous = New bsMiscelleanous()
        ' Both reads take the company, line-of-business and location codes, a parameter name and a
        ' file path. The path is gstrFilePath_IbisParameter with "IbisParameters.xml" appended
        ' directly, so that folder value must already end with a path separator.
        mstrCashTradeDiscCustwise = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrCashTradeDiscCustwise", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        RetailDiscSchemeMandatory = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "RetailDiscSchemeMandatory", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
        ' Rights are applied before the grids and lists are prepared. The menu item in strMnuItem,
        ' the form and the seven mblnCan flags are all passed in one call.
        Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
        Call flxSettingLoad()
        Call FillCombos()
        ' Calls the Cancel button's handler directly with the load event's sender and arguments.
        ' It runs last, after the grid settings and combo lists are in place, so the screen opens
        ' in whatever state that handler leaves it.
        Call CmdCancel_Click(sender, e)
        objbsMiscelleanous = Nothing
    End Sub

End Class
