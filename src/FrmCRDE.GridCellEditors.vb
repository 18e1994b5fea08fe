Imports BusServices

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#Region "Local Variable Declaration"
    ''' <summary>
    ''' Column indexes into flxCNDN; numbering starts at 1, so no member names column 0.
    ''' </summary>
    Private Enum EnumCNDNCols
        pintInvNo = 1
        pintArrIndex = 2
        pintInvID = 3
        pintInvDate = 4
        pintCustNo = 5
        pintCustName = 6
        pintProdNo = 7
        pintUCP = 8
        pintProdName = 9
        pintBatch = 10
        pintQty = 11
        pintFreeQty = 12
        pintAllocQty = 13
        pintAllocFreeQty = 14
        pintPendQty = 15
        pintPrice = 16
        pintMRP = 17
        pintUED = 18
        pintPTD = 19
        pintPTDNew = 20
        pintSPPrice = 21
        pintStckMargin = 22
        pintProductStckMargin = 23
        pintRevisedPrice = 24
        ProductValue = 25
        pintPriceDiff = 26
        pintStax = 27
        CGST = 28
        SGST = 29
        IGST = 30
        pintSTaxDiff = 31

        pintOctroi = 32
        pintOctroiDiff = 33
        pintDiscPrice = 34
        pintDiscPriceDiff = 35
        pintDiscRate = 36
        pintDiscRateDiff = 37
        InvDuedate = 38
        InvAmt = 39

        ChqNo = 40
        ReceiptDate = 41
        CDType = 42
        ReceiptAmt = 43

        OverDueAmt = 44
        OverDueDays = 45
        InterestRate = 46
        TotalOverDueDays = 47
        ODStartDate = 48

        ''' <summary>
        ''' Holds "Y" for rows ticked for the note; the price and quantity handlers blank it,
        ''' together with pintDocVal, whenever a row's entry changes.
        ''' </summary>
        pintYesNo = 49
        pintDocVal = 50
        CreditNoteAmt = 51
        IntDBAmt = 52
        pintDiscPer = 53
        CGSTAMT = 54
        SGSTAMT = 55
        IGSTAMT = 56
        pintGSTAMT = 57
        ReceiptID = 58
        pintCustTaxBase = 59
        lastColumn = 60
    End Enum

    ''' <summary>
    ''' Column indexes into the flxFind results grid.
    ''' </summary>
    Private Enum enFlxFind
        FirstColumn = 0
        DocID = 1
        CustomerName = 2
        DocNo = 3
        PRODNAME = 4
        CustID = 5
        RGANo = 6
        RGADATE = 7
        Revisedprice = 8
        MinSalesTax = 9
        DocValue = 10
        DiscRate = 11
        Print = 12
        DiscReasonId = 13
        DiscReasonName = 14
        LastColumn = 15
    End Enum
#End Region

#End Region


    ''' <summary>
    ''' Builds one entry per distinct customer among rows ticked "Y", carrying the customer number
    ''' and the invoice id of that customer's first ticked row. A new slot is only added after a
    ''' customer is stored, so the array always ends with one extra blank entry. For example, ticked
    ''' rows for customers A, A and B give three entries: A, B and a blank one.
    ''' </summary>
    Public Function calculateSchemeDiscDoc(ByRef objWSCDMisc() As BusServices.WSCDMiscelleanous.CustomerDetails)
        Dim intCount As Integer
        Dim intTTemp As Integer = 0
        ReDim Preserve objWSCDMisc(intTTemp)
        Try

            For intCount = 1 To flxCNDN.Rows - 1
                ' Creates a fresh object in the current free slot on every row, whether or not the
                ' row is ticked, so the trailing slot is never Nothing once a data row exists.
                objWSCDMisc(intTTemp) = New BusServices.WSCDMiscelleanous.CustomerDetails
                Dim blnFindCustomer As Boolean = False
                If flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintYesNo).Trim = "Y" Then
                    'check whether the current customer is already inserted in the array not
                    Dim intCustCount As Integer
                    ' Linear scan of every slot filled so far, including the blank one just
                    ' created, to skip a customer already added.
                    For intCustCount = 0 To objWSCDMisc.Length - 1
                        If objWSCDMisc(intCustCount).CustNo = flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintCustNo).Trim Then
                            blnFindCustomer = True
                            Exit For
                        End If
                    Next
                    If Not blnFindCustomer Then
                        objWSCDMisc(intTTemp).CustNo = flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintCustNo).Trim
                        objWSCDMisc(intTTemp).InvoiceId = flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintInvID).Trim
                        ' Grows the array by one and keeps existing entries, so intTTemp always
                        ' points at the next free slot.
                        ReDim Preserve objWSCDMisc(intTTemp + 1)
                        intTTemp = intTTemp + 1
                    End If
                End If
            Next
            'Tax Master combined data and Product Wise Tax Details data
            objWSCDMisc(0).dstTax = dstEleCombined
            objWSCDMisc(0).dstSalesTax = dstEleCombinedTaxes
            objWSCDMisc(0).dstProductTax = dstEleProductTaxes
            Dim intMainCount As Integer
            ' Second pass: for each entry, totals pintDocVal across the ticked rows that match the
            ' customer compared below, then stores the total as that entry's DocValue. CDbl is
            ' used here, not Val, so a ticked row whose document value is blank or non-numeric
            ' throws.
            For intMainCount = 0 To objWSCDMisc.Length - 1
                Dim dblDocValue As Double = 0
                For intCount = 1 To flxCNDN.Rows - 1
                    If flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintYesNo) = "Y" Then
                        If Trim(flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintCustNo)) = objWSCDMisc(intMainCount).CustNo Then
                            dblDocValue = dblDocValue + CDbl(flxCNDN.get_TextMatrix(intCount, EnumCNDNCols.pintDocVal))
                        End If
                    End If

                Next
                objWSCDMisc(intMainCount).DocValue = dblDocValue
            Next
        Catch ex As Exception
            ' Rethrows with the original message plus the form type and failing method name, so
            ' the caller's message shows where the error arose.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub cmbCustCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCustCode.KeyDown
        ' Delete empties the whole entry: cutting Rows to 1 drops every data row, and setting it
        ' back to 2 leaves a single blank row under the header.
        If e.KeyCode = Keys.Delete Then
            flxCNDN.Rows = 1
            flxCNDN.Rows = 2

            cmbInvoice.Items.Clear()
            cmbInvoice.Text = ""

            cmbCustCode.Text = ""
            cmbCustCode.SelectedIndex = -1

        End If
    End Sub

    Private Sub cmbCustCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustCode.SelectedIndexChanged
        Try
            If cmbCustCode.SelectedItem IsNot Nothing Then
                ' Shows the selected code's col2 value as the customer name text.
                cmbCustomer.Text = CStr(cmbCustCode.SelectedItem.col2)
            Else
                cmbCustomer.Text = ""
                cmbCustomer.SelectedIndex = -1
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbCustCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustCode.Validated
        ' Reuses the customer name box's validation so that leaving either box runs the same
        ' handler.
        cmbCustomer_Validated(sender, e)
    End Sub

    Private Sub cmdViewData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewData.Click
        Try
            ' The search is only allowed when the find flag is set and the Find button is enabled.
            If mblnCanFind = False Or cmdFind.Enabled = False Then Exit Sub
            Dim dstViewData As New DataSet
            Dim bsObj As New bsCDMiscelleanous
            Dim strSQLString As String

            ' Clears earlier results, keeping only the header row.
            flxFind.Rows = 1

            Try
                bsObj = setProperties()
                strSQLString = BuildString()

                ' The date filter is built in two parts: this step appends "BETWEEN 'from'" and
                ' the next appends "AND 'to'", so both dates must be checked and the order must
                ' stay as it is. Either date left unchecked shows a message and stops the search
                ' before the query runs.
                If dtpFrmdate.Checked = True Then
                    ' Dates are written as MM/dd/yyyy text, e.g. 5 March 2024 becomes
                    ' '03/05/2024'.
                    strSQLString = strSQLString & "  AND SndDocument.DOC_DATE BETWEEN '" & Format(dtpFrmdate.Value, "MM/dd/yyyy") & "'"
                Else
                    MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                    dtpFromDate.Focus()
                    Exit Sub
                End If

                If dtpToDate.Checked = True Then
                    strSQLString = strSQLString & " AND '" & Format(dtpToDate.Value, "MM/dd/yyyy") & "'"
                Else
                    MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                    dtpToDate.Focus()
                    Exit Sub
                End If

                ' A blank document number becomes "%" so every document number matches; otherwise
                ' the trimmed text is passed.
                dstViewData = bsObj.OpenCNDN(bsObj.DocType, gStrLOBCode, gStrCompCode, gStrLocCode, gstrCDReasonType, False, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", strSQLString)

                If dstViewData.Tables("OpenCD").Rows.Count > 0 Then
                    ' Adds an empty Print string column to the result table before it is bound to
                    ' the grids.
                    dstViewData.Tables(0).Columns.Add("Print", System.Type.GetType("System.String"))
                    mapDstToTable()
                    ' DataSource first: under Mono it drops the DataMember that SetDataBinding sets.
                    dgView.DataSource = dstViewData
                    dgView.SetDataBinding(dstViewData, "OpenCD")

                    ' Switches to the view tab and then fills flxFind from the same dataset.
                    tbCNDN.SelectedTab = tbView
                    FlxSettingLoad(dstViewData)
                Else
                    ' With no rows, the data grid is unbound and the information box says so,
                    ' instead of a message box appearing.
                    dgView.DataSource = Nothing
                    txtInformation.Text = "No record present"
                End If

            Catch ex As Exception
                txtInformation.Text = ex.Message
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            End Try


        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes and places a control horizontally over grid column EnumValue and stores that column
    ''' index in the control's Tag, which HorizontallyAlignControlOnGrid later uses to read the cell
    ''' text. It does nothing if the grid has fewer columns than the index.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            If flx.Cols - 1 < EnumValue Then Exit Sub

            cntl.Tag = EnumValue
            ' Grid measures are in twips; dividing by 15 turns them into pixels at 96 DPI. A
            ' 1500-twip column gives (1500 - 15) / 15 + 0.5 = 99.5.
            cntl.Width = (flx.get_ColWidth(EnumValue) - 15) / 15 + 0.5
            ' The 4-pixel offset plus the grid's own Left puts the control over the column; a
            ' ColPos of 3015 twips gives grid Left + 4 + 200.
            cntl.Left = (4 + flx.Left) + (flx.get_ColPos(EnumValue) - 15) / 15
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Places the control over the current row and loads it with that row's cell text from the
    ''' column in its Tag, so VerticallyAlignControlOnGrid must be called on the control first.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15
            If TypeOf Control Is TextBox Then
                Control.Text = flx.get_TextMatrix(flx.Row, CInt(Control.tag))
            ElseIf TypeOf Control Is ComboBox Then
                ' An empty cell clears the combo selection, because assigning empty text would not
                ' do so.
                If flx.get_TextMatrix(flx.Row, CInt(Control.tag)) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.get_TextMatrix(flx.Row, CInt(Control.tag))
                End If
            ElseIf TypeOf Control Is DateTimePicker Then
                If flx.get_TextMatrix(flx.Row, CInt(Control.tag)) <> "" Then
                    Control.value = flx.get_TextMatrix(flx.Row, CInt(Control.tag))
                Else
                    ' An empty date cell unchecks the picker, and any error from doing so is
                    ' ignored so the other controls can still be placed.
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub flxCNDN_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxCNDN.EnterCell
        Try
            ' The three edit boxes only appear in add mode for reason type "C000017" with the
            ' price-difference flag set to "TRUE". They are hidden first, so on a grid with only a
            ' header row they stay hidden.
            If mblnAddFlag = True Then
                If gstrCDReasonType = "C000017" And gstrPriceDiff = "TRUE" Then
                    txtAllocatedQty.Visible = False
                    txtSpPrice.Visible = False
                    txtNewPTD.Visible = False
                    If flxCNDN.Rows <= 1 Then Exit Sub
                    ' All three vertical alignments run before the horizontal ones, because the
                    ' horizontal step reads the column index each of these stores in Tag.
                    VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintAllocQty, txtAllocatedQty) 'used to resize the textbox
                    VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintSPPrice, txtSpPrice) 'used to resize the textbox
                    VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintPTDNew, txtNewPTD) 'used to resize the textbox

                    HorizontallyAlignControlOnGrid(txtAllocatedQty, flxCNDN) 'used to repositioned the textbox across the row in the grid
                    HorizontallyAlignControlOnGrid(txtSpPrice, flxCNDN) 'used to repositioned the textbox across the row in the grid
                    HorizontallyAlignControlOnGrid(txtNewPTD, flxCNDN) 'used to repositioned the textbox across the row in the grid

                    txtAllocatedQty.Visible = True
                    txtSpPrice.Visible = True
                    txtNewPTD.Visible = True
                End If
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtSpPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpPrice.KeyPress
        Try
            ' Uses the same fixed bound of 9999999.99 and 2 decimals as the new PTD box.
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtSpPrice.Text, 9999999.99, 2, False)
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtSpPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpPrice.TextChanged
        Dim stock As Double
        Dim PriceDiff As Double
        Dim ProdMar As Double
        Dim strOldSPPrice As String

        Try
            With flxCNDN
                ' Val reads blank or non-numeric text as 0, so clearing the box also blanks the
                ' computed columns and the tick. Worked example: price 100, special price 80,
                ' product margin 10 and UED 5 give a stock difference of 100 - 80 = 20 and a
                ' margin of 0.10 × (80 - 5) = 7.5, so the price difference is 27.5 and the stock
                ' margin is 7.5.
                If Val(txtSpPrice.Text) > 0 Then
                    strOldSPPrice = .get_TextMatrix(.Row, EnumCNDNCols.pintSPPrice) 'Used to check previous value 
                    stock = .get_TextMatrix(.Row, EnumCNDNCols.pintPrice) - Val(txtSpPrice.Text)
                    ProdMar = .get_TextMatrix(.Row, EnumCNDNCols.pintProductStckMargin)
                    ProdMar = ProdMar / 100
                    ProdMar = ProdMar * (Val(txtSpPrice.Text) - Val(.get_TextMatrix(.Row, EnumCNDNCols.pintUED)))
                    stock = stock + ProdMar
                    .set_TextMatrix(.Row, EnumCNDNCols.pintPriceDiff, Math.Round(stock, 2))
                    .set_TextMatrix(.Row, EnumCNDNCols.pintSPPrice, Val(txtSpPrice.Text))
                    .set_TextMatrix(.Row, EnumCNDNCols.pintStckMargin, Math.Round(ProdMar, 2))
                    ' A changed special price unticks the row and blanks its document value, so
                    ' the row has to be valued again before it counts.
                    If strOldSPPrice <> .get_TextMatrix(.Row, EnumCNDNCols.pintSPPrice) Then
                        .set_TextMatrix(.Row, EnumCNDNCols.pintYesNo, "")
                        .set_TextMatrix(.Row, EnumCNDNCols.pintDocVal, "")
                    End If
                Else
                    .set_TextMatrix(.Row, EnumCNDNCols.pintPriceDiff, "")
                    .set_TextMatrix(.Row, EnumCNDNCols.pintSPPrice, "")
                    .set_TextMatrix(.Row, EnumCNDNCols.pintStckMargin, "")
                    .set_TextMatrix(.Row, EnumCNDNCols.pintYesNo, "")
                    .set_TextMatrix(.Row, EnumCNDNCols.pintDocVal, "")
                End If
            End With

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtAllocatedQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAllocatedQty.KeyPress
        Try
            ' Unlike the price boxes, the row's pintQty is passed as the limit value, and decimals
            ' are then refused separately.
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtAllocatedQty.Text, Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintQty)), 2, False)
            DoNotAllowDecimal(e)
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtAllocatedQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAllocatedQty.TextChanged

        Dim dblAllocFreeQty As Double
        Dim strPreviousAllocatedQty As String
        Try
            ' Compares the allocation already stored in the grid, not the text being typed, with
            ' the row quantity.
            If Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocQty)) > Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintQty)) Then
                MsgBox("Entered Value Should Not be Greater than Pending Qty.", MsgBoxStyle.Information, "Message")
                txtAllocatedQty.Text = ""
                txtAllocatedQty.Focus()
            Else
                strPreviousAllocatedQty = flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocQty)
                flxCNDN.set_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocQty, Val(txtAllocatedQty.Text))
                ' As with the special price, a changed allocation unticks the row and clears its
                ' document value.
                If strPreviousAllocatedQty <> flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocQty) Then
                    flxCNDN.set_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintYesNo, "")
                    flxCNDN.set_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintDocVal, "")
                End If

                ' Free quantity is allocated in proportion: allocated × free ÷ quantity, rounded
                ' to a whole number with Math.Round, which rounds halves to even. For example, 30
                ' × 10 ÷ 100 = 3, while 25 × 10 ÷ 100 = 2.5 becomes 2.
                dblAllocFreeQty = Math.Round((CDbl(Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocQty))) * CDbl(Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintFreeQty)))) / CDbl(Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintQty))))
                flxCNDN.set_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintAllocFreeQty, Val(dblAllocFreeQty))
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub flxCNDN_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxCNDN.Scroll
        ' While rows scroll, the edit boxes are realigned in add mode in the same Tag-dependent
        ' order as on cell entry. This happens without the reason-type and row-count checks used
        ' there.
        If mblnAddFlag = True Then
            txtAllocatedQty.Visible = False
            txtSpPrice.Visible = False
            txtNewPTD.Visible = False
            VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintAllocQty, txtAllocatedQty) 'used to resize the textbox
            VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintSPPrice, txtSpPrice) 'used to resize the textbox
            VerticallyAlignControlOnGrid(flxCNDN, EnumCNDNCols.pintPTDNew, txtNewPTD) 'used to resize the textbox

            HorizontallyAlignControlOnGrid(txtAllocatedQty, flxCNDN) 'used to repositioned the textbox across the row in the grid
            HorizontallyAlignControlOnGrid(txtSpPrice, flxCNDN) 'used to repositioned the textbox across the row in the grid
            HorizontallyAlignControlOnGrid(txtNewPTD, flxCNDN) 'used to repositioned the textbox across the row in the grid

            txtAllocatedQty.Visible = True
            txtSpPrice.Visible = True
            txtNewPTD.Visible = True
        End If
    End Sub

    Private Sub txtNewPTD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPTD.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtNewPTD.Text, 9999999.99, 2, False)
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtNewPTD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewPTD.TextChanged
        Try
            ' Checks the typed new PTD value against the old PTD before the typed value is
            ' written.
            If Val(txtNewPTD.Text) > Val(flxCNDN.get_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintPTD)) Then
                MsgBox("New PTD Should Not be Greater than Old PTD .", MsgBoxStyle.Information, "Message")
                txtNewPTD.Text = ""
                txtNewPTD.Focus()
            Else
                flxCNDN.set_TextMatrix(flxCNDN.Row, EnumCNDNCols.pintPTDNew, Val(txtNewPTD.Text))
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmbDoctors_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDoctors.Validated
        Dim dstGetRefno As New DataSet
        Dim bsObj As New WSCDMiscelleanous.WSCDMiscelleanous

        Try
            If Not CmbDoctors.SelectedItem Is Nothing Then
                ' The reference numbers of the chosen customer's and doctor's special price lists,
                ' whatever products they hold ("%").
                dstGetRefno = bsObj.GetSPPriceRefNo(If(cmbCustomer.SelectedItem Is Nothing, "", cmbCustomer.SelectedItem.col3) & "", CmbDoctors.SelectedValue & "", "%")
                If dstGetRefno.Tables(0).Rows.Count > 0 Then
                    ' Binds the reference numbers from the "RefNo" table, using REF_NO as both
                    ' value and display text, and clears the selection so none is preselected.
                    cmbRefNo.DataSource = dstGetRefno.Tables("RefNo")
                    cmbRefNo.ValueMember = "REF_NO"
                    cmbRefNo.DisplayMember = "REF_NO"
                    cmbRefNo.SelectedIndex = -1
                End If
            End If
            ' The cursor is reset to the arrow on both the success and the error path.
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        dstGetRefno = Nothing
    End Sub
End Class
