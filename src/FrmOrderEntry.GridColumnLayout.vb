Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form


#Region "private vars"


#End Region


    ''' <summary>
    ''' Grd is untyped, so every call is late-bound and the mixed casing of ColWidth still resolves.
    ''' Widths are in twips, and this sets the order search grid's widths.
    ''' </summary>
    Private Sub SetFlxFindOrdColWidth(ByVal Grd)
        Grd.ColWidth(EnumOrderHeader.FirstCol) = 350
        Grd.ColWidth(EnumOrderHeader.DOC_NO) = 1200
        Grd.ColWidth(EnumOrderHeader.DOC_DATE) = 1400
        Grd.ColWidth(EnumOrderHeader.ACC_name) = 3500
        Grd.ColWidth(EnumOrderHeader.SO_VALUE) = 2000
        Grd.ColWidth(EnumOrderHeader.SO_STATUS) = 1400
        Grd.ColWidth(EnumOrderHeader.REMARKS) = 2000

        ' A width of 0 hides a column while its cell values stay readable. Ids, codes and flags
        ' are kept here for code to read rather than for display.
        Grd.ColWidth(EnumOrderHeader.COMP_DOC_NO) = 0
        Grd.ColWidth(EnumOrderHeader.COMP_DOC_ID) = 0
        Grd.ColWidth(EnumOrderHeader.ORDER_NO) = 1200
        Grd.ColWidth(EnumOrderHeader.ORDER_DT) = 1400
        Grd.ColWidth(EnumOrderHeader.ACC_ID) = 0
        Grd.ColWidth(EnumOrderHeader.ACC_code) = 0
        Grd.ColWidth(EnumOrderHeader.IF_OCTROI) = 0
        Grd.ColWidth(EnumOrderHeader.LOC_ID) = 0
        Grd.ColWidth(EnumOrderHeader.PROD_ANAL_NAME) = 0
        Grd.ColWidth(EnumOrderHeader.ChequeNo) = 500
        Grd.ColWidth(EnumOrderHeader.TaxFormId) = 0
        Grd.ColWidth(EnumOrderHeader.TaxFormName) = 0
        Grd.ColWidth(EnumOrderHeader.instViaStk) = 0
        Grd.ColWidth(EnumOrderHeader.IF_SP_PRICE) = 0
        Grd.colwidth(EnumOrderHeader.ProformaCustName) = 0

        Grd.colwidth(EnumOrderHeader.CashDisc) = 0
        Grd.colwidth(EnumOrderHeader.CasDiscPer) = 0
        Grd.colwidth(EnumOrderHeader.SMAN_ID) = 0
        Grd.colwidth(EnumOrderHeader.SMAN_NAME) = 0
        Grd.colwidth(EnumOrderHeader.CHQ_AMT) = 0
        Grd.colwidth(EnumOrderHeader.Is_Service_STN) = 0
        Grd.colWidth(EnumOrderHeader.Is_BilltoAgency) = 0
        Grd.colwidth(EnumOrderHeader.Select_Order) = 1000


    End Sub

    ''' <summary>
    ''' Alignments use MSFlexGrid's codes: 1 is left-centre, 7 is right-centre and 8 is
    ''' right-bottom.
    ''' </summary>
    Private Sub SetFlxFindColAlignment(ByVal Grd)
        Grd.ColAlignment(EnumOrderHeader.DOC_NO) = 1
        Grd.ColAlignment(EnumOrderHeader.DOC_DATE) = 1
        Grd.ColAlignment(EnumOrderHeader.ACC_name) = 1
        Grd.ColAlignment(EnumOrderHeader.SO_VALUE) = 7
        Grd.ColAlignment(EnumOrderHeader.SO_STATUS) = 7
        Grd.ColAlignment(EnumOrderHeader.REMARKS) = 7
        Grd.ColAlignment(EnumOrderHeader.ChequeNo) = 1
        Grd.ColAlignment(EnumOrderHeader.Select_Order) = 8


    End Sub


    Private Sub SetFlxOrdColAlignment(ByVal Grd)
        Grd.ColAlignment(EnumOrderDetails.Prod_Code) = 1
        Grd.ColAlignment(EnumOrderDetails.Prod_name) = 1
        Grd.ColAlignment(EnumOrderDetails.LOB_Name) = 1
        Grd.ColAlignment(EnumOrderDetails.PacksPerCarton) = 7
        Grd.ColAlignment(EnumOrderDetails.FreeQty) = 7
        Grd.ColAlignment(EnumOrderDetails.Qty) = 7
        Grd.ColAlignment(EnumOrderDetails.PendingQty) = 7
        Grd.ColAlignment(EnumOrderDetails.Deli_Date) = 7
        Grd.ColAlignment(EnumOrderDetails.NoOfCartons) = 7
        Grd.ColAlignment(EnumOrderDetails.SpecialPrice) = 7
        Grd.ColAlignment(EnumOrderDetails.NearExpiry) = 1
        ' Must use the same test as SetFlxOrdColWidth so the column's alignment matches whether it
        ' is visible. For example, flag "True" with subtype "SG" takes the Else branch.
        If CBool(gstrDoctorListOnOrderDetails) And Not gstrSubTranType.Contains("G") Then
            Grd.ColAlignment(EnumOrderDetails.DoctorList) = 1
        Else
            ' Code 0 is left-top. It applies while the column is hidden at width 0.
            Grd.ColAlignment(EnumOrderDetails.DoctorList) = 0
        End If

    End Sub


    ''' <summary>
    ''' Defaults suit a grid without the doctor-list column. The branch below overwrites some of
    ''' these widths, so the order of these assignments matters.
    ''' </summary>
    Private Sub SetFlxOrdColWidth(ByVal Grd)
        Grd.ColWidth(EnumOrderDetails.FirstCol) = 350
        Grd.ColWidth(EnumOrderDetails.Prod_Short_no) = 0
        Grd.ColWidth(EnumOrderDetails.ProdID) = 0
        Grd.ColWidth(EnumOrderDetails.Prod_Code) = 1200
        Grd.ColWidth(EnumOrderDetails.Prod_name) = 4000
        Grd.ColWidth(EnumOrderDetails.LOB_Name) = 2000
        Grd.ColWidth(EnumOrderDetails.PacksPerCarton) = 0
        Grd.ColWidth(EnumOrderDetails.Prod_UOM) = 0
        Grd.ColWidth(EnumOrderDetails.FreeQty) = 1200
        Grd.ColWidth(EnumOrderDetails.Qty) = 1200
        Grd.ColWidth(EnumOrderDetails.PendingQty) = 1200
        Grd.ColWidth(EnumOrderDetails.NoOfCartons) = 1200
        Grd.ColWidth(EnumOrderDetails.Deli_Date) = 1250
        Grd.ColWidth(EnumOrderDetails.Rate) = 0
        Grd.ColWidth(EnumOrderDetails.Octroi) = 0
        Grd.ColWidth(EnumOrderDetails.Discount) = 0
        Grd.ColWidth(EnumOrderDetails.GracePeriod) = 0
        Grd.ColWidth(EnumOrderDetails.Balance) = 0
        Grd.ColWidth(EnumOrderDetails.Lobid) = 0
        Grd.ColWidth(EnumOrderDetails.ProductRate) = 0
        Grd.ColWidth(EnumOrderDetails.SpecialPrice) = 1000
        Grd.ColWidth(EnumOrderDetails.NearExpiry) = 800
        ' Narrowing frees 3,400 twips, of which DoctorList takes 2,000: Prod_name gives 1,000,
        ' LOB_Name 500, the four quantity columns 400 each, SpecialPrice 200 and NearExpiry 100.
        If CBool(gstrDoctorListOnOrderDetails) And Not gstrSubTranType.Contains("G") Then
            Grd.ColWidth(EnumOrderDetails.Prod_name) = 3000
            Grd.ColWidth(EnumOrderDetails.LOB_Name) = 1500
            Grd.ColWidth(EnumOrderDetails.FreeQty) = 800
            Grd.ColWidth(EnumOrderDetails.Qty) = 800
            Grd.ColWidth(EnumOrderDetails.PendingQty) = 800
            Grd.ColWidth(EnumOrderDetails.NoOfCartons) = 800
            Grd.ColWidth(EnumOrderDetails.SpecialPrice) = 800
            Grd.ColWidth(EnumOrderDetails.NearExpiry) = 700
            ' DoctorListID stays hidden in both branches, so its value is never shown in the grid.
            Grd.ColWidth(EnumOrderDetails.DoctorListID) = 0
            Grd.ColWidth(EnumOrderDetails.DoctorList) = 2000
        Else
            Grd.ColWidth(EnumOrderDetails.DoctorListID) = 0
            Grd.ColWidth(EnumOrderDetails.DoctorList) = 0
        End If

    End Sub


End Class
