Imports Utilities
Imports BusinessLogic
Imports System.Security.AllowPartiallyTrustedCallersAttribute
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient

Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

#Region "Combi products"
    ''' <summary>
    ''' The source grid dgrd must have the columns read below, including ALLOC_QTY, FREE_QTY, RATE,
    ''' LOB_ID and ISUCP. One source row can add a paid line, a free line, both or neither, and rows
    ''' are appended to the end of each target grid.
    ''' </summary>
    Private Sub AddCombiProductToGrid(ByVal dgrd As DataGridView, ByVal strCombiMainID As String)
        Dim intCount1 As Integer

        For intCount1 = 0 To dgrd.RowCount - 1
            ' A paid line is added only when some allocated quantity is left after the free part,
            ' so a row that is wholly free adds nothing to dgrdOrder or to the order value.
            If dgrd.Rows(intCount1).Cells("ALLOC_QTY").Value > dgrd.Rows(intCount1).Cells("FREE_QTY").Value Then
                dgrdOrder.Rows.Add()
                With dgrdOrder.Rows(dgrdOrder.RowCount - 1)
                    .Cells("PROD_ID").Value = dgrd.Rows(intCount1).Cells("PROD_ID").Value
                    .Cells("PROD_CODE").Value = dgrd.Rows(intCount1).Cells("PROD_CODE").Value
                    .Cells("PROD_NAME").Value = dgrd.Rows(intCount1).Cells("PROD_NAME").Value
                    .Cells("BATCH_ID").Value = dgrd.Rows(intCount1).Cells("BATCH_ID").Value
                    .Cells("RATE").Value = dgrd.Rows(intCount1).Cells("RATE").Value
                    .Cells("Lobid").Value = dgrd.Rows(intCount1).Cells("LOB_ID").Value
                    ' The paid quantity is the allocation minus the free quantity, so ALLOC_QTY 10
                    ' with FREE_QTY 2 gives a paid line of 8.
                    .Cells("ALLOC_QTY").Value = dgrd.Rows(intCount1).Cells("ALLOC_QTY").Value - dgrd.Rows(intCount1).Cells("FREE_QTY").Value
                    .Cells("QTY").Value = .Cells("ALLOC_QTY").Value
                    .Cells("CONV_FACTOR").Value = 1
                    ' The order line starts with empty UCP and discount rate values, unlike the
                    ' free line, which copies ISUCP.
                    .Cells("UCP").Value = ""
                    .Cells("DiscRate").Value = ""
                    ' The two cells below take whatever txtOctroi and txtTax hold once this call
                    ' returns, so the call must come before they are read.
                    GetProdTaxOctroiInfo(dgrd.Rows(intCount1).Cells("PROD_ID").Value)
                    .Cells("Octroi").Value = txtOctroi.Text
                    .Cells("TAX_RATE").Value = txtTax.Text

                    .Cells("ORGMRP").Value = dgrd.Rows(intCount1).Cells("MRP").Value
                    .Cells("MRP").Value = dgrd.Rows(intCount1).Cells("MRP").Value
                    .Cells("UED").Value = dgrd.Rows(intCount1).Cells("UED").Value
                    .Cells("NRP").Value = dgrd.Rows(intCount1).Cells("NRP").Value
                    .Cells("TRF").Value = dgrd.Rows(intCount1).Cells("TRF").Value
                    .Cells("RATE1").Value = dgrd.Rows(intCount1).Cells("RATE1").Value
                    .Cells("RATE2").Value = dgrd.Rows(intCount1).Cells("RATE2").Value
                    .Cells("RATE3").Value = dgrd.Rows(intCount1).Cells("RATE3").Value
                    .Cells("RATE4").Value = dgrd.Rows(intCount1).Cells("RATE4").Value
                    .Cells("RATE5").Value = dgrd.Rows(intCount1).Cells("RATE5").Value
                    .Cells("RATE6").Value = dgrd.Rows(intCount1).Cells("RATE6").Value
                    .Cells("RATE7").Value = dgrd.Rows(intCount1).Cells("RATE7").Value
                    .Cells("RATE8").Value = dgrd.Rows(intCount1).Cells("RATE8").Value
                    .Cells("RATE9").Value = dgrd.Rows(intCount1).Cells("RATE9").Value
                    .Cells("MFG_DATE").Value = dgrd.Rows(intCount1).Cells("MFG_DATE").Value
                    .Cells("EXP_DATE").Value = dgrd.Rows(intCount1).Cells("EXP_DATE").Value
                    .Cells("SCHEME_TYPE").Value = ""
                    .Cells("SCHEME_NO").Value = ""
                    ' The main ID marks the line as part of this combination, so its rows can be
                    ' found together.
                    .Cells("COMBI_MAIN_ID").Value = strCombiMainID
                    ' The order value grows by paid quantity times rate and is rounded to two
                    ' places. For example, 10 allocated, 2 free and a rate of 12.5 give 8 × 12.5 =
                    ' 100, so 250 becomes 350. A blank or non-numeric total or rate counts as 0
                    ' through Val.
                    txtOrderValue.Text = Math.Round(Val(txtOrderValue.Text) + ((dgrd.Rows(intCount1).Cells("ALLOC_QTY").Value - dgrd.Rows(intCount1).Cells("FREE_QTY").Value) * Val(dgrd.Rows(intCount1).Cells("RATE").Value)), 2)
                End With


            End If

            ' This test is independent of the paid test above, so a partly free row also yields a
            ' free line here.
            If dgrd.Rows(intCount1).Cells("FREE_QTY").Value > 0 Then
                dgFreeDetails.Rows.Add()
                With dgFreeDetails.Rows(dgFreeDetails.RowCount - 1)

                    .Cells("FREE_PROD_ID").Value = dgrd.Rows(intCount1).Cells("PROD_ID").Value
                    ' The free product and the main product are set to the same component and
                    ' batch, since the free goods are the component itself.
                    .Cells("MAIN_PROD_ID").Value = dgrd.Rows(intCount1).Cells("PROD_ID").Value
                    .Cells("MAIN_BATCH_ID").Value = dgrd.Rows(intCount1).Cells("BATCH_ID").Value
                    .Cells("FREE_PROD_CODE").Value = dgrd.Rows(intCount1).Cells("PROD_CODE").Value
                    .Cells("FREE_PROD_NAME").Value = dgrd.Rows(intCount1).Cells("PROD_NAME").Value
                    .Cells("LOB_ID").Value = dgrd.Rows(intCount1).Cells("LOB_ID").Value
                    .Cells("FREE_BATCH_ID").Value = dgrd.Rows(intCount1).Cells("BATCH_ID").Value

                    .Cells("MRP").Value = dgrd.Rows(intCount1).Cells("MRP").Value
                    .Cells("UED").Value = dgrd.Rows(intCount1).Cells("UED").Value
                    .Cells("NRP").Value = dgrd.Rows(intCount1).Cells("NRP").Value
                    .Cells("TRF").Value = dgrd.Rows(intCount1).Cells("TRF").Value
                    .Cells("RATE").Value = dgrd.Rows(intCount1).Cells("RATE").Value
                    .Cells("RATE1").Value = dgrd.Rows(intCount1).Cells("RATE1").Value
                    .Cells("RATE2").Value = dgrd.Rows(intCount1).Cells("RATE2").Value
                    .Cells("RATE3").Value = dgrd.Rows(intCount1).Cells("RATE3").Value
                    .Cells("RATE4").Value = dgrd.Rows(intCount1).Cells("RATE4").Value
                    .Cells("RATE5").Value = dgrd.Rows(intCount1).Cells("RATE5").Value
                    .Cells("RATE6").Value = dgrd.Rows(intCount1).Cells("RATE6").Value
                    .Cells("RATE7").Value = dgrd.Rows(intCount1).Cells("RATE7").Value
                    .Cells("RATE8").Value = dgrd.Rows(intCount1).Cells("RATE8").Value
                    .Cells("RATE9").Value = dgrd.Rows(intCount1).Cells("RATE9").Value
                    .Cells("RATE").Value = dgrd.Rows(intCount1).Cells("RATE").Value


                    ' Tax and octroi are looked up again for the same product, so the free line is
                    ' filled the same way as the paid line.
                    GetProdTaxOctroiInfo(dgrd.Rows(intCount1).Cells("PROD_ID").Value)
                    .Cells("TAX_RATE").Value = txtTax.Text
                    .Cells("Octroi").Value = txtOctroi.Text

                    .Cells("MFG_DATE").Value = dgrd.Rows(intCount1).Cells("MFG_DATE").Value
                    .Cells("EXP_DATE").Value = dgrd.Rows(intCount1).Cells("EXP_DATE").Value
                    ' The free line's ALLOC_QTY carries only the free quantity, for example 2 from
                    ' the row above, and none of it is added to the order value.
                    .Cells("ALLOC_QTY").Value = dgrd.Rows(intCount1).Cells("FREE_QTY").Value
                    .Cells("UCP").Value = dgrd.Rows(intCount1).Cells("ISUCP").Value
                    .Cells("SCHEME_TYPE").Value = ""
                    .Cells("SCHEME_NO").Value = ""
                    .Cells("MAIN_PROD_CODE").Value = dgrd.Rows(intCount1).Cells("PROD_CODE").Value
                    .Cells("MAIN_PROD_NAME").Value = dgrd.Rows(intCount1).Cells("PROD_NAME").Value
                    ' This matches the tag on the paid line, which keeps both lines of a split
                    ' component linked to the same combination.
                    .Cells("COMBI_MAIN_ID").Value = strCombiMainID
                End With

            End If

        Next intCount1

    End Sub
#End Region
End Class
