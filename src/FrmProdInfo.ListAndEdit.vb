Imports BusServices
Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds flxTax from three datasets: OpenProducts gives one grid row per product and
    ''' location, OpenProdInfo gives the stored rates and flags matched to each row, and
    ''' OpenOtherTaxes lists the extra tax columns. Any exception is rethrown as an
    ''' ApplicationException carrying the form and method name, for the caller to show.
    ''' </summary>
    Private Sub ListData()
        Dim i As Int32
        Dim bsObj As New bsProductInfo
        Dim rs As New DataSet
        Dim rs2 As New DataSet
        Dim rs3 As New DataSet
        Dim intJ As Int32
        Dim strDivisionID As String
        Dim strLocationID As String
        Dim strProdID As String

        Dim blnEnabled As Boolean = True
        Try
            'Operations added to fill the Tax GRID with product information fields
            SetControlVisible(False)

            ' At least a location or a product must be chosen. A combo counts as empty when it has
            ' no selected item or its text is blank.
            If (cmbLocation.SelectedItem Is Nothing Or cmbLocation.Text = "") And (CmbProdName.SelectedItem Is Nothing Or CmbProdName.Text = "") Then
                MsgBox("Please Select Location or Product", MsgBoxStyle.Information, "Message")
                If cmbLocation.Visible = True And cmbLocation.Enabled = True Then
                    cmbLocation.Focus()
                End If
                Exit Sub
            End If
            ' Each empty filter becomes "" rather than Nothing, so the business calls below always
            ' get a string.
            If IsNothing(cmbLocation.SelectedItem) Or cmbLocation.Text = "" Then
                strLocationID = ""
            Else
                strLocationID = cmbLocation.SelectedItem.col2
            End If
            If IsNothing(cmbDivision.SelectedItem) Or cmbDivision.Text = "" Then
                strDivisionID = ""
            Else
                strDivisionID = cmbDivision.SelectedItem.col2
            End If
            If IsNothing(CmbProdName.SelectedItem) Or CmbProdName.Text = "" Then
                strProdID = ""
            Else
                strProdID = CmbProdName.SelectedItem.col3
            End If

            ' With no product chosen, "%" is passed for both product arguments, so every product
            ' for the location, division, attribute and analysis comes back.
            If Not CmbProdName.SelectedItem Is Nothing Then
                rs = bsObj.OpenProducts(gStrCompCode, strDivisionID, strLocationID, cmbAttributeName.SelectedValue, cmbAnalysisName.SelectedValue, CmbProdName.SelectedItem.col3, CmbProdName.SelectedItem.col4)
            Else
                rs = bsObj.OpenProducts(gStrCompCode, strDivisionID, strLocationID, cmbAttributeName.SelectedValue, cmbAnalysisName.SelectedValue, "%", "%")
            End If
            If Not CmbProdName.SelectedItem Is Nothing Then
                ' Stored product info is loaded once for the whole listing and matched to grid
                ' rows later through a row filter, rather than queried per row.
                rs3 = bsObj.OpenProdInfo(strLocationID, strProdID)
            Else
                rs3 = bsObj.OpenProdInfo(strLocationID)
            End If

            ' With no products, flxTax is not touched, so any earlier listing stays in the grid
            ' and the Edit button keeps its state.
            If rs.Tables(0).Rows.Count > 0 Then
                If Not cmbLocation.SelectedItem Is Nothing Then
                    ' With no location chosen, "%" asks for the extra taxes of every location.
                    rs2 = bsObj.OpenOtherTaxes(cmbLocation.SelectedItem.col2)
                Else
                    rs2 = bsObj.OpenOtherTaxes("%")
                End If
                rs.Tables(0).DefaultView.Sort = "PROD_NAME"

                With Me
                    ' Setting Rows to 1 drops every data row and keeps only the header, so each
                    ' listing starts clean.
                    .flxTax.Rows = 1
                    For i = 0 To rs.Tables(0).Rows.Count - 1
                        ' Each product adds one row at the bottom and makes it current, so
                        ' .flxTax.Row in the lines below always points at the row being filled.
                        .flxTax.Rows = .flxTax.Rows + 1
                        .flxTax.Row = .flxTax.Rows - 1

                        .flxTax.TextMatrix(.flxTax.Row, 2) = IIf(Not IsDBNull(rs.Tables(0).DefaultView(i)!LOC_ID), Trim(rs.Tables(0).DefaultView(i)!LOC_ID), "")
                        ' When a single location is chosen, the location name column is hidden by
                        ' giving it zero width, and its cells are left unfilled.
                        If Not cmbLocation.SelectedItem Is Nothing Then
                            flxTax.ColWidth(3) = 0
                        Else
                            flxTax.ColWidth(3) = 4500
                            .flxTax.TextMatrix(.flxTax.Row, 3) = IIf(Not IsDBNull(rs.Tables(0).DefaultView(i)!LOC_NAME), Trim(rs.Tables(0).DefaultView(i)!LOC_NAME), "")
                        End If
                        .flxTax.TextMatrix(.flxTax.Row, 4) = IIf(Not IsDBNull(rs.Tables(0).DefaultView(i)!PROD_ID), Trim(rs.Tables(0).DefaultView(i)!PROD_ID), "")
                        ' Likewise, when a single product is chosen, the product name and code
                        ' columns are hidden and left blank.
                        If Not CmbProdName.SelectedItem Is Nothing Then
                            flxTax.ColWidth(5) = 0
                            flxTax.ColWidth(1) = 0
                        Else
                            flxTax.ColWidth(5) = 3200
                            flxTax.ColWidth(1) = 1100
                            .flxTax.TextMatrix(.flxTax.Row, 5) = IIf(Not IsDBNull(rs.Tables(0).DefaultView(i)!PROD_NAME), Trim(rs.Tables(0).DefaultView(i)!PROD_NAME), "")
                            .flxTax.TextMatrix(.flxTax.Row, 1) = IIf(Not IsDBNull(rs.Tables(0).DefaultView(i)!PROD_CODE), Trim(rs.Tables(0).DefaultView(i)!PROD_CODE), "")
                        End If

                        ' The filter uses the product and location IDs just written into columns 4
                        ' and 2, so those cells must be filled before this line. The first
                        ' matching info row supplies all the values below.
                        rs3.Tables(0).DefaultView.RowFilter = "PROD_ID = '" & .flxTax.TextMatrix(.flxTax.Row, 4) & "' and LOC_ID ='" & .flxTax.TextMatrix(.flxTax.Row, 2) & "'"
                        If rs3.Tables(0).DefaultView.Count > 0 Then
                            ' A zero value shows as a blank cell rather than "0". For example, ROQ
                            ' 0 gives "" and ROQ 25 gives "25"; a rate of 12.5 formatted with
                            ' "#0.00" gives "12.50", and 0.5 gives "0.50".
                            .flxTax.TextMatrix(.flxTax.Row, 6) = IIf(Val(rs3.Tables(0).DefaultView(0)("ROQ")) <> 0, Format(rs3.Tables(0).DefaultView(0)("ROQ"), "0"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 7) = IIf(Val(rs3.Tables(0).DefaultView(0)("LocalTaxRate")) <> 0, Format(rs3.Tables(0).DefaultView(0)("LocalTaxRate"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 8) = IIf(Val(rs3.Tables(0).DefaultView(0)("CentralTaxRate")) <> 0, Format(rs3.Tables(0).DefaultView(0)("CentralTaxRate"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 9) = IIf(Val(rs3.Tables(0).DefaultView(0)("OldSalesTax")) <> 0, Format(rs3.Tables(0).DefaultView(0)("OldSalesTax"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 10) = IIf(Val(rs3.Tables(0).DefaultView(0)("OCT_RATE")) <> 0, Format(rs3.Tables(0).DefaultView(0)("OCT_RATE"), "#0.00"), "")
                            If Not IsDBNull(rs3.Tables(0).DefaultView(0)("Tax1")) Then
                                .flxTax.TextMatrix(.flxTax.Row, 11) = IIf(Val(rs3.Tables(0).DefaultView(0)("Tax1")) <> 0, Format(rs3.Tables(0).DefaultView(0)("Tax1"), "#0.00"), "")
                            Else
                                .flxTax.TextMatrix(.flxTax.Row, 11) = ""
                            End If
                            ' Yes/no flag columns (13 to 15, 17, 19 to 21) fall back to "N" when
                            ' the stored value is null.
                            .flxTax.TextMatrix(.flxTax.Row, 13) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("TaxPG")), Trim(rs3.Tables(0).DefaultView(0)("TaxPG")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 14) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("TaxOnMrp")), Trim(rs3.Tables(0).DefaultView(0)("TaxOnMrp")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 15) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("TaxOnFree")), Trim(rs3.Tables(0).DefaultView(0)("TaxOnFree")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 17) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("ExciseOnMRP")), Trim(rs3.Tables(0).DefaultView(0)("ExciseOnMRP")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 16) = IIf(Val(rs3.Tables(0).DefaultView(0)("EXCISE_RATE")) <> 0, Format(rs3.Tables(0).DefaultView(0)("EXCISE_RATE"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 18) = IIf(Val(rs3.Tables(0).DefaultView(0)("EXCISE_ABT_PER")) <> 0, Format(rs3.Tables(0).DefaultView(0)("EXCISE_ABT_PER"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 19) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("LegRtnTaxOnMRP")), Trim(rs3.Tables(0).DefaultView(0)("LegRtnTaxOnMRP")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 20) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("LegRtnTaxOnFree")), Trim(rs3.Tables(0).DefaultView(0)("LegRtnTaxOnFree")), "N")
                            ' Column 12 holds the INFO_PROD_ID key of the matched info row, or 0
                            ' when it is null.
                            .flxTax.TextMatrix(.flxTax.Row, 12) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("INFO_PROD_ID")), rs3.Tables(0).DefaultView(0)("INFO_PROD_ID"), 0)
                            .flxTax.TextMatrix(.flxTax.Row, 21) = IIf(Not IsDBNull(rs3.Tables(0).DefaultView(0)("TaxNetDisc")), Trim(rs3.Tables(0).DefaultView(0)("TaxNetDisc")), "N")
                            .flxTax.TextMatrix(.flxTax.Row, 22) = IIf(Val(rs3.Tables(0).DefaultView(0)("CGST")) <> 0, Format(rs3.Tables(0).DefaultView(0)("CGST"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 23) = IIf(Val(rs3.Tables(0).DefaultView(0)("SGST")) <> 0, Format(rs3.Tables(0).DefaultView(0)("SGST"), "#0.00"), "")
                            .flxTax.TextMatrix(.flxTax.Row, 24) = IIf(Val(rs3.Tables(0).DefaultView(0)("IGST")) <> 0, Format(rs3.Tables(0).DefaultView(0)("IGST"), "#0.00"), "")
                            ' Extra taxes fill columns from 25 onward, one per OpenOtherTaxes row,
                            ' in that dataset's order. Each row's TAX_COLUMN_ID names the column
                            ' of the info row to read. For example, 3 tax rows fill columns 25, 26
                            ' and 27 and set mintOtherTaxes to 3.
                            If rs2.Tables(0).Rows.Count > 0 Then
                                For intJ = 0 To rs2.Tables(0).Rows.Count - 1
                                    If Not IsDBNull(rs3.Tables(0).DefaultView(0)(24)) Then
                                        .flxTax.TextMatrix(.flxTax.Row, 25 + intJ) = IIf(Val(rs3.Tables(0).DefaultView(0)(rs2.Tables(0).Rows(intJ)("TAX_COLUMN_ID"))) <> 0, Format(rs3.Tables(0).DefaultView(0)(rs2.Tables(0).Rows(intJ)("TAX_COLUMN_ID")), "#0.00"), "")
                                    Else
                                        .flxTax.TextMatrix(.flxTax.Row, 25 + intJ) = ""
                                    End If
                                Next intJ
                                mintOtherTaxes = rs2.Tables(0).Rows.Count
                            End If
                        Else
                            ' A product with no stored info row gets blank tax cells and 0 in
                            ' column 12.
                            .flxTax.TextMatrix(.flxTax.Row, 6) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 7) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 8) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 9) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 10) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 11) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 13) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 14) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 21) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 15) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 16) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 17) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 22) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 23) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 24) = ""
                            .flxTax.TextMatrix(.flxTax.Row, 12) = 0
                            If rs2.Tables(0).Rows.Count > 0 Then
                                For intJ = 0 To rs2.Tables(0).Rows.Count - 1
                                    .flxTax.TextMatrix(.flxTax.Row, 25 + intJ) = ""
                                Next intJ
                                mintOtherTaxes = rs2.Tables(0).Rows.Count
                            End If
                        End If
                    Next i
                    ' Edit becomes available only after a non-empty listing, and only for users
                    ' with edit rights.
                    .CmdEdit.Enabled = blnEnabled And mblnCanEdit
                End With
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & vbCrLf & MyBase.ToString & ":" & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the listing and shows any error, including the ApplicationException raised by ListData,
    ''' in a message box instead of letting it escape the handler.
    ''' </summary>
    Private Sub cmdTeamDataView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamDataView.Click
        Try
            ListData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the grid into edit mode. It returns at once when the user lacks edit rights or the
    ''' button is disabled, so the handler does nothing unless Edit was really available.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If Not mblnCanEdit Or Not CmdEdit.Enabled Then Exit Sub
        Try

            With Me
                ' A selected location whose text has been cleared blocks editing. When no location
                ' is selected at all, editing goes ahead.
                If Not .cmbLocation.SelectedItem Is Nothing Then
                    If .cmbLocation.Text = "" Then
                        MsgBox("Select a Location. ", MsgBoxStyle.Information, "Message")
                        If .cmbLocation.Enabled = True And .cmbLocation.Visible = True Then
                            .cmbLocation.Focus()
                        End If

                        Exit Sub
                    End If
                End If
                VerticallyAlignAllControlsonGrid()
                ' The location combo is locked for the rest of the edit session.
                .cmbLocation.Enabled = False
                blnEnter_Cell = True
                mblnEditFlag = True
                ActionState(True)
                ' When a tax type is chosen, Apply is enabled and Save is turned off again, even
                ' though ActionState enabled it just before.
                If Not .cmbTaxType.Text = "" Then
                    .cmdApply.Enabled = True
                    .CmdSave.Enabled = False
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' blnEnabled is always True, so every call disables Edit and enables Save when mblnCanSave
    ''' allows it. bEdit only decides whether the search labels are cleared.
    ''' </summary>
    Private Sub ActionState(ByVal bEdit As Boolean)
        Dim i As Int32
        Dim blnEnabled As Boolean = True
        Try

            With Me
                .CmdEdit.Enabled = Not blnEnabled
                .CmdSave.Enabled = blnEnabled And mblnCanSave

            End With
            If Not bEdit Then
                ClearFindText()
            End If
        Catch ex As Exception
            ' The rethrown message names the form type and the method that raised the original
            ' exception.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the search display: clears the criteria text and hides the search caption.
    ''' </summary>
    Public Sub ClearFindText()
        With Me
            .lblSearchCriteria.Text = ""
            .lblSearch.Visible = False
        End With
    End Sub


End Class
