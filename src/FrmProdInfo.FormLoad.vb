Option Explicit On

Imports BusServices
Imports Utilities
Imports Microsoft.office.interop


Imports System
Imports System.Data

Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    Private Sub FrmProdInfo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    Private Sub FrmProdInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        KeyPreview = True
        Try
            Dim Bs As BusServices.bsMiscelleanous = New BusServices.bsMiscelleanous()
            ' Read before Form_Load runs, because MainFgColName and GetGridDataSet branch on this
            ' flag while building the grid and the tax list.
            gstrExciseInvoice = Bs.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrExciseInvoice", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            Bs = Nothing


            'Check for Roles and state the buttons properly
            Call Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' Runs after the rights call so that mblnCanEdit is already in place when BrowseState
            ' enables or disables CmdEdit. Any exception from Form_Load arrives here wrapped with
            ' the form type and failing method name, and is only shown in a message box.
            Call Form_Load()
            Call VerticallyAlignAllControlsonGrid()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole screen in a fixed order. First the grid columns and tax list
    ''' (MainFgColName), then the division, location and attribute pick lists, then the product list
    ''' (Fillcombo), then browse mode (BrowseState), and finally the location lock that depends on
    ''' gStrLocCode.
    ''' </summary>
    Sub Form_Load()
        Dim dsLocation As DataSet
        Dim objProduct As New bsProductInfo
        Dim objProductAnalysis As New bsProductAnalysis
        Dim aColTipBrand() As String
        Dim aColTipLocation() As String
        Dim objUtils As Utilities.Utilities = New Utilities.Utilities
        Dim objProdAttb As BusServices.bsCustomer
        dsLocation = New DataSet
        Dim dsProdAttb As New DataSet
        objProdAttb = New BusServices.bsCustomer
        Try
            With Me
                .Top = 0
                ' These three editors stay hidden, which matches MainFgColName giving the Min.
                ' Qty., Octroi and CST columns (6, 10, 8) zero width.
                .txtMinimumQty.Visible = False
                .txtOctroi.Visible = False
                .txtCentralTax.Visible = False
                Call MainFgColName()
                dsLocation = objProduct.OpenLocation
                .cmbLocation.Text = ""
                .cmbLocation.Items.Clear()
                .CmbProdName.Text = ""
                .cmbDivision.Text = ""
                .cmbDivision.Items.Clear()
                With objUtils

                    ' Only divisions of the current company are kept, sorted by name. ToTable
                    ' copies just the filtered, sorted rows, so the combo gets them in that order.
                    dsLocation.Tables("LOB").DefaultView.RowFilter = "COM_ID='" & gStrCompCode & "'"
                    dsLocation.Tables("LOB").DefaultView.Sort = "LOB_NAME"
                    aColTipBrand = New String() {"LOB_NAME", "LOB_ID"}
                    .Fill_IBISCombo(cmbDivision, dsLocation.Tables("LOB").DefaultView.ToTable, aColTipBrand)

                    aColTipLocation = New String() {"Loc_Name", "Loc_ID"}
                    ' Locations get no company filter, only a sort by name, so every row of the
                    ' LOC table is offered.
                    dsLocation.Tables("LOC").DefaultView.Sort = "LOC_NAME"
                    .Fill_IBISCombo(cmbLocation, dsLocation.Tables("LOC").DefaultView.ToTable, aColTipLocation)

                End With

                dsProdAttb = objProductAnalysis.OpenProdAttribute(gStrLOBCode)
                cmbAttributeName.DataSource = dsProdAttb.Tables("MyTable")
                cmbAttributeName.ValueMember = "PROD_ATTB_ID"
                cmbAttributeName.DisplayMember = "PROD_ATTB_NAME"
                ' Binding a DataSource selects the first row by default; resetting to -1 leaves no
                ' attribute chosen, so SelectedValue is Nothing when Fillcombo passes it on.
                cmbAttributeName.SelectedIndex = -1
                ' At this point the division and location combos have just been cleared. The first
                ' product list is therefore built with an empty division and, for head office, an
                ' empty location; a branch user instead gets gStrLocCode.
                Call Fillcombo()
                Call SetMandatory()
                Call BrowseState()
                ' Users whose location code is not HDOF are pinned to their own location: the
                ' combo shows their location name and is locked. Head office users can pick any
                ' location, but CmdEdit is turned off here even if BrowseState enabled it.
                If gStrLocCode <> "HDOF" Then
                    .cmbLocation.Text = gstrLocationName
                    .cmbLocation.Enabled = False
                Else
                    .cmbLocation.Enabled = True
                    .CmdEdit.Enabled = False
                End If


            End With
        Catch ex As Exception
            ' Wraps the error with the form type and failing method name, then rethrows so the
            ' Load handler can show it.
            Throw New ApplicationException(ex.Message & vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the product combo from the current division, location, attribute and analysis
    ''' selections. It can be called again whenever those change.
    ''' </summary>
    Sub Fillcombo()
        Dim aColTipProd() As String
        Dim objProduct As New bsProductInfo
        Dim dsProduct As DataSet
        Dim strdivc As String
        Dim strLocation As String
        Dim objUtils As Utilities.Utilities = New Utilities.Utilities
        dsProduct = New DataSet

        ' No division selected means an empty division key is passed to OpenProducts.
        If IsNothing(cmbDivision.SelectedItem) Then
            strdivc = ""
        Else
            strdivc = cmbDivision.SelectedItem.col2
        End If

        ' A branch user's location always comes from gStrLocCode, whatever the location combo
        ' shows; only HDOF users take it from the combo, or an empty string when nothing is
        ' selected.
        If gStrLocCode <> "HDOF" Then
            strLocation = gStrLocCode
        Else
            If IsNothing(cmbLocation.SelectedItem) Then
                strLocation = ""
            Else
                strLocation = cmbLocation.SelectedItem.col2
            End If
        End If

        ' cmbAnalysisName is never filled in the code shown, so its SelectedValue is passed as it
        ' stands, Nothing when no item is selected.
        dsProduct = objProduct.OpenProducts(gStrCompCode, strdivc, strLocation, cmbAttributeName.SelectedValue, cmbAnalysisName.SelectedValue, "%", "%")
        dsProduct.Tables("Product").DefaultView.Sort = "prod_name"
        ' The product combo carries name, code, id and identity, sorted by name.
        aColTipProd = New String() {"prod_name", "prod_code", "prod_id", "Prod_Identity"}
        objUtils.Fill_IBISCombo(CmbProdName, dsProduct.Tables("Product").DefaultView.ToTable, aColTipProd)

    End Sub

    ''' <summary>
    ''' Lays out the tax grid in three steps. It sets 25 fixed columns, adds one column per other
    ''' tax returned for gStrLocCode, and ends with a hidden "Select" column. The same tax list,
    ''' fixed taxes first, fills cmbTaxType.
    ''' </summary>
    Sub MainFgColName()
        Dim dsTaxRateMaster, dsOtherTaxes, dsGrid As DataSet
        Dim rowOtherTaxes As DataRow
        Dim objProduct As New bsProductInfo
        Dim intCounter As Integer
        dsTaxRateMaster = New DataSet

        Try

            'start excise

            Me.flxTax.Cols = 25
            ' Widths are in twips; a width of 0 hides a column while keeping its data. Columns 2
            ' and 4 hold the location and product ids behind the visible names.
            Me.flxTax.set_ColWidth(0, 250)
            Me.flxTax.set_ColWidth(2, 0) 'To Make It Invisible
            Me.flxTax.set_ColWidth(3, 3000)
            Me.flxTax.set_ColWidth(4, 0) 'To Make It Invisible
            Me.flxTax.set_ColWidth(5, 1700)
            Me.flxTax.set_ColWidth(1, 1100)
            Me.flxTax.set_ColWidth(6, 0)
            Me.flxTax.set_ColWidth(7, 500)
            Me.flxTax.set_ColWidth(8, 0)
            Me.flxTax.set_ColWidth(9, 500)
            Me.flxTax.set_ColWidth(10, 0)
            Me.flxTax.set_ColWidth(11, 400)
            Me.flxTax.set_ColWidth(13, 400)
            Me.flxTax.set_ColWidth(14, 400)
            Me.flxTax.set_ColWidth(15, 400)
            Me.flxTax.set_ColWidth(12, 0)
            Me.flxTax.set_ColWidth(20, 500)
            Me.flxTax.set_ColWidth(19, 500)
            Me.flxTax.set_ColWidth(21, 500)
            Me.flxTax.set_ColWidth(22, 550)
            Me.flxTax.set_ColWidth(23, 550)
            Me.flxTax.set_ColWidth(24, 550)
            ' In MSFlexGrid, alignment 1 is left-centre, used for the text columns 1 to 5.
            ' Alignment 7 is right-centre, used for the percentage and flag columns.
            Me.flxTax.set_ColAlignment(2, CType(1, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(3, CType(1, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(4, CType(1, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(5, CType(1, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(1, CType(1, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(6, CType(7, Short))
            Me.flxTax.set_ColAlignment(7, CType(7, Short))
            Me.flxTax.set_ColAlignment(8, CType(7, Short))
            Me.flxTax.set_ColAlignment(9, CType(7, Short))
            Me.flxTax.set_ColAlignment(10, CType(7, Short))
            Me.flxTax.set_ColAlignment(11, CType(7, Short))
            Me.flxTax.set_ColAlignment(13, CType(7, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(14, CType(7, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(12, CType(7, Short)) ' For Allignment
            Me.flxTax.set_ColAlignment(15, CType(7, Short))
            Me.flxTax.set_ColAlignment(19, CType(7, Short))
            Me.flxTax.set_ColAlignment(20, CType(7, Short))
            Me.flxTax.set_ColAlignment(21, CType(7, Short))
            Me.flxTax.set_ColAlignment(22, CType(7, Short))
            Me.flxTax.set_ColAlignment(23, CType(7, Short))
            Me.flxTax.set_ColAlignment(24, CType(7, Short))
            Me.flxTax.set_TextMatrix(0, 2, "Loc ID")
            Me.flxTax.set_TextMatrix(0, 3, "Location Name")
            Me.flxTax.set_TextMatrix(0, 4, "Product ID")
            Me.flxTax.set_TextMatrix(0, 5, "Prod Name")
            Me.flxTax.set_TextMatrix(0, 1, "Prod Code")
            Me.flxTax.set_TextMatrix(0, 6, "Min. Qty.")
            Me.flxTax.set_TextMatrix(0, 7, "LST (%)")
            Me.flxTax.set_TextMatrix(0, 8, "CST (%)")
            Me.flxTax.set_TextMatrix(0, 9, "Rtn. Tax (%)")
            Me.flxTax.set_TextMatrix(0, 10, "Octroi (%)")
            Me.flxTax.set_TextMatrix(0, 11, "SC (%)")
            Me.flxTax.set_TextMatrix(0, 13, "Tax PG")
            Me.flxTax.set_TextMatrix(0, 14, "Tax On Mrp")
            Me.flxTax.set_TextMatrix(0, 12, "KeyColumn")
            Me.flxTax.set_TextMatrix(0, 15, "Tax On Free")
            Me.flxTax.set_TextMatrix(0, 20, "Leg. Rtn. Tax On Free")
            Me.flxTax.set_TextMatrix(0, 19, "Leg. Rtn. Tax On MRP")
            Me.flxTax.set_TextMatrix(0, 21, "Tax Net Of Disc")

            Me.flxTax.set_TextMatrix(0, 22, "CGST (%)")
            Me.flxTax.set_TextMatrix(0, 23, "SGST (%)")
            Me.flxTax.set_TextMatrix(0, 24, "IGST (%)")

            ' The excise columns 16 to 18 get their headers in both branches; only their width and
            ' alignment depend on the flag, so when it is not "TRUE" they exist but stay hidden.
            If gstrExciseInvoice = "TRUE" Then
                Me.flxTax.set_ColWidth(17, 500)
                Me.flxTax.set_ColWidth(16, 500)
                Me.flxTax.set_ColWidth(18, 500)
                Me.flxTax.set_TextMatrix(0, 17, "Exc.On MRP")
                Me.flxTax.set_TextMatrix(0, 16, "Excise (%)")
                Me.flxTax.set_TextMatrix(0, 18, "Excise Abt (%)")
                Me.flxTax.set_ColAlignment(16, CType(7, Short)) ' For Allignment
                Me.flxTax.set_ColAlignment(17, CType(7, Short)) ' For Allignment
                Me.flxTax.set_ColAlignment(18, CType(7, Short)) ' For Allignment
            Else
                Me.flxTax.set_ColWidth(17, 0)
                Me.flxTax.set_ColWidth(16, 0)
                Me.flxTax.set_ColWidth(18, 0)
                Me.flxTax.set_TextMatrix(0, 17, "Exc.On MRP")
                Me.flxTax.set_TextMatrix(0, 16, "Excise (%)")
                Me.flxTax.set_TextMatrix(0, 18, "Excise Abt (%)")
            End If

            ' A taller header row with word wrap lets long captions such as "Leg. Rtn. Tax On
            ' Free" break over two lines inside narrow columns.
            Me.flxTax.set_RowHeight(0, 600)
            Me.flxTax.WordWrap = True

            'end excise


            dsOtherTaxes = objProduct.OpenOtherTaxes(gStrLocCode)
            dsGrid = New DataSet
            'Following function to add the main taxes also to Combo Load
            dsGrid = Me.GetGridDataSet(dsGrid)
            If dsOtherTaxes.Tables(0).DefaultView.Count > 0 Then
                For intCounter = 0 To dsOtherTaxes.Tables(0).DefaultView.Count - 1
                    rowOtherTaxes = dsGrid.Tables(0).NewRow
                    rowOtherTaxes.Item("TAX_NAME") = dsOtherTaxes.Tables(0).Rows(intCounter).Item("TAX_NAME")
                    ' For other taxes the id is the tax name itself, so cmbTaxType returns the
                    ' name as its value for these rows.
                    rowOtherTaxes.Item("TAX_ID") = dsOtherTaxes.Tables(0).Rows(intCounter).Item("TAX_NAME")
                    dsGrid.Tables(0).Rows.Add(rowOtherTaxes)
                Next
            End If

            ' The grid is widened by the other taxes and the key column, and cmbTaxType is
            ' refilled. With no other taxes, the grid gets 26 columns with the key column in 25.
            If dsOtherTaxes.Tables(0) IsNot Nothing Then
                Dim Utils As Utilities.Utilities

                mintOtherTaxes = dsOtherTaxes.Tables(0).DefaultView.Count
                ' Other taxes take columns 25 onward, plus one more for the key column. For
                ' example, 3 other taxes give 29 columns: taxes in 25, 26 and 27, and "Select" in
                ' 28.
                Me.flxTax.Cols = 25 + mintOtherTaxes + 1
                For intCounter = 1 To mintOtherTaxes ' For mapping all other Taxes with Grid Columns
                    ' Width follows the proper-cased header "Name (%)". If its length times 120 is
                    ' under 1200, the width is 400; otherwise it is the length times 50. For
                    ' example, "Vat (%)" has 7 characters, 840 < 1200, giving 400; "Entry Tax (%)"
                    ' has 13 characters, 1560, giving 650.
                    Me.flxTax.set_ColWidth(25 + intCounter - 1, CInt(IIf(Val(Len(StrConv(Trim(CStr(dsOtherTaxes.Tables(0).DefaultView.Item(intCounter - 1).Item("TAX_NAME"))) & " (%)", VbStrConv.ProperCase)) * 120) < 1200, 400, Len(StrConv(Trim(CStr(dsOtherTaxes.Tables(0).DefaultView.Item(intCounter - 1).Item("TAX_NAME"))) & " (%)", VbStrConv.ProperCase)) * 50)))

                    Me.flxTax.set_ColAlignment(25 + intCounter - 1, CType(7, Short)) ' For Allignment
                    Me.flxTax.set_TextMatrix(0, 25 + intCounter - 1, StrConv(Trim(CStr(dsOtherTaxes.Tables(0).DefaultView.Item(intCounter - 1).Item("TAX_NAME"))) & " (%)", VbStrConv.ProperCase))
                Next
                ' The last column is hidden at width 0; BrowseState hides it again with the same
                ' index.
                Me.flxTax.set_ColWidth(25 + mintOtherTaxes, 0) 'Key Column
                Me.flxTax.set_ColAlignment(25 + mintOtherTaxes, CType(7, Short)) ' For Allignment
                Me.flxTax.set_TextMatrix(0, 25 + mintOtherTaxes, "Select")
                Utils = New Utilities.Utilities
                Me.cmbTaxType.Text = ""
                Me.cmbTaxType.Items.Clear()
                With Utils
                    Dim aColTipLocation() As String
                    aColTipLocation = New String() {"TAX_NAME", "TAX_NAME"}
                    .Fill_IBISCombo(Me.cmbTaxType, dsGrid, aColTipLocation)
                End With
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a "Taxes" table to the given DataSet and fills it with the fixed taxes in this order:
    ''' LST, CGST, SGST, IGST, RTN. TAX and SC, then EXCISE and EXCISEABT only when
    ''' gstrExciseInvoice is "TRUE". Adding a second table with the same name throws, so each call
    ''' needs a DataSet without a "Taxes" table.
    ''' </summary>
    Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Dim rowTax As DataRow
        Dim dtTaxes As DataTable

        Try
            dtTaxes = gridDS.Tables.Add("Taxes")
            dtTaxes.Columns.Add("TAX_NAME", System.Type.GetType("System.String"))
            ' Empty-string defaults mean a new row never holds DBNull in these columns before it
            ' is filled.
            dtTaxes.Columns("TAX_NAME").DefaultValue = ""
            dtTaxes.Columns.Add("TAX_ID", System.Type.GetType("System.String"))
            dtTaxes.Columns("TAX_ID").DefaultValue = ""

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "LST"
            rowTax.Item("TAX_ID") = "LST"

            gridDS.Tables(0).Rows.Add(rowTax)

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "CGST"
            rowTax.Item("TAX_ID") = "CGST"

            gridDS.Tables(0).Rows.Add(rowTax)

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "SGST"
            rowTax.Item("TAX_ID") = "SGST"

            gridDS.Tables(0).Rows.Add(rowTax)

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "IGST"
            rowTax.Item("TAX_ID") = "IGST"

            gridDS.Tables(0).Rows.Add(rowTax)

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "RTN. TAX"
            rowTax.Item("TAX_ID") = "RTN. TAX"

            gridDS.Tables(0).Rows.Add(rowTax)

            rowTax = gridDS.Tables(0).NewRow

            rowTax.Item("TAX_NAME") = "SC"
            rowTax.Item("TAX_ID") = "SC"

            gridDS.Tables(0).Rows.Add(rowTax)

            If gstrExciseInvoice = "TRUE" Then
                rowTax = gridDS.Tables(0).NewRow

                rowTax.Item("TAX_NAME") = "EXCISE%"
                ' For the excise rows the id differs from the shown name, unlike every other tax
                ' in the list.
                rowTax.Item("TAX_ID") = "EXCISE"
                gridDS.Tables(0).Rows.Add(rowTax)

                rowTax = gridDS.Tables(0).NewRow

                rowTax.Item("TAX_NAME") = "EXCISE ABT %"
                rowTax.Item("TAX_ID") = "EXCISEABT"
                gridDS.Tables(0).Rows.Add(rowTax)
            End If

            Return gridDS

        Catch ex As Exception
            ' The error is written to the information box before the rethrow, so it stays visible
            ' even though the caller also reports it.
            txtInformation.Text = "ERROR : " + ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Sub SetMandatory()
        Me.cmbLocation.BackColor = System.Drawing.Color.Bisque
    End Sub

    ''' <summary>
    ''' Puts the form into browse mode. Edit is enabled only if the user has edit rights, Save is
    ''' off, the edit flag is cleared, the grid editors are hidden and the search labels are
    ''' blanked. It also resets the division choice.
    ''' </summary>
    Private Sub BrowseState()
        Dim b As Boolean = True
        Try

            ' b is always True here, so CmdEdit simply follows mblnCanEdit.
            Me.CmdEdit.Enabled = b And Me.mblnCanEdit
            Me.CmdSave.Enabled = False
            Me.mblnEditFlag = False
            ' Assumes MainFgColName has already run, so that the key column index matches the
            ' current column count.
            Me.flxTax.set_ColWidth(25 + Me.mintOtherTaxes, 0)
            ' Focus goes to the location combo when it can take input; otherwise to the division
            ' combo.
            If Me.cmbLocation.Visible And Me.cmbLocation.Enabled Then
                Me.cmbLocation.Focus()
            ElseIf Me.cmbDivision.Visible And Me.cmbDivision.Enabled Then
                Me.cmbDivision.Focus()
            End If
            Me.cmbDivision.SelectedItem = Nothing
            ' When the company has exactly one division, it is selected and locked, so the user
            ' never has to choose it.
            If (cmbDivision.Items.Count = 1) Then
                cmbDivision.SelectedIndex = 0
                cmbDivision.Enabled = False
            End If
            Call GridControls(False) ''To make All Grid Cells Controls Invisible
            Me.lblSearchCriteria.Visible = False
            Me.lblSearch.Visible = False
            Me.lblSearchCriteria.Text = ""

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf + TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Shows or hides all the text boxes laid over the grid cells together.
    ''' </summary>
    Sub GridControls(ByVal sState As Boolean)
        'All Grid Cells should be visible False When in Write Mode
        Me.txtSurcharge.Visible = sState
        Me.txtLocalTax.Visible = sState
        Me.txtOldSalesTax.Visible = sState
        Me.txtTax1.Visible = sState
        Me.txtTax2.Visible = sState
        Me.txtTax3.Visible = sState
        Me.txtTax4.Visible = sState
        Me.txtTax5.Visible = sState
        Me.txtTax6.Visible = sState
        Me.txtTax7.Visible = sState
        Me.txtTax8.Visible = sState
        Me.txtTax9.Visible = sState

        ' The excise boxes can be shown only when the excise flag is "TRUE"; otherwise they stay
        ' hidden even when sState is True.
        If (gstrExciseInvoice = "TRUE") Then
            Me.txtExcisePer.Visible = sState
            Me.txtExcAbtPer.Visible = sState
        Else
            Me.txtExcisePer.Visible = False
            Me.txtExcAbtPer.Visible = False
        End If

        ' The GST boxes follow sState with no flag check, because the GST columns 22 to 24 are
        ' always visible.
        Me.TxtCGST.Visible = sState            '>>A
        Me.TxtSGST.Visible = sState            '>>A
        Me.TxtIGST.Visible = sState            '>>A

    End Sub


End Class
