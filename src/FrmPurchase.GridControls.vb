Imports bizTouchLayer
Imports System.Data.SqlClient
Imports System.Web.Services
Imports bizTouchLayer.clsLoadingExcel

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
#Region " Data Members "
#End Region
#Region "Functions"
    ''' <summary>
    ''' Passing True shows and unlocks the editing fields, and False hides and locks them;
    ''' fields whose setting is off stay hidden either way.
    ''' </summary>
    Public Sub GridControls(ByVal status As Boolean)
        With Me
            cmbProduct.Visible = status
            txtBatchId.Visible = status
            txtBillQty.Visible = status
            txtDcQty.Visible = status
            txtRecQty.Visible = status
            txtFreeQty.Visible = status
            txtDiscRate.Visible = status
            txtRate.Visible = status
            If UCase(gstrCartonsInGRN) = "TRUE" Then
                txtCartons.Visible = status
                txtLooses.Visible = status
            Else
                txtCartons.Visible = False
                txtLooses.Visible = False
            End If

            If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
                cmbPONo.Visible = status
            Else
                cmbPONo.Visible = False
            End If

            ' This must run after txtBatchId is shown above: with batches taken from the
            ' order, the batch list replaces the typed batch, so txtBatchId is hidden even
            ' when status is True.
            If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                cmbBatch.Visible = status
                txtBatchId.Visible = False
            Else
                cmbBatch.Visible = False
            End If
            ' Read-only state is set whether or not the field ended up visible.
            txtBatchId.ReadOnly = Not status
            ' Only one group is toggled: with this setting on, the DC and received quantities
            ' keep whatever read-only state they already had, and otherwise the billed
            ' quantity does.
            If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                txtBillQty.ReadOnly = Not status
            Else
                txtDcQty.ReadOnly = Not status
                txtRecQty.ReadOnly = Not status
            End If

            txtCartons.ReadOnly = Not status
            txtLooses.ReadOnly = Not status
        End With
    End Sub
    ''' <summary>
    ''' The dates are shown or hidden with no configuration check.
    ''' </summary>
    Public Sub GridDate(ByVal status As Boolean)
        dtpExpDate.Visible = status
        dtpMfgDate.Visible = status
    End Sub
#End Region
End Class
