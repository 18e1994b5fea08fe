''' <summary>
''' Runs one retail sale from scan to saved invoice. Load reads three tax parameters, builds the
''' grid columns and fetches the customer, product and tax-element masters; each Enter in the item
''' box then turns a bar code into a batch row of grdProduct. Ending a quantity edit asks Get_Scheme
''' for matching schemes, rewrites that row's free quantity, price or discount rate, and may append
''' free rows through AddFreeProduct. Every change ends in CalculateTaxes, which fills grdTaxes,
''' dsTaxesElements and NetDocValue, and CmdSave sends these to the web service. New rows are
''' addressed by intProductCount, so it must always equal the number of data rows.
''' </summary>
Public Class FrmRetailOrderEntry

    ''' <summary>
    ''' These rights flags are passed to SetRightsAndlabels1 in the Load handler together with
    ''' strMnuItem, and are not read anywhere else in this class.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Read once in the Load handler, where it is passed to SetRightsAndlabels1 to decide the
    ''' rights and labels of this screen, so it has to hold its value before the form is loaded.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Closing the form gives the menus back through EnableMenus and then disposes the form, so it
    ''' cannot be shown again once closed.
    ''' </summary>
    Private Sub FrmRetailOrderEntry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' dsCust holds the customer masters from GetAccMasters. dsProduct holds the product masters in
    ''' Tables(0) plus a ColorCode table, and both the bar-code scan and AddFreeProduct narrow its
    ''' Tables(0).DefaultView with a RowFilter. DefaultView(0) therefore means the first row of
    ''' whichever filter ran last, and each of those methods resets the filter before setting its
    ''' own.
    ''' </summary>
    Dim dsCust As DataSet, dsProduct As DataSet
    ''' <summary>
    ''' Index at which the next product row is written: Rows.Add places a new data row in front of
    ''' the grid's empty new-row, and the code then fills Rows(intProductCount). It goes up after
    ''' each add, down by one in RowsRemoved and back to 0 on cancel. For example, after two scans
    ''' it is 2, so the third scan writes into Rows(2).
    ''' </summary>
    Dim intProductCount As Integer
    ''' <summary>
    ''' Running net value of the grid row being worked on in CalculateTaxes. It is set to 0 for each
    ''' row, and each element with EFFECT "A" adds its amount while "L" subtracts it, so element 10
    ''' captures whatever total has built up by the time it is reached.
    ''' </summary>
    Dim NetProdVal As Double
    ''' <summary>
    ''' Id of the invoice the last Save stored, which CmdDOSPrint prints.
    ''' </summary>
    Dim mstrDocId As String

    ''' <summary>
    ''' Tax options read in Load from the parameter file. CalculateTaxes compares the first two with
    ''' "TRUE" exactly, case included, and compares gstrTotOn upper-cased with "PRODUCT VALUE +
    ''' SALESTAX"; any other value takes the default branch.
    ''' </summary>
    Dim STaxonFreeMrpUCP As String
    Dim LSTaxonFreePTS As String
    Dim gstrTotOn As String

    ''' <summary>
    ''' The order matters: the parameters must be read before any tax is calculated, and the grid
    ''' columns must exist before FillCombo and the scans address cells by column name.
    ''' </summary>
    Private Sub FrmRetailOrderEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objbsMiscelleanous As New BusServices.bsMiscelleanous

        ' When "TRUE", MRP-taxed rows are taxed on the full QTY, free units included, instead of
        ' on QTY minus FREE_QTY.
        STaxonFreeMrpUCP = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnSTaxonFreeMrpUCP", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

        ' When "TRUE", rows not taxed on MRP are taxed on QTY times PRICE, free units included.
        LSTaxonFreePTS = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnLSTaxonFreePTS", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

        ' Decides whether the TOT element of CalculateTaxes is charged on the product value alone
        ' or on product value plus sales tax.
        gstrTotOn = objbsMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrTotOn", gstrFilePath_IbisParameter & "IbisParameters.xml", "")

        SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)


        FlxGridSettings()
        FillCombo()
        objbsMiscelleanous = Nothing
    End Sub


    ''' <summary>
    ''' Builds the columns of both grids in code. Their names are the keys every other method uses
    ''' to read and write cells, so renaming one here means changing every Cells(...) reference too.
    ''' Most grdProduct columns are hidden and only carry master, batch, scheme and computed amount
    ''' data for the later steps.
    ''' </summary>
    Private Sub FlxGridSettings()

        Dim intCol As Integer
        Try
            ' grdTaxes gets one row per element shown by CalculateTaxes: the id, its name, its
            ' rate and the signed value.
            With grdTaxes
                .Columns.Add("ELE_ID", "ELE_ID")
                .Columns("ELE_ID").Visible = False
                .Columns("ELE_ID").ReadOnly = True

                .Columns.Add("ELE_NAME", "Element Name")
                .Columns("ELE_NAME").Width = 150
                .Columns("ELE_NAME").ReadOnly = True

                .Columns.Add("ELE_RATE", "(%)")
                .Columns("ELE_RATE").Width = 35
                .Columns("ELE_RATE").ReadOnly = True

                .Columns.Add("ELE_VALUE", "Value")
                .Columns("ELE_VALUE").Width = 50
                .Columns("ELE_VALUE").ReadOnly = True
                .Columns("ELE_VALUE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' Programmatic sort mode turns off sorting on a header click. This keeps the rows
                ' in the order they were written, which the index-based writes rely on.
                For intCol = 0 To .Columns.Count - 1
                    .Columns(intCol).SortMode = DataGridViewColumnSortMode.Programmatic
                    .Columns(intCol).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomRight
                Next
            End With

            ' MAIN_PROD_ID ties each row to the scanned product that owns it. A scanned row has
            ' MAIN_PROD_ID, PROD_ID and FREE_PROD_ID all equal, while a free row from
            ' AddFreeProduct keeps the main product in MAIN_PROD_ID. The delete and quantity-edit
            ' handlers use this link to remove a product together with its free rows.
            With grdProduct
                .Columns.Add("MAIN_PROD_ID", "MAIN_PROD_ID")
                .Columns("MAIN_PROD_ID").Visible = False
                .Columns("MAIN_PROD_ID").ReadOnly = True

                .Columns.Add("PROD_ID", "PROD_ID")
                .Columns("PROD_ID").Visible = False
                .Columns("PROD_ID").ReadOnly = True

                .Columns.Add("FREE_PROD_ID", "FREE_PROD_ID")
                .Columns("FREE_PROD_ID").Visible = False
                .Columns("FREE_PROD_ID").ReadOnly = True


                .Columns.Add("PROD_CODE", "Item Code")
                .Columns("PROD_CODE").Width = 85
                .Columns("PROD_CODE").ReadOnly = True

                .Columns.Add("PROD_NAME", "Item Name")
                .Columns("PROD_NAME").Width = 250
                .Columns("PROD_NAME").ReadOnly = True

                .Columns.Add("PACKS_PER_CARTON", "PACKS_PER_CARTON")
                .Columns("PACKS_PER_CARTON").Visible = False
                .Columns("PACKS_PER_CARTON").ReadOnly = True

                .Columns.Add("CARTON_PER_SHIPPER", "CARTON_PER_SHIPPER")
                .Columns("CARTON_PER_SHIPPER").Visible = False
                .Columns("CARTON_PER_SHIPPER").ReadOnly = True

                .Columns.Add("LOB_ID", "Lob id")
                .Columns("LOB_ID").Visible = False
                .Columns("LOB_ID").ReadOnly = True

                .Columns.Add("LOB_NAME", "Division")
                .Columns("LOB_NAME").Visible = False
                .Columns("LOB_NAME").ReadOnly = True

                ' UCP is copied from the batch and passed on with the saved row; the scan itself
                ' looks batches up with the product master's UCP.
                .Columns.Add("UCP", "UCP")
                .Columns("UCP").Visible = False
                .Columns("UCP").ReadOnly = True

                .Columns.Add("BATCH_CNTL", "BATCH_CNTL")
                .Columns("BATCH_CNTL").Visible = False
                .Columns("BATCH_CNTL").ReadOnly = True

                .Columns.Add("BATCH_ID", "Batch")
                .Columns("BATCH_ID").Width = 65
                .Columns("BATCH_ID").ReadOnly = True

                .Columns.Add("MRP", "MRP")
                .Columns("MRP").Visible = False
                .Columns("MRP").ReadOnly = True

                .Columns.Add("UED", "UED")
                .Columns("UED").Visible = False
                .Columns("UED").ReadOnly = True

                .Columns.Add("NRP", "NRP")
                .Columns("NRP").Visible = False
                .Columns("NRP").ReadOnly = True

                .Columns.Add("TRF", "TRF")
                .Columns("TRF").Visible = False
                .Columns("TRF").ReadOnly = True

                .Columns.Add("RATE1", "RATE1")
                .Columns("RATE1").Visible = False
                .Columns("RATE1").ReadOnly = True

                .Columns.Add("RATE2", "RATE2")
                .Columns("RATE2").Visible = False
                .Columns("RATE2").ReadOnly = True

                .Columns.Add("RATE3", "RATE3")
                .Columns("RATE3").Visible = False
                .Columns("RATE3").ReadOnly = True

                .Columns.Add("RATE4", "RATE4")
                .Columns("RATE4").Visible = False
                .Columns("RATE4").ReadOnly = True

                .Columns.Add("RATE5", "RATE5")
                .Columns("RATE5").Visible = False
                .Columns("RATE5").ReadOnly = True

                .Columns.Add("RATE6", "RATE6")
                .Columns("RATE6").Visible = False
                .Columns("RATE6").ReadOnly = True

                .Columns.Add("RATE7", "RATE7")
                .Columns("RATE7").Visible = False
                .Columns("RATE7").ReadOnly = True

                .Columns.Add("RATE8", "RATE8")
                .Columns("RATE8").Visible = False
                .Columns("RATE8").ReadOnly = True

                .Columns.Add("RATE9", "RATE9")
                .Columns("RATE9").Visible = False
                .Columns("RATE9").ReadOnly = True

                .Columns.Add("AVL_QTY", "Stock")
                .Columns("AVL_QTY").Width = 60
                .Columns("AVL_QTY").ReadOnly = True
                .Columns("AVL_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' PRICE is the unit value every amount in CalculateTaxes uses. RATE keeps the
                ' tax-exclusive rate from the scan so that a quantity edit can reset PRICE before
                ' a price-discount scheme overwrites it again.
                .Columns.Add("PRICE", "Rate")
                .Columns("PRICE").Width = 55
                .Columns("PRICE").ReadOnly = True
                .Columns("PRICE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("RATE", "Rate")
                .Columns("RATE").Visible = False
                .Columns("RATE").ReadOnly = True
                .Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


                ' QTY is the only column the cashier can edit. The EditingControlShowing handler
                ' limits typing in it to digits, and ending an edit starts the scheme lookup.
                .Columns.Add("QTY", "Qty")
                .Columns("QTY").Width = 65
                .Columns("QTY").ReadOnly = False
                .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' FREE_QTY is filled by the scheme logic. Element 02 values it at PRICE, and the
                ' sales-tax and TOT bases subtract it from QTY.
                .Columns.Add("FREE_QTY", "Free Qty")
                .Columns("FREE_QTY").Width = 65
                .Columns("FREE_QTY").ReadOnly = True
                .Columns("FREE_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' DISC_RATE is a percentage set by schemes S000010 and S000005. Element 03 applies
                ' it to the units that are not free.
                .Columns.Add("DISC_RATE", "Disc(%) Rate")
                .Columns("DISC_RATE").Visible = False
                .Columns("DISC_RATE").ReadOnly = True
                .Columns("DISC_RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("EXP_DATE", "Exp Date")
                .Columns("EXP_DATE").Visible = False
                .Columns("EXP_DATE").ReadOnly = True

                .Columns.Add("MFG_DATE", "Mfg Date")
                .Columns("MFG_DATE").Visible = False
                .Columns("MFG_DATE").ReadOnly = True

                ' TAX_RATE, TOT_PER and SURCHG_PER are copied from the product master columns
                ' LTAX_RATE, TAX2 and TAX1. They are the percentages for elements 11, 25 and 99 in
                ' CalculateTaxes.
                .Columns.Add("TAX_RATE", "Tax(%)")
                .Columns("TAX_RATE").Visible = False
                .Columns("TAX_RATE").ReadOnly = True

                .Columns.Add("TOT_PER", "TOT_PER")
                .Columns("TOT_PER").Visible = False
                .Columns("TOT_PER").ReadOnly = True

                .Columns.Add("SURCHG_PER", "SURCHG_PER")
                .Columns("SURCHG_PER").Visible = False
                .Columns("SURCHG_PER").ReadOnly = True

                ' TAXON_MRP "Y" makes element 11 work out the taxable value back from MRP instead
                ' of from PRICE.
                .Columns.Add("TAXON_MRP", "TAXON_MRP")
                .Columns("TAXON_MRP").Visible = False
                .Columns("TAXON_MRP").ReadOnly = True

                .Columns.Add("SCHEME_NO", "SCHEME_NO")
                .Columns("SCHEME_NO").Visible = False
                .Columns("SCHEME_NO").ReadOnly = True

                .Columns.Add("SCHEME_TYPE", "SCHEME_TYPE")
                .Columns("SCHEME_TYPE").Visible = False
                .Columns("SCHEME_TYPE").ReadOnly = True

                ' The amount columns from GROSS_AMT to SURCHARGE are written only by
                ' CalculateTaxes, one per element id, and are worked out again on every call.
                .Columns.Add("GROSS_AMT", "GROSS_AMT")
                .Columns("GROSS_AMT").Visible = False
                .Columns("GROSS_AMT").ReadOnly = True

                .Columns.Add("QTY_DISC", "QTY_DISC")
                .Columns("QTY_DISC").Visible = False
                .Columns("QTY_DISC").ReadOnly = True

                .Columns.Add("PROD_DISC", "PROD_DISC")
                .Columns("PROD_DISC").Visible = False
                .Columns("PROD_DISC").ReadOnly = True

                .Columns.Add("NET_AMT", "NET_AMT")
                .Columns("NET_AMT").Visible = False
                .Columns("NET_AMT").ReadOnly = True

                .Columns.Add("SALES_TAX", "SALES_TAX")
                .Columns("SALES_TAX").Visible = False
                .Columns("SALES_TAX").ReadOnly = True

                .Columns.Add("TOT", "TOT")
                .Columns("TOT").Visible = False
                .Columns("TOT").ReadOnly = True

                .Columns.Add("SURCHARGE", "SURCHARGE")
                .Columns("SURCHARGE").Visible = False
                .Columns("SURCHARGE").ReadOnly = True

                .Columns(0).Width = 10
                For intCol = 0 To .Columns.Count - 1
                    .Columns(intCol).SortMode = DataGridViewColumnSortMode.Programmatic
                    .Columns(intCol).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Next

            End With

        Catch Ex As Exception
            ' Every handler in this form follows the same error pattern: the message goes to
            ' txtInformation and an ApplicationException is thrown, carrying the form's type name
            ' and the failing method's name.
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & ":" & Ex.TargetSite.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the three master sets the form depends on and fills the payment modes. It runs once
    ''' from Load, so calling it again would add the payment modes a second time.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim objBusORder As New BusServices.bsOrderEntry
            Dim objWsORder As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry
            Dim objSnDOrder As New BusServices.WsOrderEntry.SndOrderEntry

            ' ErrorMessage is emptied first because only GetAccMasters receives objSnDOrder. A
            ' non-empty message afterwards therefore comes from that call and is shown, but
            ' loading goes on.
            objSnDOrder.ErrorMessage = ""
            dsCust = objBusORder.GetAccMasters(gStrLOBCode, gStrLocCode, gStrCompCode, objSnDOrder)
            dsProduct = objWsORder.GetHoProdMasters(gStrLOBCode, gStrLocCode, gStrCompCode, "", gStrLocCode)
            ' dsElements replaces the empty DataSet the field starts with. Its Tables(0) lists the
            ' price elements (ELE_ID, EFFECT, ELE_POSITION and so on) that CalculateTaxes walks in
            ' row order for every product row.
            dsElements = objWsORder.GetElementInfo(gStrLocCode)
            If objSnDOrder.ErrorMessage <> "" Then
                MsgBox(objSnDOrder.ErrorMessage, MsgBoxStyle.Information, "Message")
            End If
            objBusORder = Nothing
            objWsORder = Nothing

            ' The payment-mode list is fixed in code; the panel that holds it is created hidden by
            ' the designer.
            cmbPaymentMode.Items.Add("Cheque")
            cmbPaymentMode.Items.Add("Cash")
            cmbPaymentMode.Items.Add("Credit Card")
            cmbPaymentMode.Items.Add("Debit Card")


        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Only Enter does anything. It looks up the typed or scanned bar code in the product master,
    ''' picks a colour from the twelfth character, asks for batches of that product, rejects a
    ''' product and batch already in the grid, and writes a new row from the first batch. Every path
    ''' that does not exit early puts the prompt text back and selects it, so the next scan replaces
    ''' it.
    ''' </summary>
    Private Sub txtProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProduct.KeyDown
        Try
            Dim objBusBatches As New BusServices.bsBatch, dsBatch As New DataSet
            Dim objBusCommon As New BusServices.bsCommon
            Dim strColor, strProdID As String

            If e.KeyCode = Keys.Enter Then
                If dsProduct.Tables(0).Rows.Count > 0 Then
                    dsProduct.Tables(0).DefaultView.RowFilter = ""
                    ' The bar code must match BAR_CODE exactly after trimming; several matches are
                    ' allowed, and only the first row of the view is used.
                    dsProduct.Tables(0).DefaultView.RowFilter = "BAR_CODE = '" & Trim(txtProduct.Text) & "'"
                    If dsProduct.Tables(0).DefaultView.Count > 0 Then
                        strProdID = dsProduct.Tables(0).DefaultView(0).Item("PROD_ID")
                        If dsProduct.Tables(0).Rows.Count > 0 Then
                            dsProduct.Tables("ColorCode").DefaultView.RowFilter = ""
                            ' The twelfth character of the scanned text is looked up as a CODE in
                            ' the ColorCode table; its Name becomes strColor, and "%" is used when
                            ' no row matches.
                            dsProduct.Tables("ColorCode").DefaultView.RowFilter = "CODE='" & Trim(Mid(txtProduct.Text, 12, 1)) & "'"
                            If dsProduct.Tables("ColorCode").DefaultView.Count > 0 Then
                                strColor = dsProduct.Tables("ColorCode").DefaultView(0).Item("Name")
                            Else
                                strColor = "%"
                            End If
                        Else
                            strColor = "%"
                        End If


                        ' strColor goes in the same argument position that AddFreeProduct fills
                        ' with a batch id. The colour name, or "%", therefore decides which
                        ' batches come back, and the product master's UCP is passed with it.
                        dsBatch = objBusBatches.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, _
                                                                    strProdID, strColor, _
                                                                    dsProduct.Tables(0).DefaultView(0).Item("UCP"), _
                                                                    gStrLocState, True, False)
                        ' Rejects the scan when a row of the same product already carries strColor
                        ' as its BATCH_ID. Exit Sub skips the prompt reset, so the scanned text
                        ' stays in the box.
                        If dsBatch.Tables(0).Rows.Count > 0 Then
                            Dim i As Integer
                            For i = 0 To grdProduct.Rows.Count - 1
                                If strProdID = grdProduct.Rows(i).Cells("MAIN_PROD_ID").Value Then
                                    If strColor = grdProduct.Rows(i).Cells("BATCH_ID").Value Then
                                        MsgBox("Duplicate Product!!!", MsgBoxStyle.Information, "Message")
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                        ' Without a batch row there is nothing to price, so the cashier sees "No
                        ' Available Stock" and nothing is added.
                        If dsBatch.Tables(0).Rows.Count > 0 Then
                            ' All three ids get the scanned product, which makes this row the
                            ' owner of any free rows added later for it.
                            grdProduct.Rows.Add()
                            grdProduct.Rows(intProductCount).Cells("PROD_ID").Value = strProdID
                            grdProduct.Rows(intProductCount).Cells("FREE_PROD_ID").Value = strProdID
                            grdProduct.Rows(intProductCount).Cells("MAIN_PROD_ID").Value = strProdID

                            grdProduct.Rows(intProductCount).Cells("PROD_CODE").Value = dsProduct.Tables(0).DefaultView(0).Item("PROD_CODE")
                            grdProduct.Rows(intProductCount).Cells("PROD_NAME").Value = dsProduct.Tables(0).DefaultView(0).Item("PROD_NAME")

                            grdProduct.Rows(intProductCount).Cells("CARTON_PER_SHIPPER").Value = dsProduct.Tables(0).DefaultView(0).Item("CARTON_PER_SHIPPER")
                            grdProduct.Rows(intProductCount).Cells("PACKS_PER_CARTON").Value = dsProduct.Tables(0).DefaultView(0).Item("PACKS_PER_CARTON")
                            grdProduct.Rows(intProductCount).Cells("LOB_ID").Value = dsProduct.Tables(0).DefaultView(0).Item("LOB_ID")
                            grdProduct.Rows(intProductCount).Cells("LOB_NAME").Value = dsProduct.Tables(0).DefaultView(0).Item("LOB_NAME")
                            grdProduct.Rows(intProductCount).Cells("BATCH_CNTL").Value = dsProduct.Tables(0).DefaultView(0).Item("BATCH_ITEM")
                            ' Only the first batch row of the result is used for batch id, prices,
                            ' stock and dates.
                            grdProduct.Rows(intProductCount).Cells("BATCH_ID").Value = dsBatch.Tables(0).DefaultView(0).Item("BATCH_ID")
                            grdProduct.Rows(intProductCount).Cells("MRP").Value = dsBatch.Tables(0).DefaultView(0).Item("MRP")
                            grdProduct.Rows(intProductCount).Cells("UED").Value = dsBatch.Tables(0).DefaultView(0).Item("UED")
                            grdProduct.Rows(intProductCount).Cells("NRP").Value = dsBatch.Tables(0).DefaultView(0).Item("NRP")
                            grdProduct.Rows(intProductCount).Cells("TRF").Value = dsBatch.Tables(0).DefaultView(0).Item("TRF")

                            grdProduct.Rows(intProductCount).Cells("RATE1").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE1")
                            grdProduct.Rows(intProductCount).Cells("RATE2").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE2")
                            grdProduct.Rows(intProductCount).Cells("RATE3").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE3")
                            grdProduct.Rows(intProductCount).Cells("RATE4").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE4")
                            grdProduct.Rows(intProductCount).Cells("RATE5").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE5")
                            grdProduct.Rows(intProductCount).Cells("RATE6").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE6")
                            grdProduct.Rows(intProductCount).Cells("RATE7").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE7")
                            grdProduct.Rows(intProductCount).Cells("RATE8").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE8")
                            grdProduct.Rows(intProductCount).Cells("RATE9").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE9")

                            ' Takes the tax out of a tax-inclusive MRP: MRP - MRP*t/(100+t), which
                            ' equals MRP*100/(100+t). For example, MRP 112 with LTAX_RATE 12 gives
                            ' 112 - 1344/112 = 100.00, which is stored as text in both RATE and
                            ' PRICE.
                            Dim iRate As Double = 0
                            iRate = Val(dsBatch.Tables(0).DefaultView(0).Item("MRP")) - Val((dsBatch.Tables(0).DefaultView(0).Item("MRP") * dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")) / (100 + dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")))
                            grdProduct.Rows(intProductCount).Cells("RATE").Value = Format(Math.Round(iRate, 2), "0.00")
                            grdProduct.Rows(intProductCount).Cells("PRICE").Value = Format(Math.Round(iRate, 2), "0.00")

                            grdProduct.Rows(intProductCount).Cells("AVL_QTY").Value = dsBatch.Tables(0).DefaultView(0).Item("AVL_QTY")
                            grdProduct.Rows(intProductCount).Cells("TAX_RATE").Value = dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")
                            grdProduct.Rows(intProductCount).Cells("TAXON_MRP").Value = dsProduct.Tables(0).DefaultView(0).Item("TAXOnMRP")
                            grdProduct.Rows(intProductCount).Cells("TOT_PER").Value = dsProduct.Tables(0).DefaultView(0).Item("TAX2")
                            grdProduct.Rows(intProductCount).Cells("SURCHG_PER").Value = dsProduct.Tables(0).DefaultView(0).Item("TAX1")

                            grdProduct.Rows(intProductCount).Cells("EXP_DATE").Value = dsBatch.Tables(0).DefaultView(0).Item("EXP_DATE")
                            grdProduct.Rows(intProductCount).Cells("MFG_DATE").Value = dsBatch.Tables(0).DefaultView(0).Item("MFG_DATE")
                            grdProduct.Rows(intProductCount).Cells("UCP").Value = dsBatch.Tables(0).DefaultView(0).Item("UCP")

                            ' A new row starts at quantity 1. Setting the cell in code does not
                            ' raise CellEndEdit, so schemes are only looked up once the cashier
                            ' edits the quantity, and CalculateTaxes is called directly here
                            ' instead.
                            grdProduct.Rows(intProductCount).Cells("QTY").Value = "1"
                            Call CalculateTaxes()

                            ' Incremented only after the row is filled and totalled, so it still
                            ' pointed at this row during CalculateTaxes.
                            intProductCount = intProductCount + 1
                        Else
                            MsgBox("No Available Stock !!!", MsgBoxStyle.Information, "Message")
                        End If
                    Else
                        MsgBox("Bar Code Not Found !!!", MsgBoxStyle.Information, "Message")
                    End If
                End If
                txtProduct.Text = "Start Typing/Scanning  Item's Bar Code..."
                txtProduct.SelectAll()
                txtProduct.Focus()
            End If

        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProduct.KeyPress
        Try

        Catch Ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Clears the prompt only when the box still holds the exact prompt text, so a real code typed
    ''' earlier is kept.
    ''' </summary>
    Private Sub txtProduct_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtProduct.MouseClick
        If txtProduct.Text = "Start Typing/Scanning  Item's Bar Code..." Then
            txtProduct.Text = ""
        End If
    End Sub

    Private Sub txtProduct_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProduct.MouseEnter

    End Sub

    Private Sub txtProduct_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProduct.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only when a QTY edit ends. It removes the rows earlier schemes added for this product,
    ''' resets FREE_QTY and PRICE, gets the schemes valid for the new quantity, and applies each
    ''' returned scheme row in turn. Free goods, price discounts and rate discounts all write into
    ''' the current row or add free rows, and the totals are worked out again at the end.
    ''' </summary>
    Private Sub grdProduct_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProduct.CellEndEdit
        If grdProduct.CurrentCell.ColumnIndex = grdProduct.Columns("QTY").Index Then
            Dim objbsCommon As New BusServices.bsCommon
            Dim dtSchemeTable As New DataTable
            Dim r As DataRow
            Dim dblGrpFreeQty, dblGrpBaseQty, dblBaseQty, dblFreeQty, dblValue, freeqty, dbltemp, dblDiscValue As Double
            Dim dblGrpTotFreeQty As Long
            Dim strFreeProdId, strSchemeType, tempSchemename, strRateDiscPercNo As String
            Dim lnggrpmulttosub, lngmod, QualQty As Long
            'Validation if the entered product is already having a scheme

            With objbsCommon

                Dim i As Integer
                ' Goes from the last row to the first so that RemoveAt does not shift rows still
                ' to be visited; the edited row itself is kept. Each removal raises RowsRemoved,
                ' which works out the totals again and decrements intProductCount.
                For i = grdProduct.Rows.Count - 1 To 1 Step -1
                    If grdProduct.Rows(i).Cells("MAIN_PROD_ID").Value = grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value And _
                        i <> grdProduct.CurrentCell.RowIndex Then grdProduct.Rows.RemoveAt(i)
                Next
                ' Resetting FREE_QTY and restoring PRICE from RATE means a lower quantity drops
                ' the effect of a scheme that no longer applies.
                grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_QTY").Value = 0
                grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PRICE").Value = grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("RATE").Value
                dbltemp = 0
                ' dbltemp starts as the entered quantity; exclusive same-product free units are
                ' added to it and it becomes the new QTY.
                dbltemp = Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value)
                ' The quantity is passed as both allocated and order quantity, and the order value
                ' is passed as 0, so value-based slabs are checked against 0. dbltemp is passed by
                ' reference and comes back holding the order quantity.
                dtSchemeTable = Get_Scheme(gStrCompCode, gStrLocCode, grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value, Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value), gStrLoginDate, gStrLocCode, "", "", "", "", "D", strFreeProdId, tempSchemename, strSchemeType, dblGrpFreeQty, Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value), dbltemp, gstrFilePath_IbisParameter & "IbisParameters.xml", 0, False, False, 0, dblDiscValue, strRateDiscPercNo, "", False, 0, Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value))

                dblBaseQty = 0
                ' The whole entered quantity is the base from which the free-goods scheme sets are
                ' counted.
                dblGrpBaseQty = Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value)
                Dim intSchemeRow As Integer
                ' Scheme rows are read by index from Rows, which ignores the RowFilter that is set
                ' on DefaultView further down in the loop.
                For intSchemeRow = 0 To dtSchemeTable.Rows.Count - 1
                    r = dtSchemeTable.Rows(intSchemeRow)
                    'Calculate Grp Free Qty
                    If r.Item("SCHEME_TYPE") = "S000001" Or r.Item("SCHEME_TYPE") = "S000002" Then
                        If r.Item("IS_EXCLUSIVE") = "Y" Then
                            lnggrpmulttosub = Floor_Number(dblGrpBaseQty / r.Item("BASE_VALUE"))
                            lngmod = dblGrpBaseQty Mod r.Item("BASE_VALUE")
                            QualQty = r.Item("BASE_VALUE")
                        Else
                            lnggrpmulttosub = Floor_Number(dblGrpBaseQty / (r.Item("BASE_VALUE") + r.Item("FREE_VALUE")))
                            lngmod = dblGrpBaseQty Mod (r.Item("BASE_VALUE") + r.Item("FREE_VALUE"))
                            QualQty = r.Item("BASE_VALUE") + r.Item("FREE_VALUE")
                        End If
                        dblGrpTotFreeQty = lnggrpmulttosub * r.Item("FREE_VALUE")


                        ' A blank free_prod_id means the free units are of the same product as the
                        ' scanned row.
                        If Trim(r.Item("free_prod_id")) <> "" Then
                            strFreeProdId = r.Item("free_prod_id")
                        Else
                            strFreeProdId = grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value
                        End If
                        ' Only exclusive same-product free units raise the quantity: in the
                        ' example above QTY goes from 25 to 27, with 2 of them shown as free.
                        If strFreeProdId = grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value _
                             And r.Item("IS_EXCLUSIVE") = "Y" Then
                            dbltemp = dbltemp + dblGrpTotFreeQty
                        End If
                        dblBaseQty = dblGrpTotFreeQty
                        strSchemeType = r.Item("SCHEME_TYPE")
                        tempSchemename = r.Item("scheme_no")
                    ElseIf r.Item("SCHEME_TYPE") <> "S000005" Then
                        dblBaseQty = r.Item("BASE_VALUE")
                        strFreeProdId = ""
                        strSchemeType = r.Item("SCHEME_TYPE")
                        tempSchemename = r.Item("scheme_no")
                    End If
                    'to get rate discount from finance entered qty more than base qty for other dispatch
                    With dtSchemeTable
                        .DefaultView.RowFilter = " SCHEME_TYPE = 'S000005'"
                        dblDiscValue = 0
                        strRateDiscPercNo = 0
                        If .DefaultView.Count > 0 Then
                            dblDiscValue = .DefaultView(0).Item("BASE_VALUE")
                            strRateDiscPercNo = .DefaultView(0).Item("scheme_no")
                        End If
                        .DefaultView.RowFilter = " SCHEME_TYPE = 'S000010'"
                        dblFreeQty = 0
                        If .DefaultView.Count > 0 Then
                            strSchemeType = .DefaultView(0).Item("SCHEME_TYPE")
                            dblFreeQty = .DefaultView(0).Item("FREE_VALUE")
                            dblBaseQty = .DefaultView(0).Item("BASE_VALUE")
                            tempSchemename = .DefaultView(0).Item("scheme_no")
                        End If
                    End With
                    r = Nothing

                    ' strSchemeType may still hold the type from an earlier pass when the current
                    ' row set nothing, and freeqty carries the fractional free units left over
                    ' from one pass to the next.
                    Select Case strSchemeType
                        Case "S000001", "S000002"
                            ' When the free product is the scanned product, the free units are
                            ' shown on the same row instead of on a new one. FREE_QTY is cut down
                            ' to whole units with Int, and the cut-off fraction stays in freeqty.
                            If grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value = strFreeProdId Then
                                If Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value) <> 0 And dblGrpTotFreeQty <> 0 Then
                                    dblBaseQty = dblGrpTotFreeQty / Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value) * Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value)
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_QTY").Value = dblBaseQty + freeqty
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_QTY").Value = Int(Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_QTY").Value))
                                    freeqty = dblBaseQty + freeqty - Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_QTY").Value)
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_TYPE").Value = strSchemeType
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_NO").Value = tempSchemename
                                    ' Writing QTY from code does not raise CellEndEdit again, so
                                    ' there is no second scheme lookup.
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value = dbltemp
                                    grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_PROD_ID").Value = strFreeProdId
                                End If
                            Else
                                ' A different free product is added as its own row, locked and
                                ' owned by this one, and only when at least one whole unit
                                ' results. The current row's BATCH_ID is passed as the batch to
                                ' look up for the free product.
                                grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("FREE_PROD_ID").Value = strFreeProdId
                                dblBaseQty = dblGrpTotFreeQty / Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value) * Val(Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value))
                                dblValue = dblBaseQty + freeqty
                                dblValue = Int(Val(dblValue))
                                freeqty = dblBaseQty + freeqty - Val(dblValue)
                                If dblValue > 0 Then
                                    Call AddFreeProduct(strFreeProdId, dblValue, grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PROD_ID").Value, grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("BATCH_ID").Value, strSchemeType, tempSchemename)
                                End If
                            End If
                        ' A price discount replaces PRICE with the scheme's BASE_VALUE; RATE keeps
                        ' the original, so the next quantity edit starts again from it.
                        Case "S000004" 'Price Discount
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_TYPE").Value = strSchemeType
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_NO").Value = tempSchemename
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("PRICE").Value = dblBaseQty
                        ' Works out DISC_RATE as whole sets times free value, as a percentage of quantity.
                        ' With quantity 25, base 10 and free 5 this is floor(2.5)*5*100/25 = 40,
                        ' which element 03 then uses as a percentage of PRICE.
                        Case "S000010"
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_TYPE").Value = strSchemeType
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_NO").Value = tempSchemename
                            grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("DISC_RATE").Value = Math.Round((Math.Floor(Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value) / dblBaseQty) * (dblFreeQty)) * 100 / Val(grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("QTY").Value), 2)
                    End Select

                    ' A rate discount is applied last, so on the same row it replaces the scheme
                    ' type, number and DISC_RATE set by S000010.
                    If Val(dblDiscValue) <> 0 Then
                        grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_TYPE").Value = "S000005"
                        grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("SCHEME_NO").Value = strRateDiscPercNo
                        grdProduct.Rows(grdProduct.CurrentCell.RowIndex).Cells("DISC_RATE").Value = dblDiscValue
                    End If
                Next
            End With

            ' Totals are worked out once, after all scheme rows are applied, and this also covers
            ' the free rows just added.
            Call CalculateTaxes()
        End If
    End Sub

    ''' <summary>
    ''' dsElements is the element master, whose ELE_VALUE column sums each element over all rows on
    ''' every calculation. dsTaxesElements is rebuilt by CalculateTaxes as one row per element and
    ''' rate, plus the rounding row, and CmdSave sends a copy of it.
    ''' </summary>
    Dim dsElements As New DataSet, dsTaxesElements As New DataSet

    ''' <summary>
    ''' Asks the web service for schemes of the product, then keeps only the rows that share the key
    ''' combination of the first row once sorted by acc_id, tax_base, CUST_TYPE_ID and loc_id, and
    ''' whose slab range holds the chosen quantity or value. It returns a new table of those rows in
    ''' sorted order, or an empty one when the service finds nothing. Whatever the service set, it
    ''' hands back blnIsMultiple True, lngMultiple 0 and strSchemeType "".
    ''' </summary>
    Public Function Get_Scheme(ByVal strComId As String, _
                               ByVal strLobId As String, _
                               ByVal strPROD_ID As String, _
                               ByVal dblAllocatedQty As Double, _
                               ByVal dtApplyDate As Date, _
                               ByVal strLOC_ID As String, _
                               ByVal strCustType As String, _
                               ByVal strTaxBase As String, _
                               ByVal strACC_ID As String, _
                               ByVal strInst_id As String, _
                               ByVal strSchBaseType As String, _
                               ByRef strFreeProd_id As String, _
                               ByRef strSchemeNo As String, _
                               ByRef strSchemeType As String, _
                               ByRef dblfreeQty As Double, _
                               ByVal dblOrderQty As Double, _
                               ByRef dblRefOrderQty As Double, _
                               ByVal StrFilePath As String, _
                              Optional ByRef dblOrderValue As Double = 0, Optional ByVal blnCalOrdRefQty As Boolean = False, Optional ByRef blnIsMultiple As Boolean = False, Optional ByRef lngMultiple As Long = 0, Optional ByRef strRateDiscPerc As String = "", Optional ByRef strRateDiscPercNo As String = "", Optional ByVal strcall As String = "", Optional ByVal isGracePeriodCall As Boolean = False, Optional ByRef dblInvValue As Double = 0, Optional ByRef OrdQty As Double = 0) As DataTable

        Dim objWsSchemeMaster As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry
        Dim dtSchemeTable As New DataSet
        Dim objBsMisc As New BusServices.bsMiscelleanous
        Dim strVal1, strVal As String
        Dim strMulSchemeAdd, strWhere, strWhere1 As String
        Dim lngOrdQty As Long
        Try
            dtSchemeTable = objWsSchemeMaster.Get_Scheme(strComId, strLobId, strPROD_ID, dblAllocatedQty, dtApplyDate, strLOC_ID, strCustType, strTaxBase, strACC_ID, strInst_id, strSchBaseType, strFreeProd_id, strSchemeNo, strSchemeType, dblfreeQty, dblOrderQty, dblRefOrderQty, dblOrderValue, blnCalOrdRefQty, blnIsMultiple, lngMultiple, strRateDiscPerc, strRateDiscPercNo, strcall, isGracePeriodCall)
            ' gblnSchemeSlabOrdQtyWise is compared with "TRUE" case included, unlike
            ' gstrDiscSchemeOnQty below, which is upper-cased first.
            strVal = objBsMisc.returnParamValue(strComId, strLobId, strLOC_ID, "gblnSchemeSlabOrdQtyWise", StrFilePath, strcall)
            blnIsMultiple = True
            lngMultiple = 0
            strSchemeType = ""
            If dtSchemeTable.Tables(0).Rows.Count <> 0 Then
                Dim r As DataRowView
                ' Sorting puts one row first, and its four key values become equality conditions,
                ' so rows set up for any other key combination are left out.
                dtSchemeTable.Tables(0).DefaultView.Sort = " acc_id , tax_base , CUST_TYPE_ID , loc_id "
                r = dtSchemeTable.Tables(0).DefaultView.Item(0)
                ' Each key value is turned into a quoted literal for the RowFilter expression; the
                ' marker values NA, X and NAN are quoted as they stand.
                strVal1 = IIf(r.Item("acc_id") = "NA", "'NA'", "'" & Trim(r.Item("acc_id")) & "'")
                strWhere = " acc_id = " & strVal1 & " and "
                strVal1 = IIf(r.Item("tax_base") = "X", "'X'", "'" & Trim(r.Item("tax_base") & "'"))
                strWhere = strWhere & " tax_base = " & strVal1 & " and "
                strVal1 = IIf(r.Item("CUST_TYPE_ID") = "NA", "'NA'", "'" & Trim(r.Item("CUST_TYPE_ID") & "'"))
                strWhere = strWhere & " CUST_TYPE_ID = " & strVal1 & " and "
                strVal1 = IIf(r.Item("loc_id") = "NAN", "'NAN'", "'" & Trim(r.Item("loc_id") & "'"))
                strWhere = strWhere & " loc_id = " & strVal1 & " and "
                r = Nothing
                strMulSchemeAdd = objBsMisc.returnParamValue(strComId, strLobId, strLOC_ID, "gstrDiscSchemeOnQty", StrFilePath, strcall)
                ' The type of the first sorted row alone decides the slab test. An S000006 scheme,
                ' or an S000005 scheme while gstrDiscSchemeOnQty is not TRUE, is checked against
                ' dblOrderValue, so a value of 0 only matches a slab starting at 0 or below.
                If dtSchemeTable.Tables(0).DefaultView.Item(0).Item("SCHEME_TYPE") = "S000006" Or (dtSchemeTable.Tables(0).DefaultView.Item(0).Item("SCHEME_TYPE") = "S000005" And UCase(strMulSchemeAdd) <> "TRUE") Then

                    strWhere = strWhere & " FROM_SLAB <=" & dblOrderValue & " and  UPTO_SLAB >= " & dblOrderValue & " "
                    dtSchemeTable.Tables(0).DefaultView.RowFilter = strWhere
                ElseIf strVal = "TRUE" Then
                    If blnCalOrdRefQty Then
                        strWhere = "(" & strWhere & " FROM_SLAB <=" & OrdQty & " and  UPTO_SLAB >= " & OrdQty & " ) "
                    Else
                        strWhere = "(" & strWhere & " FROM_SLAB <=" & OrdQty & " and  UPTO_SLAB >= " & OrdQty & "  ) "
                    End If
                    dtSchemeTable.Tables(0).DefaultView.RowFilter = strWhere
                Else
                    If blnCalOrdRefQty Then
                        strWhere = "(" & strWhere & " FROM_SLAB <=" & dblOrderQty & " and  UPTO_SLAB >= " & dblOrderQty & " ) "
                    Else
                        strWhere = "(" & strWhere & " FROM_SLAB <=" & dblAllocatedQty & " and  UPTO_SLAB >= " & dblAllocatedQty & "  ) "
                    End If
                    dtSchemeTable.Tables(0).DefaultView.RowFilter = strWhere
                End If

            End If
            ' The reference quantity always comes back equal to the order quantity.
            dblRefOrderQty = dblOrderQty
            ' ToTable copies only the rows the filter lets through, in the view's sort order, so
            ' the caller can read them by index.
            Return dtSchemeTable.Tables(0).DefaultView.ToTable
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Rounds down to a whole number using Math.Round, which rounds halves to even, and steps back
    ''' by one when rounding went up. 2.5 rounds to 2 and is kept, 2.7 rounds to 3 and becomes 2,
    ''' and 25/11 = 2.27 gives 2.
    ''' </summary>
    Public Function Floor_Number(ByVal pdblNum As Double) As Double
        Floor_Number = pdblNum
        If Val(pdblNum) < Math.Round(pdblNum) Then
            Floor_Number = Math.Round(pdblNum) - 1
        Else
            Floor_Number = Math.Round(pdblNum)
        End If
    End Function


    ''' <summary>
    ''' Attaches the digit filter to the grid's editing TextBox whenever a QTY cell goes into edit
    ''' mode; the cast fails on any other kind of editing control.
    ''' </summary>
    Private Sub grdProduct_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdProduct.EditingControlShowing
        Try
            If grdProduct.CurrentCell.ColumnIndex = grdProduct.Columns("QTY").Index Then
                Dim tb As System.Windows.Forms.TextBox = CType(e.Control, System.Windows.Forms.TextBox)
                RemoveHandler tb.KeyPress, AddressOf TextBox_KeyPress
                AddHandler tb.KeyPress, AddressOf TextBox_KeyPress
            End If
        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Lets through only the digits 0 to 9 and backspace (character 8). Typed quantities are
    ''' therefore whole numbers, never negative and with no decimal point: "5" passes, while "." and
    ''' "-" are dropped.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If "0123456789".IndexOf(e.KeyChar) = -1 And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub

    Private Sub grdProduct_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProduct.CellContentClick

    End Sub

    ''' <summary>
    ''' Adds a free-goods row owned by strMainProd_ID. It uses the first batch that
    ''' GetBatchesQtyRate returns for the free product with the given batch id, copies the master
    ''' and batch data like a scan does, and locks QTY and FREE_QTY at the free quantity. If the
    ''' product or a batch is not found, nothing is added and nothing is reported.
    ''' </summary>
    Private Sub AddFreeProduct(ByVal strFreePROD_ID As String, ByVal strFreeQty As String, ByVal strMainProd_ID As String, ByVal strBatchID As String, ByVal strSchemeType As String, ByVal strSchemeNo As String)
        Dim objBusBatches As New BusServices.bsBatch, dsBatch As New DataSet

        Dim objBusCommon As New BusServices.bsCommon

        If dsProduct.Tables(0).Rows.Count > 0 Then
            dsProduct.Tables(0).DefaultView.RowFilter = ""
            ' Leaves the product view filtered to this product; the next scan resets the filter
            ' before using it.
            dsProduct.Tables(0).DefaultView.RowFilter = "PROD_ID='" & strFreePROD_ID & "'"
            If dsProduct.Tables(0).DefaultView.Count > 0 Then
                Dim strProdID As String
                strProdID = dsProduct.Tables(0).DefaultView(0).Item("PROD_ID")
                dsBatch = objBusBatches.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, _
                                                         strProdID, strBatchID, _
                                                         dsProduct.Tables(0).DefaultView(0).Item("UCP"), _
                                                         gStrLocState, True, False)

                If dsBatch.Tables(0).Rows.Count > 0 Then
                    grdProduct.Rows.Add()
                    grdProduct.Rows(intProductCount).Cells("PROD_ID").Value = strProdID
                    grdProduct.Rows(intProductCount).Cells("FREE_PROD_ID").Value = strProdID
                    ' Setting MAIN_PROD_ID to the scanned product lets a later quantity edit or a
                    ' delete of that product remove this row with it.
                    grdProduct.Rows(intProductCount).Cells("MAIN_PROD_ID").Value = strMainProd_ID

                    grdProduct.Rows(intProductCount).Cells("PROD_CODE").Value = dsProduct.Tables(0).DefaultView(0).Item("PROD_CODE")
                    grdProduct.Rows(intProductCount).Cells("PROD_NAME").Value = dsProduct.Tables(0).DefaultView(0).Item("PROD_NAME")
                    grdProduct.Rows(intProductCount).Cells("LOB_ID").Value = dsProduct.Tables(0).DefaultView(0).Item("LOB_ID")
                    grdProduct.Rows(intProductCount).Cells("CARTON_PER_SHIPPER").Value = dsProduct.Tables(0).DefaultView(0).Item("CARTON_PER_SHIPPER")
                    grdProduct.Rows(intProductCount).Cells("PACKS_PER_CARTON").Value = dsProduct.Tables(0).DefaultView(0).Item("PACKS_PER_CARTON")
                    grdProduct.Rows(intProductCount).Cells("LOB_NAME").Value = dsProduct.Tables(0).DefaultView(0).Item("LOB_NAME")
                    grdProduct.Rows(intProductCount).Cells("BATCH_CNTL").Value = dsProduct.Tables(0).DefaultView(0).Item("BATCH_ITEM")
                    grdProduct.Rows(intProductCount).Cells("BATCH_ID").Value = dsBatch.Tables(0).DefaultView(0).Item("BATCH_ID")
                    grdProduct.Rows(intProductCount).Cells("MRP").Value = dsBatch.Tables(0).DefaultView(0).Item("MRP")
                    grdProduct.Rows(intProductCount).Cells("UED").Value = dsBatch.Tables(0).DefaultView(0).Item("UED")
                    grdProduct.Rows(intProductCount).Cells("NRP").Value = dsBatch.Tables(0).DefaultView(0).Item("NRP")
                    grdProduct.Rows(intProductCount).Cells("TRF").Value = dsBatch.Tables(0).DefaultView(0).Item("TRF")

                    ' PRICE is set to the tax-exclusive figure (MRP 112 at 12% gives 100.00). RATE
                    ' is first given the same figure, then overwritten with the batch MRP further
                    ' down.
                    Dim iRate As Double = 0
                    iRate = Val(dsBatch.Tables(0).DefaultView(0).Item("MRP")) - Val((dsBatch.Tables(0).DefaultView(0).Item("MRP") * dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")) / (100 + dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")))
                    grdProduct.Rows(intProductCount).Cells("RATE").Value = Format(Math.Round(iRate, 2), "0.00")
                    grdProduct.Rows(intProductCount).Cells("PRICE").Value = Format(Math.Round(iRate, 2), "0.00")

                    grdProduct.Rows(intProductCount).Cells("RATE1").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE1")
                    grdProduct.Rows(intProductCount).Cells("RATE2").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE2")
                    grdProduct.Rows(intProductCount).Cells("RATE3").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE3")
                    grdProduct.Rows(intProductCount).Cells("RATE4").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE4")
                    grdProduct.Rows(intProductCount).Cells("RATE5").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE5")
                    grdProduct.Rows(intProductCount).Cells("RATE6").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE6")
                    grdProduct.Rows(intProductCount).Cells("RATE7").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE7")
                    grdProduct.Rows(intProductCount).Cells("RATE8").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE8")
                    grdProduct.Rows(intProductCount).Cells("RATE9").Value = dsBatch.Tables(0).DefaultView(0).Item("RATE9")

                    grdProduct.Rows(intProductCount).Cells("RATE").Value = dsBatch.Tables(0).DefaultView(0).Item("MRP")
                    grdProduct.Rows(intProductCount).Cells("AVL_QTY").Value = dsBatch.Tables(0).DefaultView(0).Item("AVL_QTY")
                    grdProduct.Rows(intProductCount).Cells("TAX_RATE").Value = dsProduct.Tables(0).DefaultView(0).Item("LTAX_RATE")
                    grdProduct.Rows(intProductCount).Cells("TAXON_MRP").Value = dsProduct.Tables(0).DefaultView(0).Item("TAXOnMRP")
                    grdProduct.Rows(intProductCount).Cells("TOT_PER").Value = dsProduct.Tables(0).DefaultView(0).Item("TAX2")
                    grdProduct.Rows(intProductCount).Cells("SURCHG_PER").Value = dsProduct.Tables(0).DefaultView(0).Item("TAX1")

                    ' With QTY equal to FREE_QTY, element 01 values the whole quantity and element
                    ' 02 values the same units as a quantity discount. Both cells are made
                    ' read-only so the cashier cannot change the free amount.
                    grdProduct.Rows(intProductCount).Cells("QTY").Value = strFreeQty
                    grdProduct.Rows(intProductCount).Cells("QTY").ReadOnly = True
                    grdProduct.Rows(intProductCount).Cells("FREE_QTY").Value = strFreeQty
                    grdProduct.Rows(intProductCount).Cells("FREE_QTY").ReadOnly = True
                    grdProduct.Rows(intProductCount).Cells("EXP_DATE").Value = dsBatch.Tables(0).DefaultView(0).Item("EXP_DATE")
                    grdProduct.Rows(intProductCount).Cells("MFG_DATE").Value = dsBatch.Tables(0).DefaultView(0).Item("MFG_DATE")
                    grdProduct.Rows(intProductCount).Cells("UCP").Value = dsBatch.Tables(0).DefaultView(0).Item("UCP")

                    grdProduct.Rows(intProductCount).Cells("SCHEME_TYPE").Value = strSchemeType
                    grdProduct.Rows(intProductCount).Cells("SCHEME_NO").Value = strSchemeNo
                    intProductCount = intProductCount + 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This function has to be called after every return of qty. and on key up event of grid 
    ''' </summary>
    ''' <remarks></remarks>
    Dim NetDocValue As Double

    ''' <summary>
    ''' Works out every amount again from the grid. For each row with a PROD_ID it walks the element
    ''' rows of dsElements in table order, writes that element's amount into the row's cell, adds it
    ''' to or subtracts it from NetProdVal by EFFECT, sums it into the master row and merges it into
    ''' dsTaxesElements. Elements 25 and 99 read the SALES_TAX cell that element 11 writes, so 11
    ''' must come before them in the master table, or they use the previous call's figure. It then
    ''' fills grdTaxes, adds rounding and stores the total in NetDocValue.
    ''' </summary>
    Private Sub CalculateTaxes()

        Dim isDulicateRow As Boolean
        Dim iDupRow As Integer
        Dim dblTaxableVal As Double
        Dim GrossTaxBeforeIncome As Double
        Dim iCurrentRow As Integer
        Dim GrossTax As Double

        Dim itotalRow As Integer
        Dim iTaxRow As Integer
        Dim MRPwotax As Double
        Dim NetProdDiscount As Double
        Dim r As DataRow, dr As DataRow

        Try

            NetProdVal = 0
            NetProdDiscount = 0
            dblTaxableVal = 0
            GrossTax = 0
            GrossTaxBeforeIncome = 0

            ' The master ELE_VALUE is a running sum over rows, so it has to start from 0 on every
            ' call, or a second call would double the amounts.
            For iCurrentRow = 0 To dsElements.Tables(0).Rows.Count - 1
                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = 0
            Next
            ' Clone copies only the table layout, so the breakdown starts with no rows on every
            ' call.
            dsTaxesElements.Clear()
            dsTaxesElements = dsElements.Clone()

            For itotalRow = 0 To grdProduct.Rows.Count - 1
                NetProdVal = 0
                ' The grid's empty new-row has no PROD_ID, and VB compares Nothing as equal to an
                ' empty string, so that row is skipped.
                If grdProduct.Rows(itotalRow).Cells("PROD_ID").Value <> "" Then


                    For iCurrentRow = 0 To dsElements.Tables(0).Rows.Count - 1

                        ' Only ids 01, 02, 03, 10, 11, 25 and 99 are worked out per row. Other
                        ' element rows keep a zero value, and id 98 is handled after the loop.
                        Select Case dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID")

                            Case "01"
                                ' Gross is quantity times unit price, rounded to 2 places: QTY 27
                                ' at PRICE 100 gives 2700.00.
                                grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value = Math.Round(Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) * Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value), 2)
                                ' EFFECT "A" adds the amount to the row's net and "L" subtracts
                                ' it; any other code leaves the net as it is.
                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value), 2)
                                End If
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value)
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = 0
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = 0

                                ' Looks for a breakdown row already holding this element id; when
                                ' none is found, AddNewRow builds one from the master row and it
                                ' is appended, so the first product row creates the entry.
                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        isDulicateRow = True
                                        iDupRow = iSNDFinalRow
                                        Exit For
                                    Else
                                        isDulicateRow = False
                                    End If
                                Next


                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = 0
                                Else
                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("GROSS_AMT").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = 0

                                    dsTaxesElements.Tables(0).Rows.Add(r)
                                End If

                                isDulicateRow = False
                            Case "02"
                                ' The quantity discount values the free units at PRICE: 2 free at
                                ' 100 gives 200.00, and with EFFECT "L" a 2700 gross nets to 2500.
                                grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value = Math.Round(Val(grdProduct.Rows(itotalRow).Cells("FREE_QTY").Value) * Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value), 2)
                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value), 2)
                                End If
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value)
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = 0
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = 0

                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        isDulicateRow = True
                                        iDupRow = iSNDFinalRow
                                        Exit For
                                    Else
                                        isDulicateRow = False
                                    End If
                                Next

                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = 0
                                Else
                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("QTY_DISC").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = 0
                                    dsTaxesElements.Tables(0).Rows.Add(r)
                                End If

                                isDulicateRow = False


                            Case "03"
                                ' The product discount applies the DISC_RATE percentage to the
                                ' units that are not free: (25 - 0) * 0.4 / 100 * 100 = 10.00.
                                grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value = Math.Round((Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) - Val(grdProduct.Rows(itotalRow).Cells("FREE_QTY").Value)) * (Val(grdProduct.Rows(itotalRow).Cells("DISC_RATE").Value) / 100 * (Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value))), 2)

                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value), 2)
                                End If

                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = 0
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = 0

                                ' For the product discount a breakdown row counts as already
                                ' present only when both the element id and the rate match.
                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        If Val(grdProduct.Rows(itotalRow).Cells("DISC_RATE").Value) = Val(dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_RATE")) Then
                                            isDulicateRow = True
                                            iDupRow = iSNDFinalRow
                                            Exit For
                                        Else
                                            isDulicateRow = False
                                        End If
                                    End If
                                Next

                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = 0
                                Else
                                    dr = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    dr("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                    dr("BASED_ON") = Val(dblTaxableVal)
                                    dr("ELE_RATE") = 0
                                    dsTaxesElements.Tables(0).Rows.Add(dr)
                                End If

                                isDulicateRow = False


                            Case "10"
                                ' NET_AMT takes the net built up by the elements that come before
                                ' id 10 in the master table.
                                grdProduct.Rows(itotalRow).Cells("NET_AMT").Value = Math.Round(NetProdVal, 2)
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("NET_AMT").Value)
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = 0
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = 0


                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        isDulicateRow = True
                                        iDupRow = iSNDFinalRow
                                        Exit For
                                    Else
                                        isDulicateRow = False
                                    End If
                                Next
                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("NET_AMT").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = 0
                                Else
                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("NET_AMT").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = 0
                                    dsTaxesElements.Tables(0).Rows.Add(r)
                                End If

                                isDulicateRow = False


                            Case "11"
                                'To find the Net value on which tax has to be charged on
                                If grdProduct.Rows(itotalRow).Cells("TAXON_MRP").Value = "Y" Then
                                    MRPwotax = grdProduct.Rows(itotalRow).Cells("MRP").Value
                                    dblTaxableVal = MRPwotax - ((MRPwotax * Val(grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value)) / (100 + grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value))
                                    If STaxonFreeMrpUCP = "TRUE" Then

                                        dblTaxableVal = Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) * dblTaxableVal
                                        dblTaxableVal = dblTaxableVal - Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                        grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value) / 100), 2)
                                    Else
                                        dblTaxableVal = ((Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) - Val(grdProduct.Rows(itotalRow).Cells("FREE_QTY").Value))) * dblTaxableVal
                                        dblTaxableVal = dblTaxableVal - Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                        grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value) / 100), 2)

                                    End If

                                ElseIf LSTaxonFreePTS = "TRUE" Then
                                    dblTaxableVal = Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) * Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value)
                                    dblTaxableVal = dblTaxableVal - Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                    grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value) / 100), 2)
                                Else

                                    dblTaxableVal = ((Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) - Val(grdProduct.Rows(itotalRow).Cells("FREE_QTY").Value))) * Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value)
                                    dblTaxableVal = dblTaxableVal - Val(grdProduct.Rows(itotalRow).Cells("PROD_DISC").Value)
                                    grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value) / 100), 2)

                                End If

                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value), 2)

                                End If

                                ' Matching on both the id and the rate keeps different tax rates
                                ' apart, so products at 12% and 5% show as two sales-tax lines
                                ' with separate bases.
                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        If Val(grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value) = Val(dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_RATE")) Then
                                            isDulicateRow = True
                                            iDupRow = iSNDFinalRow
                                            Exit For
                                        Else
                                            isDulicateRow = False
                                        End If
                                    End If
                                Next

                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value
                                Else

                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = Val(grdProduct.Rows(itotalRow).Cells("TAX_RATE").Value)

                                    dsTaxesElements.Tables(0).Rows.Add(r)

                                End If

                                isDulicateRow = False


                            Case "25"
                                'To find the Net value on which tax has to be charged on
                                dblTaxableVal = ((Val(grdProduct.Rows(itotalRow).Cells("QTY").Value) - Val(grdProduct.Rows(itotalRow).Cells("FREE_QTY").Value))) * Val(grdProduct.Rows(itotalRow).Cells("PRICE").Value)

                                If UCase(gstrTotOn) = "PRODUCT VALUE + SALESTAX" Then
                                    dblTaxableVal = dblTaxableVal + Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value)
                                End If

                                grdProduct.Rows(itotalRow).Cells("TOT").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("TOT_PER").Value) / 100), 2)

                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("TOT").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("TOT").Value), 2)
                                End If
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("TOT").Value)
                                ' Unlike ids 01 to 10, the TOT and surcharge master rows sum their
                                ' taxable base and keep the rate of the last row worked out.
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") + dblTaxableVal
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = grdProduct.Rows(itotalRow).Cells("TOT_PER").Value
                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        If Val(grdProduct.Rows(itotalRow).Cells("TOT_PER").Value) = Val(dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_RATE")) Then
                                            isDulicateRow = True
                                            iDupRow = iSNDFinalRow
                                            Exit For
                                        Else
                                            isDulicateRow = False
                                        End If
                                    End If
                                Next

                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("TOT").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = grdProduct.Rows(itotalRow).Cells("TOT_PER").Value
                                Else

                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("TOT").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = Val(grdProduct.Rows(itotalRow).Cells("TOT_PER").Value)
                                    dsTaxesElements.Tables(0).Rows.Add(r)

                                End If

                                isDulicateRow = False


                            Case "99"
                                'To find the Net value on which tax has to be charged on
                                dblTaxableVal = Val(grdProduct.Rows(itotalRow).Cells("SALES_TAX").Value)
                                grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value = Math.Round(((dblTaxableVal * grdProduct.Rows(itotalRow).Cells("SURCHG_PER").Value) / 100), 2)

                                If dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "L" Then
                                    NetProdVal = Math.Round(NetProdVal - Val(grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value), 2)
                                ElseIf dsElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                                    NetProdVal = Math.Round(NetProdVal + Val(grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value), 2)
                                End If

                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") = dsElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value)
                                dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") = dsElements.Tables(0).Rows(iCurrentRow)("BASED_ON") + dblTaxableVal
                                dsElements.Tables(0).Rows(iCurrentRow)("ELE_RATE") = grdProduct.Rows(itotalRow).Cells("SURCHG_PER").Value

                                For iSNDFinalRow As Integer = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                                    If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_ID") Then
                                        If Val(grdProduct.Rows(itotalRow).Cells("SURCHG_PER").Value) = Val(dsTaxesElements.Tables(0).Rows(iSNDFinalRow)("ELE_RATE")) Then
                                            isDulicateRow = True
                                            iDupRow = iSNDFinalRow
                                            Exit For
                                        Else
                                            isDulicateRow = False
                                        End If
                                    End If
                                Next

                                If isDulicateRow = True Then
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") = dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_VALUE") + Val(grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value)
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") = dsTaxesElements.Tables(0).Rows(iDupRow)("BASED_ON") + dblTaxableVal
                                    dsTaxesElements.Tables(0).Rows(iDupRow)("ELE_RATE") = grdProduct.Rows(itotalRow).Cells("SURCHG_PER").Value
                                Else
                                    r = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                                    r("ELE_VALUE") = Val(grdProduct.Rows(itotalRow).Cells("SURCHARGE").Value)
                                    r("BASED_ON") = Val(dblTaxableVal)
                                    r("ELE_RATE") = Val(grdProduct.Rows(itotalRow).Cells("SURCHG_PER").Value)

                                    dsTaxesElements.Tables(0).Rows.Add(r)
                                End If
                                isDulicateRow = False

                        End Select

                    Next

                End If
            Next

            ' Zero rows are removed from a copy, so dsTaxesElements, which is saved, keeps every
            ' row.
            Dim dsOutput As New DataSet
            Dim dblRoundVal As Double
            dsOutput = dsTaxesElements.Copy
            ' Removed from the end backwards so that RemoveAt does not shift rows still to be
            ' checked.
            For iCurrentRow = dsOutput.Tables(0).Rows.Count - 1 To 0 Step -1
                If Val(dsOutput.Tables(0).Rows(iCurrentRow)("ELE_VALUE")) = 0 Then
                    dsOutput.Tables(0).Rows.RemoveAt(iCurrentRow)
                End If
            Next
            ' The display follows ELE_POSITION and then ELE_ID, not the order in which the rows
            ' were merged.
            dsOutput.Tables(0).DefaultView.Sort = "ELE_POSITION,ELE_ID"
            grdTaxes.Rows.Clear()

            For iCurrentRow = 0 To dsOutput.Tables(0).DefaultView.Count - 1

                If Val(dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_VALUE")) <> 0 Then

                    grdTaxes.Rows.Add()
                    grdTaxes.Rows(iTaxRow).Cells("ELE_ID").Value = dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID")
                    grdTaxes.Rows(iTaxRow).Cells("ELE_NAME").Value = dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_NAME")

                    ' Ids 01 to 04 are shown as they are and with no rate. Other elements show
                    ' their rate, except the net (10), and their value is signed by EFFECT, so an
                    ' "L" element worth 15 shows -15.00.
                    If dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID") <> "01" And dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID") <> "02" _
                          And dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID") <> "03" And dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID") <> "04" Then

                        If dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_ID") <> "10" Then

                            grdTaxes.Rows(iTaxRow).Cells("ELE_RATE").Value = dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_RATE")

                        End If
                        If dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("EFFECT") = "A" Then
                            grdTaxes.Rows(iTaxRow).Cells("ELE_VALUE").Value = Format(Val(dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_VALUE")), "0.00")

                        Else
                            grdTaxes.Rows(iTaxRow).Cells("ELE_VALUE").Value = Format(Val(dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_VALUE")) * -1, "0.00")

                        End If
                    Else
                        grdTaxes.Rows(iTaxRow).Cells("ELE_VALUE").Value = Format(Val(dsOutput.Tables(0).DefaultView.Item(iCurrentRow)("ELE_VALUE")), "0.00")

                    End If
                    iTaxRow = iTaxRow + 1
                End If
            Next
            ' Amount elements 01 to 04 are left out because their effect is already inside the net
            ' element 10. If 10, 11, 25 and 99 all have EFFECT "A" with 2500, 300, 56 and 30,
            ' GrossTax is 2886.
            For iCurrentRow = 0 To dsTaxesElements.Tables(0).Rows.Count - 1
                If dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_ID") <> "01" And dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_ID") <> "02" _
                         And dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_ID") <> "03" And dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_ID") <> "04" Then

                    'To arrive at the Tax and other charges
                    If dsTaxesElements.Tables(0).Rows(iCurrentRow)("EFFECT") = "A" Then
                        GrossTax = GrossTax + Val(dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE"))
                    Else
                        GrossTax = GrossTax - Val(dsTaxesElements.Tables(0).Rows(iCurrentRow)("ELE_VALUE"))
                    End If
                End If
            Next


            iCurrentRow = dsTaxesElements.Tables(0).Rows.Count + 1

            ' The rounding takes the total to the nearest whole unit, halves to even: 2886.40
            ' gives -0.40, 2886.60 gives +0.40 and 2886.50 gives -0.50.
            dblRoundVal = Math.Round(Math.Round(GrossTax) - GrossTax, 2)

            Dim dsNewNetProduct As DataRow

            ' The rounding row is added to the saved breakdown only when the master has an element
            ' 98. The grid below always shows it.
            For iCurrentRow = 0 To dsElements.Tables(0).Rows.Count - 1

                If dsElements.Tables(0).Rows(iCurrentRow)("ELE_ID") = "98" Then


                    dsNewNetProduct = AddNewRow(dsElements, dsTaxesElements, iCurrentRow)
                    dsNewNetProduct("ELE_VALUE") = Val(dblRoundVal)
                    dsNewNetProduct("BASED_ON") = 0
                    dsNewNetProduct("ELE_RATE") = 0

                    dsTaxesElements.Tables(0).Rows.Add(dsNewNetProduct)

                End If
            Next

            ' The rounding and TOTAL rows are written straight into the grid, after the sorted
            ' elements.
            grdTaxes.Rows.Add()
            grdTaxes.Rows(iTaxRow).Cells("ELE_ID").Value = "98"
            grdTaxes.Rows(iTaxRow).Cells("ELE_NAME").Value = "Rounding Off"
            grdTaxes.Rows(iTaxRow).Cells("ELE_VALUE").Value = Format(Val(dblRoundVal), "0.00")
            iTaxRow = iTaxRow + 1

            grdTaxes.Rows.Add()

            grdTaxes.Rows(iTaxRow).Cells("ELE_ID").Value = ""

            grdTaxes.Rows(iTaxRow).Cells("ELE_NAME").Value = "TOTAL"
            grdTaxes.Rows(iTaxRow).Cells("ELE_VALUE").Value = Val(GrossTax + dblRoundVal)
            ' NetDocValue is what CmdSave writes as NET_VAL on every saved line, so it reflects
            ' the last calculation made before saving.
            NetDocValue = Val(GrossTax + dblRoundVal)

        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtCustomer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomer.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If dsCust.Tables(0).Rows.Count > 0 Then

                End If
            End If


        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the customer prompt only when the box still shows the exact prompt text.
    ''' </summary>
    Private Sub txtCustomer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCustomer.MouseClick
        If txtCustomer.Text = "Start Typing Customers Name..." Then
            txtCustomer.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Raised for every row removal, including those in the quantity-edit and delete loops and the
    ''' Clear in cancel. While any row remains, the totals are worked out again; when only the
    ''' grid's empty new-row is left, the taxes grid is emptied after that. The counter drops by one
    ''' per event and never below 0, which is why cancel sets it to 0 before clearing.
    ''' </summary>
    Private Sub grdProduct_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles grdProduct.RowsRemoved
        Try
            If grdProduct.Rows.Count >= 1 Then
                Call CalculateTaxes()
            End If
            If grdProduct.Rows.Count = 1 Then
                grdTaxes.Rows.Clear()
            End If

            If intProductCount > 0 Then
                intProductCount = intProductCount - 1
            End If
        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the sale and fetches the element master again, so the next sale starts from fresh
    ''' element rows; saving also calls this after InsertData saves the sale. The counter is set
    ''' to 0 before Rows.Clear because the RowsRemoved handler that Clear raises checks it.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            intProductCount = 0
            grdProduct.Rows.Clear()
            grdTaxes.Rows.Clear()
            dsElements.Tables(0).Rows.Clear()
            dsElements.Tables(0).Clear()

            Dim objbsWorder As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry
            dsElements = objbsWorder.GetElementInfo(gStrLocCode)
            objbsWorder = Nothing
        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Builds a detached row in the layout of dsTaxes, copying the descriptive columns of master
    ''' row iCuurentRow. The caller fills ELE_VALUE, BASED_ON and ELE_RATE and adds the row. dsTaxes
    ''' must have the master's columns, which holds for dsTaxesElements because it is a clone of
    ''' dsElements.
    ''' </summary>
    Private Function AddNewRow(ByVal ds As DataSet, ByVal dsTaxes As DataSet, ByVal iCuurentRow As Integer) As DataRow

        Try
            Dim nRow As DataRow
            nRow = dsTaxes.Tables(0).NewRow()
            nRow("LOC_ID") = ds.Tables(0).Rows(iCuurentRow)("LOC_ID")
            nRow("ELE_ID") = ds.Tables(0).Rows(iCuurentRow)("ELE_ID")
            nRow("ELE_NAME") = ds.Tables(0).Rows(iCuurentRow)("ELE_NAME")
            nRow("BASIS4CAL") = ds.Tables(0).Rows(iCuurentRow)("BASIS4CAL")
            nRow("EFFECT") = ds.Tables(0).Rows(iCuurentRow)("EFFECT")
            nRow("ELE_POSITION") = ds.Tables(0).Rows(iCuurentRow)("ELE_POSITION")
            nRow("ROUNDING") = ds.Tables(0).Rows(iCuurentRow)("ROUNDING")
            nRow("ACC_ID") = ds.Tables(0).Rows(iCuurentRow)("ACC_ID")
            nRow("PRODUCT_DEPENDENT") = ds.Tables(0).Rows(iCuurentRow)("PRODUCT_DEPENDENT")
            Return nRow
        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Copies every grid row that has a PROD_ID and a positive QTY into a table of string columns
    ''' that default to "", with numbers passed through Val. The table goes to InsertData together
    ''' with a copy of the tax breakdown. When the sale is saved the form is then cleared through
    ''' the cancel handler.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Try
            Dim dsH As New DataSet, dsDetails As New DataSet, dsNewTaxes As New DataSet

            Dim NewHDrow As DataRow, i As Integer

            Dim dtH As New DataTable

            dtH.Columns.Add("ACC_ID", Type.GetType("System.String"))


            dtH.Columns("ACC_ID").DefaultValue = ""

            dtH.Columns.Add("PROD_ID", Type.GetType("System.String"))

            dtH.Columns("PROD_ID").DefaultValue = ""

            dtH.Columns.Add("MAIN_PROD_ID", Type.GetType("System.String"))
            dtH.Columns("MAIN_PROD_ID").DefaultValue = ""

            dtH.Columns.Add("FREE_PROD_ID", Type.GetType("System.String"))
            dtH.Columns("FREE_PROD_ID").DefaultValue = ""


            dtH.Columns.Add("LOB_ID", Type.GetType("System.String"))
            dtH.Columns("LOB_ID").DefaultValue = ""


            dtH.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtH.Columns("LOC_ID").DefaultValue = ""

            dtH.Columns.Add("COM_ID", Type.GetType("System.String"))
            dtH.Columns("COM_ID").DefaultValue = ""


            dtH.Columns.Add("PACKS_PER_CARTON", Type.GetType("System.String"))
            dtH.Columns("PACKS_PER_CARTON").DefaultValue = ""


            dtH.Columns.Add("CARTON_PER_SHIPPER", Type.GetType("System.String"))
            dtH.Columns("CARTON_PER_SHIPPER").DefaultValue = ""


            dtH.Columns.Add("UCP", Type.GetType("System.String"))
            dtH.Columns("UCP").DefaultValue = ""


            dtH.Columns.Add("BATCH_CNTL", Type.GetType("System.String"))
            dtH.Columns("BATCH_CNTL").DefaultValue = ""


            dtH.Columns.Add("BATCH_ID", Type.GetType("System.String"))
            dtH.Columns("BATCH_ID").DefaultValue = ""


            dtH.Columns.Add("MRP", Type.GetType("System.String"))
            dtH.Columns("MRP").DefaultValue = ""


            dtH.Columns.Add("UED", Type.GetType("System.String"))
            dtH.Columns("UED").DefaultValue = ""


            dtH.Columns.Add("NRP", Type.GetType("System.String"))
            dtH.Columns("NRP").DefaultValue = ""


            dtH.Columns.Add("TRF", Type.GetType("System.String"))
            dtH.Columns("TRF").DefaultValue = ""

            dtH.Columns.Add("RATE1", Type.GetType("System.String"))
            dtH.Columns("RATE1").DefaultValue = ""

            dtH.Columns.Add("RATE2", Type.GetType("System.String"))
            dtH.Columns("RATE2").DefaultValue = ""

            dtH.Columns.Add("RATE3", Type.GetType("System.String"))
            dtH.Columns("RATE3").DefaultValue = ""

            dtH.Columns.Add("RATE4", Type.GetType("System.String"))
            dtH.Columns("RATE4").DefaultValue = ""

            dtH.Columns.Add("RATE5", Type.GetType("System.String"))
            dtH.Columns("RATE5").DefaultValue = ""

            dtH.Columns.Add("RATE6", Type.GetType("System.String"))
            dtH.Columns("RATE6").DefaultValue = ""

            dtH.Columns.Add("RATE7", Type.GetType("System.String"))
            dtH.Columns("RATE7").DefaultValue = ""

            dtH.Columns.Add("RATE8", Type.GetType("System.String"))
            dtH.Columns("RATE8").DefaultValue = ""

            dtH.Columns.Add("RATE9", Type.GetType("System.String"))
            dtH.Columns("RATE9").DefaultValue = ""

            dtH.Columns.Add("PRICE", Type.GetType("System.String"))
            dtH.Columns("PRICE").DefaultValue = ""

            dtH.Columns.Add("RATE", Type.GetType("System.String"))
            dtH.Columns("RATE").DefaultValue = ""


            dtH.Columns.Add("QTY", Type.GetType("System.String"))
            dtH.Columns("QTY").DefaultValue = ""

            dtH.Columns.Add("FREE_QTY", Type.GetType("System.String"))
            dtH.Columns("FREE_QTY").DefaultValue = ""

            dtH.Columns.Add("DISC_RATE", Type.GetType("System.String"))
            dtH.Columns("DISC_RATE").DefaultValue = ""

            dtH.Columns.Add("DISC_PRICE", Type.GetType("System.String"))
            dtH.Columns("DISC_PRICE").DefaultValue = ""


            dtH.Columns.Add("EXP_DATE", Type.GetType("System.String"))
            dtH.Columns("EXP_DATE").DefaultValue = ""


            dtH.Columns.Add("MFG_DATE", Type.GetType("System.String"))
            dtH.Columns("MFG_DATE").DefaultValue = ""


            dtH.Columns.Add("TAX_RATE", Type.GetType("System.String"))
            dtH.Columns("TAX_RATE").DefaultValue = ""


            dtH.Columns.Add("TOT_PER", Type.GetType("System.String"))
            dtH.Columns("TOT_PER").DefaultValue = ""


            dtH.Columns.Add("SURCHG_PER", Type.GetType("System.String"))
            dtH.Columns("SURCHG_PER").DefaultValue = ""


            dtH.Columns.Add("TAXON_MRP", Type.GetType("System.String"))
            dtH.Columns("TAXON_MRP").DefaultValue = ""


            dtH.Columns.Add("SCHEME_NO", Type.GetType("System.String"))
            dtH.Columns("SCHEME_NO").DefaultValue = ""


            dtH.Columns.Add("SCHEME_TYPE", Type.GetType("System.String"))
            dtH.Columns("SCHEME_TYPE").DefaultValue = ""

            dtH.Columns.Add("NET_VAL", Type.GetType("System.String"))
            dtH.Columns("NET_VAL").DefaultValue = ""


            dsH.Tables.Add(dtH)

            ' The grid's empty new-row and any zero-quantity row are left out by the condition
            ' below.
            For i = 0 To Me.grdProduct.Rows.Count - 1

                If grdProduct.Rows(i).Cells("PROD_ID").Value <> "" And Val(grdProduct.Rows(i).Cells("QTY").Value) > 0 Then
                    NewHDrow = dsH.Tables(0).NewRow
                    NewHDrow("PROD_ID") = grdProduct.Rows(i).Cells("PROD_ID").Value
                    NewHDrow("MAIN_PROD_ID") = grdProduct.Rows(i).Cells("MAIN_PROD_ID").Value
                    NewHDrow("FREE_PROD_ID") = grdProduct.Rows(i).Cells("FREE_PROD_ID").Value
                    NewHDrow("LOB_ID") = grdProduct.Rows(i).Cells("LOB_ID").Value
                    NewHDrow("PACKS_PER_CARTON") = grdProduct.Rows(i).Cells("PACKS_PER_CARTON").Value
                    NewHDrow("CARTON_PER_SHIPPER") = grdProduct.Rows(i).Cells("CARTON_PER_SHIPPER").Value
                    NewHDrow("UCP") = grdProduct.Rows(i).Cells("UCP").Value
                    NewHDrow("BATCH_CNTL") = grdProduct.Rows(i).Cells("BATCH_CNTL").Value
                    NewHDrow("BATCH_ID") = grdProduct.Rows(i).Cells("BATCH_ID").Value
                    NewHDrow("MRP") = Val(grdProduct.Rows(i).Cells("MRP").Value)
                    NewHDrow("UED") = Val(grdProduct.Rows(i).Cells("UED").Value)
                    NewHDrow("NRP") = Val(grdProduct.Rows(i).Cells("NRP").Value)
                    NewHDrow("TRF") = Val(grdProduct.Rows(i).Cells("TRF").Value)

                    NewHDrow("RATE1") = Val(grdProduct.Rows(i).Cells("RATE1").Value)
                    NewHDrow("RATE2") = Val(grdProduct.Rows(i).Cells("RATE2").Value)
                    NewHDrow("RATE3") = Val(grdProduct.Rows(i).Cells("RATE3").Value)
                    NewHDrow("RATE4") = Val(grdProduct.Rows(i).Cells("RATE4").Value)
                    NewHDrow("RATE5") = Val(grdProduct.Rows(i).Cells("RATE5").Value)
                    NewHDrow("RATE6") = Val(grdProduct.Rows(i).Cells("RATE6").Value)
                    NewHDrow("RATE7") = Val(grdProduct.Rows(i).Cells("RATE7").Value)
                    NewHDrow("RATE8") = Val(grdProduct.Rows(i).Cells("RATE8").Value)
                    NewHDrow("RATE9") = Val(grdProduct.Rows(i).Cells("RATE9").Value)

                    NewHDrow("PRICE") = Val(grdProduct.Rows(i).Cells("PRICE").Value)
                    NewHDrow("RATE") = Val(grdProduct.Rows(i).Cells("RATE").Value)
                    NewHDrow("QTY") = Val(grdProduct.Rows(i).Cells("QTY").Value)
                    NewHDrow("FREE_QTY") = Val(grdProduct.Rows(i).Cells("FREE_QTY").Value)
                    NewHDrow("DISC_RATE") = Val(grdProduct.Rows(i).Cells("DISC_RATE").Value)
                    ' DISC_PRICE is filled from RATE, not from PRICE, so a price-discount scheme's
                    ' price reaches the service only through PRICE.
                    NewHDrow("DISC_PRICE") = Val(grdProduct.Rows(i).Cells("RATE").Value)
                    NewHDrow("EXP_DATE") = grdProduct.Rows(i).Cells("EXP_DATE").Value
                    NewHDrow("MFG_DATE") = grdProduct.Rows(i).Cells("MFG_DATE").Value
                    NewHDrow("TAX_RATE") = Val(grdProduct.Rows(i).Cells("TAX_RATE").Value)
                    NewHDrow("TOT_PER") = Val(grdProduct.Rows(i).Cells("TOT_PER").Value)
                    NewHDrow("SURCHG_PER") = Val(grdProduct.Rows(i).Cells("SURCHG_PER").Value)
                    NewHDrow("TAXON_MRP") = grdProduct.Rows(i).Cells("TAXON_MRP").Value
                    NewHDrow("SCHEME_NO") = grdProduct.Rows(i).Cells("SCHEME_NO").Value
                    NewHDrow("SCHEME_TYPE") = grdProduct.Rows(i).Cells("SCHEME_TYPE").Value
                    'Customer id for the POS order
                    NewHDrow("ACC_ID") = txtCustomer.Tag
                    ' Every line carries the same document total, NetDocValue.
                    NewHDrow("NET_VAL") = Val(NetDocValue)
                    NewHDrow("LOC_ID") = gStrLocCode
                    NewHDrow("COM_ID") = gStrCompCode
                    dsH.Tables(0).Rows.Add(NewHDrow)
                End If
            Next

            ' With no line to save, nothing is sent and the grid is kept as it is.
            If dsH.Tables(0).Rows.Count = 0 Then
                MsgBox("Please Enter Details", MsgBoxStyle.Critical, "MEssage")
                Exit Sub
            End If

            ' The copy carries each element and rate line, plus the rounding row when the master
            ' has element 98.
            dsNewTaxes = dsTaxesElements.Copy


            Dim objWorder As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry, strdoc_id As String

            Dim strMessage As String

            strMessage = objWorder.InsertData(gStrCompCode, gStrLOBCode, gStrLocCode, gStrLOBYear, _
                                              gStrLoginDate, dsH, dsNewTaxes, gstrUserId, gstrCurrency, _
                                              gstrExchangeRate, strdoc_id)
            mstrDocId = strdoc_id

            ' The returned text is shown. The form is cleared only when InsertData saved the sale,
            ' which it tells by giving back the invoice id; a refused sale keeps its lines.
            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
            If strdoc_id <> "" Then Call CmdCancel_Click(sender, e)
        Catch Ex As Exception
            Me.txtInformation.Text = Ex.Message
            Throw New System.ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & " : " & Ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtCustomer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomer.TextChanged

    End Sub

    Private Sub grdProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdProduct.KeyPress
    End Sub

    ''' <summary>
    ''' On Delete, removes every row owned by the current row's PRODUCT id, working from the last
    ''' row up; for a scanned row this is the row and its free rows. For a free row the key is
    ''' marked handled, and only rows whose MAIN_PROD_ID equals the free product's id are removed.
    ''' Each removal raises RowsRemoved, which works out the totals again.
    ''' </summary>
    Private Sub grdProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdProduct.KeyDown
        If e.KeyCode = Keys.Delete Then
            If grdProduct.Rows(grdProduct.CurrentRow.Index).Cells("PROD_ID").Value <> grdProduct.Rows(grdProduct.CurrentRow.Index).Cells("MAIN_PROD_ID").Value Then
                e.Handled = True
            End If
            If grdProduct.Rows.Count >= 1 Then
                Dim strMainProd As String
                Dim i As Integer
                strMainProd = grdProduct.Rows(grdProduct.CurrentRow.Index).Cells("PROD_ID").Value
                For i = grdProduct.Rows.Count - 1 To 0 Step -1
                    If Not grdProduct.Rows(i).IsNewRow AndAlso grdProduct.Rows(i).Cells("MAIN_PROD_ID").Value = strMainProd Then
                        grdProduct.Rows.RemoveAt(i)
                    End If
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Prints through a late-bound bsRetailInvoiceADD object, so the PrintDocument call is only
    ''' checked at run time. The strDoc_id argument is replaced by a fixed document id before
    ''' printing, and any exception is caught and dropped.
    ''' </summary>
    Private Sub DosPrint(ByVal strDoc_id As String)

        Try
            strDoc_id = "ADGLCF01OR01INININP0100005"
            Dim objDos As Object = New DosPrinting.bsRetailInvoiceADD

            objDos.PrintDocument(gStrCompCode, _
            gStrLocCode, _
            gStrLOBCode, _
            gstrUserId, _
            strDoc_id, _
            66, _
            701, _
            "B", _
            "D", "SndRptInvoiceDocument", _
            gstrFilePath_IbisParameter, _
            strDoc_id, _
            False, _
            "", _
            gstrLOBName, _
            "01/01/2010", "01/01/2040")


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prints the invoice the last Save stored with the same arguments as DosPrint plus
    ''' gstrUserName. With no Try here, a printing error goes up to the caller of the click handler.
    ''' </summary>
    Private Sub CmdDOSPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDOSPrint.Click
        Dim strDoc_id As String = mstrDocId
        Dim objDos As Object = New DosPrinting.bsRetailInvoiceADD
        objDos.PrintDocument(gStrCompCode, _
        gStrLocCode, _
        gStrLOBCode, _
        gstrUserId, _
        strDoc_id, _
        66, _
        701, _
        "B", _
        "D", "SndRptInvoiceDocument", _
        gstrFilePath_IbisParameter, _
        strDoc_id, _
        False, _
        "", _
        gstrLOBName, _
        "01/01/2010", _
        "01/01/2040", _
        gstrUserName)
    End Sub


End Class
