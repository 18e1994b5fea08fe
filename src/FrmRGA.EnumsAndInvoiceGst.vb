Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math


Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form


#Region "Variable Declare"

    ''Grid's Detail Part
    Private Enum EnumFlxDet
        ''' <summary>
        ''' Members are fgDet column indexes counted up from 0, so inserting a member shifts every
        ''' later index, including CGST, SGST, IGST and Misc_Charge.
        ''' </summary>
        FirstCol = 0
        Prod_id
        Prod_Code
        Prod_name
        viewBatches
        BatchNo
        ViewBtn
        Invoiceno
        InvDate
        Seq_Id
        UOM
        LobId
        LobName
        MfgDate
        ExpDate
        InvQty
        InvFreeQty
        RetQty
        RetFreeQty
        Mrp
        Price
        Tax
        CashDisc
        SpDisc
        Disc
        Value
        CARTON_REF_NO
        NO_OF_CARTONS
        Reason
        ReasonCode
        InvoiceID
        RGADate
        DiscPrice
        OctRate
        Batch_Item
        Prod_NearExp_Months
        Update_Stock
        VAT_REIMBURSE
        BillToAgency
        SchemePer
        CGST
        SGST
        IGST
        Misc_Charge
        LastColumn
    End Enum

    ''Grid's Header Part
    Private Enum enumDetGrid_Column
        ProductCode = EnumFlxDet.Prod_name
        BatchNumber = EnumFlxDet.BatchNo
        Schm = EnumFlxDet.viewBatches
        Dot = EnumFlxDet.ViewBtn
        invoiceNo = EnumFlxDet.Invoiceno
        BDE = EnumFlxDet.InvQty
        ReturnMode = EnumFlxDet.InvFreeQty
        Description = EnumFlxDet.RetQty
        Unit = EnumFlxDet.RetFreeQty
        MeasBy = EnumFlxDet.Mrp
        RetAfterDisc = EnumFlxDet.Price
        DAYS = EnumFlxDet.Tax
        CASHDISC = EnumFlxDet.CashDisc
        SP_DISC = EnumFlxDet.SpDisc
        DiscountRate = EnumFlxDet.Disc
        Weight = EnumFlxDet.Value
        CASEREF = EnumFlxDet.CARTON_REF_NO
        CARTON = EnumFlxDet.NO_OF_CARTONS
        Reason = EnumFlxDet.Reason
        Scheme_Discount_PerApplicable = EnumFlxDet.SchemePer
    End Enum

    Private Enum EnumRGAHeader
        FirstCol = 0
        COMP_DOC_ID
        COMP_DOC_NO
        RGA_NO
        RGA_DATE
        REF_NO
        REF_DT
        LR_NO
        LR_DATE
        ACC_ID
        ACC_name
        RGA_VALUE
        REMARKS
        CN_DOC_ID
        Status
        RGA_FRIEGHT
        ISConverted
        Approval
        Print
        CARTON_REF_NO
        NO_OF_CARTONS
        NO_OF_CASES
        RECEIVED_DATE
        ISPREGST
        LastColumn
    End Enum

    ''Grid's Help Part
    Private Enum EnumRGAProdHelp
        FirstCol = 0
        ProdCode
        ProdName
        Batches
        LastColumn
    End Enum

    ''Grid's Help Part
    Private Enum EnumRGAProdRatioHelp
        FirstCol = 0
        AccCode
        ProdCode
        ProdName
        Batches
        Ratio
        QtyFreeValue
        Total
        LastColumn
    End Enum

    Private Enum flxListCols
        FirstColumn
        Cust_Name
        Cust_ID
        RGANo
        RGA_ID
        RGA_Date
        LRNo
        LRDate
        RGAValue
        LastColumn
    End Enum
#End Region

#Region " Windows Form Designer generated code "

    '---------------------- to get invoice GST Details ---------- START----------------------------
    Private Sub GetInvoiceGSTDetails(ByVal strDOC_ID As String, ByVal strDOC_NO As String, ByVal strPROD_ID As String, ByVal strBATCH_ID As String, ByVal strDOC_DATE As String)
        Dim ClsObj As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        Dim dtr As DataRow
        Dim dstmp As DataSet
        Dim dttmp As DataTable
        Dim dbltotGST As Decimal

        Try
            dstmp = New DataSet
            dttmp = New DataTable

            ' Columns added without a type hold strings; the GST columns default to "" so the
            ' request row carries empty text rather than DBNull.
            dttmp.Columns.Add("DOC_ID")
            dttmp.Columns.Add("DOC_NO")
            dttmp.Columns.Add("DOC_DATE")
            dttmp.Columns.Add("PROD_ID")
            dttmp.Columns.Add("LOC_ID")
            dttmp.Columns.Add("LOB_ID")
            dttmp.Columns.Add("COM_ID")
            dttmp.Columns.Add("BATCH_ID")
            dttmp.Columns.Add("CGST")
            dttmp.Columns.Add("SGST")
            dttmp.Columns.Add("IGST")
            dttmp.Columns("CGST").DefaultValue = ""
            dttmp.Columns("SGST").DefaultValue = ""
            dttmp.Columns("IGST").DefaultValue = ""
            dtr = dttmp.NewRow

            dtr("DOC_ID") = strDOC_ID
            dtr("DOC_NO") = strDOC_NO
            dtr("DOC_DATE") = strDOC_DATE
            dtr("PROD_ID") = strPROD_ID
            dtr("LOC_ID") = gStrLocCode
            dtr("LOB_ID") = gStrLOBCode
            dtr("COM_ID") = gStrCompCode
            dtr("BATCH_ID") = strBATCH_ID
            dttmp.Rows.Add(dtr)
            dttmp.TableName = "InvInfo"
            dstmp.Tables.Add(dttmp)

            ' The request DataSet is replaced by the service's reply, and the code below reads
            ' Rows(0) of its "InvInfo" table. A reply without that table or row throws into the
            ' Catch.
            dstmp = ClsObj.GetInvoiceGSTDetails(dstmp)


            ' The literal "Inv" document number takes the rates as returned and ignores
            ' strIsPreGST.
            If strDOC_NO = "Inv" Then
                ' A col3 of "O" keeps only IGST; any other value keeps CGST and SGST, so each row
                ' carries one scheme with the other zeroed.
                If CmbCustName.SelectedItem.col3 = "O" Then
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST) = dstmp.Tables("InvInfo").Rows(0).Item("IGST")
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST) = 0
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST) = 0
                Else
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST) = 0
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST) = dstmp.Tables("InvInfo").Rows(0).Item("CGST")
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST) = dstmp.Tables("InvInfo").Rows(0).Item("SGST")
                End If
            Else
                If CmbCustName.SelectedItem.col3 = "O" Then
                    If strIsPreGST = "Y" Then
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST) = 0
                    Else
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST) = dstmp.Tables("InvInfo").Rows(0).Item("IGST")
                    End If
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST) = 0
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST) = 0
                Else
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST) = 0
                    If strIsPreGST = "Y" Then
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST) = 0
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST) = 0
                    Else
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST) = dstmp.Tables("InvInfo").Rows(0).Item("CGST")
                        fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST) = dstmp.Tables("InvInfo").Rows(0).Item("SGST")
                    End If
                End If
            End If




            ' CGST plus SGST wins over IGST. For example, CGST 9 and SGST 9 write 18 to both
            ' TxtTax and the Tax column. If every rate is 0, neither TxtTax nor the Tax column is
            ' touched and earlier values stay.
            dbltotGST = 0
            If Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST)) > 0 Or Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST)) > 0 Then

                dbltotGST = Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.CGST)) + Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.SGST))
                TxtTax.Text = dbltotGST
                fgDet.TextMatrix(fgDet.Row, EnumFlxDet.Tax) = dbltotGST

            ElseIf Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST)) > 0 Then

                    dbltotGST = Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.IGST))
                    TxtTax.Text = dbltotGST
                    fgDet.TextMatrix(fgDet.Row, EnumFlxDet.Tax) = dbltotGST

            End If

            ' For non-"Inv" documents invoiced before the configured date, TxtTax is replaced by
            ' the row's Misc_Charge, while the Tax column keeps the GST total. For example, with
            ' Misc_Charge 5, TxtTax shows 5 but Tax still shows 18.
            If UCase(GSTMiscChargeForNonSaleableReturn) = "TRUE" And cmbReasonType.Text = "Non-Saleable" Then
                If strDOC_NO <> "Inv" Then
                    Dim txtInvDate As Date = fgDet.TextMatrix(fgDet.Row, EnumFlxDet.InvDate)
                    Dim txtGSTInvDate As Date = GSTInvoiceDateForNonSaleableReturn
                    If txtInvDate < txtGSTInvDate Then
                        dbltotGST = Val(fgDet.TextMatrix(fgDet.Row, EnumFlxDet.Misc_Charge))
                        TxtTax.Text = dbltotGST

                    End If
                End If
            End If
        Catch ex As Exception
            ' The error is shown and swallowed, and any grid cells already written by this call
            ' stay as they are.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    Private Sub TxtTax_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTax.TabIndexChanged

    End Sub
    Private Sub TxtPrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrice.Validated

        ' The setting is compared case-insensitively, so "true" and "TRUE" both send focus to
        ' CmbReason; any other value leaves normal tab order.
        If UCase(RateEditableForRGAWithInvRef) = "TRUE" Then
            CmbReason.Focus()
        End If

    End Sub


#End Region

End Class
