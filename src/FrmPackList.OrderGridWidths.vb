Imports System.Math
Imports CALDEMEX.Support
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Web          'REQUIRED TO USE HTTPUTILITY CLASS
Imports CALDEMEX.Enums
Imports prntclss

Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every column indexed by FrmPackList.EnumFlxOrd gets a fixed width in one pass through a With
    ''' block on Grd. Grd has no declared type, so each ColWidth assignment is resolved at run time
    ''' against whatever grid object is passed. The grid must already have a column for every index
    ''' used. The form's TranType is tested four times to pick invoice widths, and where a column is
    ''' assigned twice the later value is the one that stays.
    ''' </summary>
    Private Sub SetFlxOrdColWidth(ByVal Grd)
        With Grd
            .ColWidth(FrmPackList.EnumFlxOrd.FirstCol) = 350
            ' A width of zero hides a column, so the ID columns stay in the grid but are never
            ' seen on screen.
            .ColWidth(FrmPackList.EnumFlxOrd.Com_Doc_ID) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.DocID) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.LOBID) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.LOBName) = 1600
            .ColWidth(FrmPackList.EnumFlxOrd.ProdID) = 0 'prod_id
            .ColWidth(FrmPackList.EnumFlxOrd.freeProdID) = 0 'free_prod_id
            .ColWidth(FrmPackList.EnumFlxOrd.ProdCODE) = 1050
            ' The comparison is exact and case-sensitive, so only "INV" takes the narrower 2500
            ' width; any other value, including lowercase "inv", gets 3000.
            If TranType = "INV" Then
                .ColWidth(FrmPackList.EnumFlxOrd.ProdName) = 2500
            Else
                .ColWidth(FrmPackList.EnumFlxOrd.ProdName) = 3000
            End If

            .ColWidth(FrmPackList.EnumFlxOrd.BatchID) = 1500
            .ColWidth(FrmPackList.EnumFlxOrd.UOM) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.MfgDate) = 0 'manf_dt
            ' Only ExpDateNew is shown for expiry; ExpDate stays in the grid at zero width.
            .ColWidth(FrmPackList.EnumFlxOrd.ExpDate) = 0 'exp_dt
            .ColWidth(FrmPackList.EnumFlxOrd.ExpDateNew) = 950 'exp_dt

            .ColWidth(FrmPackList.EnumFlxOrd.DelDate) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.MRP) = 750
            .ColWidth(FrmPackList.EnumFlxOrd.Rate) = 750           'Vat_Rt
            .ColWidth(FrmPackList.EnumFlxOrd.Rate1) = 750          'Cst_Rt
            .ColWidth(FrmPackList.EnumFlxOrd.OrdQty) = 0           'Ord_Qty
            If TranType = "INV" Then
                ' For invoices the reference and available quantity columns shrink by 100 and 200,
                ' which together with the 500 taken from ProdName frees 800 for the grace and
                ' discount columns below.
                .ColWidth(FrmPackList.EnumFlxOrd.OrdRefQty) = 500  'Ref_Qty
                .ColWidth(FrmPackList.EnumFlxOrd.AvlQty) = 600      'aVl_Qty 
            Else
                .ColWidth(FrmPackList.EnumFlxOrd.OrdRefQty) = 600  'Ref_Qty
                .ColWidth(FrmPackList.EnumFlxOrd.AvlQty) = 800      'aVl_Qty 
            End If
            .ColWidth(FrmPackList.EnumFlxOrd.FreeQty) = 600        'free_Qty
            .ColWidth(FrmPackList.EnumFlxOrd.FREEProdQty) = 0      'FREE_Qty
            .ColWidth(FrmPackList.EnumFlxOrd.AlocQty) = 800        'aloc_Qty
            .ColWidth(FrmPackList.EnumFlxOrd.TotAlocQty) = 700
            ' These zeros are overwritten by the TranType checks further down, which decide the
            ' final widths of GracePeriod and DiscRate.
            .ColWidth(FrmPackList.EnumFlxOrd.GracePeriod) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.DiscRate) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.DiscPrice) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.InstSpPrice) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.isNearExpiry) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.SchemeSpPrice) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.SchemeNo) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.SchemeType) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.UCP) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.TaxRate) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.OctRate) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.ISTpg) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.Rate2) = 0            'Rate2
            .ColWidth(FrmPackList.EnumFlxOrd.Rate3) = 0            'Rate3
            .ColWidth(FrmPackList.EnumFlxOrd.Rate4) = 0            'Rate4
            .ColWidth(FrmPackList.EnumFlxOrd.Rate5) = 0            'Rate5
            .ColWidth(FrmPackList.EnumFlxOrd.Rate6) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.Rate7) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.Rate8) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.Rate9) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.nrp) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.UED) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.TRF) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.IfNearExpAll) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.stnFreeQty) = 0
            .ColWidth(FrmPackList.EnumFlxOrd.IfSpPrice) = 0
            ' For "INV" the grace and discount columns add 500 each, so the visible grid ends 200
            ' wider than for other types: 1000 added minus 800 removed.
            If TranType = "INV" Then
                .ColWidth(FrmPackList.EnumFlxOrd.GracePeriod) = 500
            Else
                .ColWidth(FrmPackList.EnumFlxOrd.GracePeriod) = 0
            End If
            If TranType = "INV" Then
                .ColWidth(FrmPackList.EnumFlxOrd.DiscRate) = 500
            Else
                .ColWidth(FrmPackList.EnumFlxOrd.DiscRate) = 0
            End If
            ' VB is case-insensitive, so colwidth reaches the same ColWidth member as the lines
            ' above.
            .colwidth(FrmPackList.EnumFlxOrd.Stck_Margin) = 0
            .colwidth(FrmPackList.EnumFlxOrd.SplDisc) = 0
        End With
    End Sub


End Class
