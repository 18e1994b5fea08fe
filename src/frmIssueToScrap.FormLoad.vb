Imports System.Data.SqlClient
Imports CALDEMEX.ModGlobal
Imports Microsoft.VisualBasic
Imports BusServices
Imports Utilities
Imports Microsoft.Office.Interop
Imports Printing.PrintFromFlexGrid
Imports Microsoft.Office.Interop.Excel
Imports TaxUtilities

Partial Public Class frmIssueToScrap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TranType picks which layout Load applies. "L" shows the transporter, case and LR fields and
    ''' disables tax details. "R" shows the STN number picker, relabels the location combo as the
    ''' source and enables tax details. Any other value keeps the designer layout. Load reads it
    ''' only once, so it must be set before the form is shown.
    ''' </summary>
    Public Property TranType() As String
        Get
            Return _strTranType
        End Get
        Set(ByVal value As String)
            _strTranType = value
        End Set
    End Property

    'Setting Rights as per ReadRights for MnuColln and filling the combos.
    Private Sub frmIssueToScrap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Add, Save, Find and Print buttons are each enabled only when a local flag and the
        ' matching rights flag are both true. Because blnCanSave starts False, Save is always
        ' disabled after Load, whatever the rights say.
        Dim blnCanAdd As Boolean = True
        Dim blnCanSave As Boolean = False
        Dim bsMisc As bsMiscelleanous
        Dim strXMLFileName As String
        Try
            bsMisc = New bsMiscelleanous
            ' All three parameters below come from this one file, looked up by company, LOB and
            ' location code, with an empty string as the default.
            strXMLFileName = gstrFilePath_IbisParameter + "IbisParameters.xml"
            ' The rights flags handed to this call are the ones the button enabling at the end of
            ' Load combines with the local flags, so that step must stay after this call.
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' These values go into shared globals and are read again on every Load, so a change in
            ' the parameter file takes effect the next time the screen opens.
            gstrPrintingCompCode = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrPrintingCompCode", strXMLFileName, "")
            gstTaxesForNonSaleableSTN = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstTaxesForNonSaleableSTN", strXMLFileName, "")
            gstrScrapQtyasAvlQty = bsMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrScrapQtyasAvlQty", strXMLFileName, "")
            ' These calls run before the type-specific layout and the button enabling below. Any
            ' setting the later steps make on the same controls therefore wins.
            Call FillCombo()
            Call flxSettingLoad()
            Call BrowseState()
            If TranType = "L" Then
                ' For "L", the reason combo moves into the product column and the View button
                ' moves to the reference-date column. The STN picker is hidden and the transport
                ' fields are shown.
                lblReason.Left = lblProduct.Left
                cmbReason.Left = cmbProduct.Left

                lblToLocation.Visible = True
                cmbToLoc.Visible = True

                cmdView.Left = dtpRefDate.Left
                lblSTNNo.Visible = False
                cmbSTNno.Visible = False
                ' The LR date defaults to the login date, but its Checked flag is cleared again at
                ' the end of Load.
                dtpLrDate.Value = gStrLoginDate
                lblTransNM.Visible = True
                cmbTransName.Visible = True
                lblTranSeprt.Visible = True
                txtCaseNo.Visible = True
                lblLrNo.Visible = True
                txtLrNo.Visible = True
                lblLRSeprt.Visible = True
                dtpLrDate.Visible = True
                cmdTaxDetails.Enabled = False
            ElseIf TranType = "R" Then
                ' For "R", the reason combo sits at the reference-date column, offset by the label
                ' width less 15 pixels. The View button follows it with a 5-pixel gap. For
                ' example, if the combo's Left is 300 and its Width is 120, the View button's Left
                ' is 425.
                lblReason.Left = dtpRefDate.Left
                cmbReason.Left = dtpRefDate.Left + (lblReason.Width - 15)

                lblToLocation.Visible = True
                cmbToLoc.Visible = True

                cmdView.Left = cmbReason.Left + cmbReason.Width + 5
                cmdView.Width = 50
                lblSTNNo.Visible = True
                cmbSTNno.Visible = True

                ' The same combo serves as the source location on receipts, so only its label text
                ' changes.
                lblToLocation.Text = "From Location:"
                cmdTaxDetails.Enabled = True
            End If
            ' Example: if mblnCanFind is True, Find is enabled. If mblnCanSave is True, Save stays
            ' disabled because blnCanSave is False.
            cmdAdd.Enabled = CBool(blnCanAdd And mblnCanAdd)
            CmdSave.Enabled = CBool(blnCanSave And mblnCanSave)
            cmdFind.Enabled = CBool(blnCanAdd And mblnCanFind)
            CmdPrint.Enabled = CBool(blnCanAdd And mblnCanPrint)
            ' With Checked cleared, each date picker starts with no date chosen until the user
            ' ticks it.
            dtpDocDate.Checked = False
            dtpRefDate.Checked = False
            dtpLrDate.Checked = False
            Exit Sub
        Catch ex As Exception
            ' If any step fails, its message appears in txtInformation and the rest of Load is
            ' skipped, so later layout or button settings may never be applied.
            txtInformation.Text = ex.Message
        End Try
    End Sub

    'Setting Back sndAction mnuColln.
    Private Sub frmIssueToScrap_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This runs however the form is closed, so the main menus come back on in every case.
        EnableMenus(Me)
    End Sub
End Class
