Partial Public Class FrmCRDE
	Inherits System.Windows.Forms.Form

#Region "    Class Variables   "

#End Region

#Region "Windows Form Designer generated code "

#End Region

#Region "    New Procedure   "
    ''' <summary>
    ''' Resets the note-line grid to a shared layout, then widens columns for the current reason
    ''' code. Widths are in twips, and a width of 0 hides a column while keeping its cell data.
    ''' Indexes up to 59 are used, so the grid must already have at least 60 columns.
    ''' </summary>
    Public Sub SetFlxGrdColWidth()
        With flxCNDN
            ' Columns 1, 7, 9, 12, 16 and 27 are never reset in this shared block. A case below
            ' that skips them leaves them at whatever width they had before.
            .ColWidth(0) = 350
            .ColWidth(2) = 0
            .ColWidth(3) = 0
            .ColWidth(4) = 0
            .ColWidth(5) = 0
            .ColWidth(6) = 0
            .ColWidth(8) = 0
            .ColWidth(17) = 0
            .ColWidth(25) = 0
            .ColWidth(26) = 0
            .ColWidth(31) = 0
            .ColWidth(32) = 0
            .ColWidth(33) = 0
            .ColWidth(34) = 0
            .ColWidth(35) = 0
            .ColWidth(36) = 0
            .ColWidth(37) = 0
            .ColWidth(39) = 0
            .ColWidth(38) = 0
            .ColWidth(40) = 0
            .ColWidth(41) = 0
            .ColWidth(42) = 0
            .ColWidth(43) = 0
            .ColWidth(44) = 0
            .ColWidth(45) = 0
            .ColWidth(46) = 0
            .ColWidth(47) = 0
            .ColWidth(48) = 0
            .ColWidth(49) = 0
            .ColWidth(50) = 0
            .ColWidth(51) = 0
            .ColWidth(52) = 0
            .ColWidth(10) = 1800
            .ColWidth(11) = 1000
            .ColWidth(18) = 0
            .ColWidth(21) = 0
            .ColWidth(22) = 0
            .ColWidth(24) = 0
            .ColWidth(13) = 0
            .ColWidth(14) = 0
            .ColWidth(15) = 0
            .ColWidth(23) = 0
            .ColWidth(19) = 0
            .ColWidth(20) = 0
            .ColWidth(53) = 0
            .ColWidth(58) = 0
            .ColWidth(28) = 0
            .ColWidth(29) = 0
            .ColWidth(30) = 0
            .ColWidth(54) = 0
            .ColWidth(55) = 0
            .ColWidth(56) = 0
            .ColWidth(57) = 0
            .ColWidth(59) = 0

            ' Each case only overrides widths; anything it does not name keeps the value from the
            ' shared reset above. A code matched by no case gets that shared layout alone.
            Select Case gstrCDReasonType

                Case "C000004"
                    .ColWidth(1) = 1500 'Supp Invoice
                    .ColWidth(7) = 1800 'Prod code
                    .ColWidth(9) = 4000 'Prod Name
                    .ColWidth(12) = 1000   '  Free 
                    .ColWidth(16) = 1000   '  Price 
                    .ColWidth(27) = 1600   '  Sales Tax
                    .ColWidth(50) = 1000  '  Value
                    'Short Supply Note
                Case "C000002"  ' Price Diff Note
                    ' Shows invoice, invoice date, customer and price-diff columns and hides both
                    ' product columns and sales tax. The same widths are repeated for D000002
                    ' below.
                    .ColWidth(1) = 1300
                    .ColWidth(4) = 1300
                    .ColWidth(6) = 3800
                    .ColWidth(16) = 1000
                    .ColWidth(26) = 1000
                    .ColWidth(7) = 0
                    .ColWidth(9) = 0
                    .ColWidth(27) = 0
                    .ColWidth(49) = 500
                    .ColWidth(50) = 1000
                ' Product code and customer are hidden, while product name and the CR Qty, CR Free
                ' and Pend Qty columns (13 to 15) are shown.
                Case "C000017"
                    .ColWidth(7) = 0
                    .ColWidth(1) = 1100
                    .ColWidth(4) = 1000
                    .ColWidth(6) = 0
                    .ColWidth(10) = 1150
                    .ColWidth(11) = 600
                    .ColWidth(12) = 500
                    .ColWidth(16) = 700
                    .ColWidth(26) = 800
                    .ColWidth(49) = 400
                    .ColWidth(50) = 1000
                    .ColWidth(13) = 600
                    .ColWidth(14) = 650
                    .ColWidth(15) = 800
                    .ColWidth(9) = 3000
                    .ColWidth(24) = 0
                    .ColWidth(27) = 0
                    ' No Else here: when the flag is False, columns 19 and 20 stay at 0 from the
                    ' shared reset.
                    If UCase(gstrPTDVisible) = "TRUE" Then
                        .ColWidth(19) = 800
                        .ColWidth(20) = 800
                    End If

                    ' Example: gstrPriceDiff = "true" gives UED 500, Sp.Price 800 and Stck.Mrgn
                    ' 750, while "False" or an empty string zeroes all three.
                    If UCase(gstrPriceDiff) = "TRUE" Then
                        .ColWidth(18) = 500  ' UED
                        .ColWidth(21) = 800
                        .ColWidth(22) = 750  ' W.e.f.
                    Else
                        .ColWidth(18) = 0
                        .ColWidth(21) = 0
                        .ColWidth(22) = 0
                    End If
                ' Both codes share one layout that shows sales tax, the three GST rate columns (28
                ' to 30) and column 31.
                Case "C000003", "D000003"
                    .ColWidth(1) = 1200
                    .ColWidth(6) = 2500
                    .ColWidth(12) = 800
                    .ColWidth(16) = 800  ' Price 
                    .ColWidth(27) = 800
                    .ColWidth(28) = 800
                    .ColWidth(29) = 800
                    .ColWidth(30) = 800
                    .ColWidth(31) = 800
                    .ColWidth(49) = 400   ' Y/N
                    .ColWidth(50) = 1000  '  Value
                    .ColWidth(7) = 0
                    .ColWidth(9) = 0
                Case "C000005"
                    .ColWidth(1) = 1300 'Supp Invoice
                    .ColWidth(4) = 1000 'Inv. Date
                    .ColWidth(12) = 1200   ' Free 
                    .ColWidth(16) = 1200  ' Price 
                    .ColWidth(25) = 1500  ' Product Value
                    .ColWidth(37) = 1200  ' Disc.       
                    .ColWidth(49) = 500   ' Y/N
                    .ColWidth(50) = 1200  '  Value
                    .ColWidth(7) = 0
                    ' Only one of customer (6) and product name (9) shows. The same flag decides
                    ' which fields SetMandatory marks and whether the search grid shows Product
                    ' Name.
                    If gblnSchemeDiscCustomerwise Then
                        .ColWidth(9) = 3000
                        .ColWidth(6) = 0
                    Else
                        .ColWidth(9) = 0
                        .ColWidth(6) = 4000
                    End If

                    .ColWidth(27) = 0
                    .ColWidth(10) = 1150
                Case "D000002"
                    .ColWidth(1) = 1300
                    .ColWidth(4) = 1300
                    .ColWidth(6) = 3800
                    .ColWidth(16) = 1000
                    .ColWidth(26) = 1000
                    .ColWidth(7) = 0
                    .ColWidth(9) = 0
                    .ColWidth(27) = 0
                    .ColWidth(49) = 500
                    .ColWidth(50) = 1000
                ' Hides batch, qty, free and price, and shows the due-date, receipt, overdue and
                ' interest columns 38 to 46 plus 52 and 57. This is also the one code whose
                ' required fields in SetMandatory are the date pickers rather than cmbRga and
                ' txtAmount.
                Case "D000004"
                    .ColWidth(1) = 1100
                    .ColWidth(4) = 1000
                    .ColWidth(6) = 2700
                    .ColWidth(7) = 0
                    .ColWidth(9) = 0
                    .ColWidth(39) = 800
                    .ColWidth(40) = 800
                    .ColWidth(41) = 1000
                    .ColWidth(44) = 850
                    .ColWidth(45) = 700
                    .ColWidth(42) = 500
                    .ColWidth(38) = 1000
                    .ColWidth(27) = 0
                    .ColWidth(10) = 0
                    .ColWidth(12) = 0
                    .ColWidth(16) = 0
                    .ColWidth(46) = 800
                    .ColWidth(11) = 0
                    .ColWidth(52) = 800  'OD
                    .ColWidth(50) = 800  'Value
                    .ColWidth(43) = 850
                    .ColWidth(49) = 500  'Y/N
                    .ColWidth(57) = 800
            End Select
        End With
    End Sub


    ''' <summary>
    ''' Writes captions into row 0, which is made 500 twips tall so longer captions have room;
    ''' column 0 gets no caption. Captions are written for every column whatever the reason code,
    ''' and SetFlxGrdColWidth decides which are visible.
    ''' </summary>
    Public Sub SetFlxGrdColHeader()
        With flxCNDN
            .RowHeight(0) = 500
            .TextMatrix(0, 12) = "Free"
            .TextMatrix(0, 11) = "Qty"
            .TextMatrix(0, 9) = "Prod Name"
            .TextMatrix(0, 7) = "Prod Code"
            .TextMatrix(0, 10) = "Batch"
            .TextMatrix(0, 27) = "Sales Tax"
            .TextMatrix(0, 1) = "Invoice"
            .TextMatrix(0, 16) = "Price"
            .TextMatrix(0, 6) = "Customer"
            .TextMatrix(0, 26) = "Price Diff"
            .TextMatrix(0, 49) = "Y/N"
            .TextMatrix(0, 4) = "Inv Date"
            .TextMatrix(0, 50) = "Value"
            ' Columns 27, 44 and 45 are written twice and the later text is what shows, so column
            ' 44 reads "O/D Amt.".
            .TextMatrix(0, 27) = "Sales Tax"
            .TextMatrix(0, 31) = "New Tax"
            .TextMatrix(0, 37) = "Disc%"
            .TextMatrix(0, 25) = "Product Value"
            .TextMatrix(0, 44) = "O/D Amt"
            .TextMatrix(0, 45) = "O/D Days"
            .TextMatrix(0, 39) = "Inv.Amt"
            .TextMatrix(0, 41) = "R.Date"
            .TextMatrix(0, 38) = "Due Date"
            .TextMatrix(0, 46) = "Int. Rate"
            .TextMatrix(0, 44) = "O/D Amt."
            .TextMatrix(0, 45) = "O/D Days"
            .TextMatrix(0, 42) = "C/DD"
            .TextMatrix(0, 52) = "DB. Note Amt."
            .TextMatrix(0, 40) = "Chq No"
            .TextMatrix(0, 43) = "Receipt Amt."
            .TextMatrix(0, 51) = "Amount"
            .TextMatrix(0, 13) = "CR Qty"
            .TextMatrix(0, 14) = "CR Free"
            .TextMatrix(0, 15) = "Pend Qty"
            .TextMatrix(0, 18) = "UED"
            .TextMatrix(0, 21) = "Sp.Price"
            .TextMatrix(0, 22) = "Stck.Mrgn"
            .TextMatrix(0, 24) = "Rev Price"
            .TextMatrix(0, 19) = "PTD"
            .TextMatrix(0, 20) = "NewPTD"
            .TextMatrix(0, 53) = "Cash Disc%"
            .TextMatrix(0, 28) = "CGST %"
            .TextMatrix(0, 29) = "SGST %"
            .TextMatrix(0, 30) = "IGST %"
            .TextMatrix(0, 54) = "CGSTAMT %"
            .TextMatrix(0, 55) = "SGSTAMT %"
            .TextMatrix(0, 56) = "IGSTAMT %"
            .TextMatrix(0, 57) = "GST Amt."
            .TextMatrix(0, 59) = "Tax Base"
        End With
    End Sub

    ''' <summary>
    ''' Uses the MSFlexGrid alignment values 1 (left-centre), 4 (centre-centre) and 7
    ''' (right-centre), so text columns go left and numeric ones right.
    ''' </summary>
    Public Sub SetFlxGrdColAlignment()
        With flxCNDN
            .ColAlignment(1) = 1
            .ColAlignment(4) = 1
            .ColAlignment(6) = 1
            .ColAlignment(9) = 1
            .ColAlignment(7) = 1
            .ColAlignment(10) = 1
            .ColAlignment(11) = 7
            .ColAlignment(12) = 7
            .ColAlignment(16) = 7
            .ColAlignment(18) = 7
            .ColAlignment(19) = 7
            .ColAlignment(13) = 7
            .ColAlignment(14) = 7
            .ColAlignment(21) = 7
            .ColAlignment(26) = 7
            .ColAlignment(20) = 7
            .ColAlignment(22) = 7
            .ColAlignment(24) = 7
            .ColAlignment(49) = 1
            .ColAlignment(25) = 7
            .ColAlignment(50) = 7
            .ColAlignment(27) = 7
            .ColAlignment(31) = 7
            ' Column 49 was set to 1 above; this later assignment wins, so the Y/N column ends
            ' centred.
            .ColAlignment(49) = 4
            .ColAlignment(36) = 7
            .ColAlignment(37) = 7
            .ColAlignment(51) = 7
            .ColAlignment(15) = 7
            .ColAlignment(53) = 7
            .ColAlignment(28) = 7
            .ColAlignment(29) = 7
            .ColAlignment(30) = 7
            .ColAlignment(54) = 7
            .ColAlignment(55) = 7
            .ColAlignment(56) = 7
            .ColAlignment(57) = 7
            .ColAlignment(59) = 1   'tax base

        End With
    End Sub

    ''' <summary>
    ''' Bisque marks a field as required and White as optional. The method only sets colours and
    ''' never resets them first, so a control left Bisque by an earlier call stays that way unless a
    ''' branch below turns it White.
    ''' </summary>
    Public Sub SetMandatory()
        txtDocNo.BackColor = Color.Bisque
        dtpDocDate.BackColor = Color.Bisque


        ' D000004 swaps the RGA combo and amount for the two date pickers as required fields.
        If gstrCDReasonType <> "D000004" Then
            cmbRga.BackColor = Color.Bisque
            txtAmount.BackColor = Color.Bisque
        Else
            dtpFromDate.BackColor = Color.Bisque
            dtpRgaRefDate.BackColor = Color.Bisque
        End If

        ' Must follow the block above, which has already made cmbRga Bisque. For example, C000005
        ' with customerwise scheme discount sets cmbRga Bisque there and White here. cmbInvoice is
        ' coloured only in this block.
        If gstrCDReasonType = "C000005" Then
            If gblnSchemeDiscCustomerwise Then
                cmbRga.BackColor = Color.White
                cmbInvoice.BackColor = Color.White
            Else
                cmbRga.BackColor = Color.Bisque
                cmbInvoice.BackColor = Color.Bisque
            End If
        End If

        ' Also overrides the first block, leaving cmbRga optional for C000017 while txtAmount
        ' stays required.
        If gstrCDReasonType = "C000017" Then
            cmbRga.BackColor = Color.White
        End If
    End Sub
#End Region

#Region "Form Events   "


    ''' <summary>
    ''' Searches saved notes for the current reason code, binds them to dgView, switches to the view
    ''' tab and fills the date range. Nothing runs unless searching is allowed and the button is
    ''' enabled.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim dsTemp As DataSet
        If mblnCanFind = False Or cmdFind.Enabled = False Then Exit Sub
        dsTemp = New DataSet
        Dim bsObj As New BusServices.bsCDMiscelleanous


        ' Cuts flxFind down to its first row before the search, so an error or an empty result
        ' leaves it without data rows.
        flxFind.Rows = 1

        Try
            bsObj = setProperties()
            ' A blank document-number box sends "%" rather than an empty string; a typed number is
            ' trimmed first.
            dsTemp = bsObj.OpenCNDN(bsObj.DocType, gStrLOBCode _
            , gStrCompCode, gStrLocCode, gstrCDReasonType, gblnCNDNRequest _
            , IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), "%", BuildString())

            ' The result must hold a table named OpenCD. If it is missing, the lookup yields
            ' Nothing and the Rows access throws into the Catch below.
            If dsTemp.Tables("OpenCD").Rows.Count > 0 Then
                ' Added to the first table, which assumes OpenCD is table 0. It must exist before
                ' binding so the Print style built in mapDstToTable has a column to map.
                dsTemp.Tables(0).Columns.Add("Print", System.Type.GetType("System.String"))
                ' The table style is built before binding so the grid opens with the
                ' reason-specific columns and widths.
                mapDstToTable()
                ' Mono's DataGrid drops the DataMember when DataSource is set, and then shows the
                ' DataSet's "+" node instead of the notes: the DataSource comes first, the binding last.
                dgView.DataSource = dsTemp
                dgView.SetDataBinding(dsTemp, "OpenCD")
                tbCNDN.SelectedTab = tbView
                FlxSettingLoad(dsTemp)
                ' With the document date unchecked, the range runs from 01/01/2000 to the login
                ' date. With it checked, both ends equal the document date, so the range is that
                ' single day.
                If dtpDocDate.Checked = False Then
                    dtpFrmdate.Checked = True
                    dtpFrmdate.Value = "01/01/2000"
                    dtpToDate.Value = gStrLoginDate
                    dtpToDate.Checked = True
                Else
                    dtpFrmdate.Checked = True
                    dtpFrmdate.Value = dtpDocDate.Value
                    dtpToDate.Value = dtpDocDate.Value
                    dtpToDate.Checked = True
                End If
            Else
                txtInformation.Text = "No record present"
            End If
        Catch ex As Exception
            ' Any failure, including the one rethrown by mapDstToTable, is shown both in the
            ' information box and in a message box.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

#Region "        Local Helper Function    "

    ''' <summary>
    ''' Builds one DataGridTableStyle for the OpenCD table: six shared columns, then columns that
    ''' depend on the reason code, then a Print column. Columns appear in the order they are added,
    ''' and widths are in pixels.
    ''' </summary>
    Private Sub mapDstToTable()

        Try
            Dim dgt As DataGridTableStyle
            Dim datagridColTxt As DataGridTextBoxColumn


            ' The mapping name must match the bound table's name, or the grid ignores this style
            ' and shows every column with default widths.
            dgt = New DataGridTableStyle
            dgt.MappingName = "OpenCD"

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "doc_id"
            ' Width 0 keeps doc_id in the style and in each row while hiding it from view.
            datagridColTxt.Width = 0
            dgt.GridColumnStyles.Add(datagridColTxt)

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "ACC_NAME"
            datagridColTxt.HeaderText = "CustomerName"
            datagridColTxt.Width = 250
            dgt.GridColumnStyles.Add(datagridColTxt)

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "CustomerId"
            datagridColTxt.HeaderText = "Document Number"
            datagridColTxt.Width = 100
            dgt.GridColumnStyles.Add(datagridColTxt)

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "DOC_DATE"
            datagridColTxt.HeaderText = "Document Date"
            datagridColTxt.Alignment = HorizontalAlignment.Right
            datagridColTxt.Width = 100
            dgt.GridColumnStyles.Add(datagridColTxt)

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "RGANo"
            datagridColTxt.HeaderText = "RGA No"
            datagridColTxt.Alignment = HorizontalAlignment.Right
            datagridColTxt.Width = 100
            dgt.GridColumnStyles.Add(datagridColTxt)

            datagridColTxt = New DataGridTextBoxColumn
            datagridColTxt.MappingName = "RGADATE"
            datagridColTxt.HeaderText = "Rga Date"
            datagridColTxt.Alignment = HorizontalAlignment.Right
            datagridColTxt.Width = 100
            dgt.GridColumnStyles.Add(datagridColTxt)

            ' Adds at most three extra columns; C000004, C000017 and any unmatched code add none
            ' here.
            Select Case gstrCDReasonType

                Case "C000002", "D000002" 'Price Diff Note For Feb 2003
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "Price"
                    datagridColTxt.HeaderText = "Revised price"
                    datagridColTxt.Alignment = HorizontalAlignment.Right
                    datagridColTxt.Width = 150
                    dgt.GridColumnStyles.Add(datagridColTxt)
                Case "C000003", "D000003"
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "STAX_rate"
                    datagridColTxt.HeaderText = "Min Sales Tax"
                    datagridColTxt.Alignment = HorizontalAlignment.Right
                    datagridColTxt.Width = 150
                    dgt.GridColumnStyles.Add(datagridColTxt)
                Case "C000005"
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "PROD_NAME"
                    datagridColTxt.HeaderText = "Product Name"
                    datagridColTxt.Alignment = HorizontalAlignment.Left
                    ' Product Name is hidden in the search grid when scheme discount is
                    ' customerwise and 300 wide otherwise.
                    If gblnSchemeDiscCustomerwise Then
                        datagridColTxt.Width = 0
                    Else

                        datagridColTxt.Width = 300
                    End If
                    dgt.GridColumnStyles.Add(datagridColTxt)
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "DOC_Value"
                    datagridColTxt.HeaderText = "Amount"
                    datagridColTxt.Alignment = HorizontalAlignment.Right
                    datagridColTxt.Width = 100
                    dgt.GridColumnStyles.Add(datagridColTxt)

                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "Disc_Rate"
                    datagridColTxt.HeaderText = "Discount Rate"
                    datagridColTxt.Alignment = HorizontalAlignment.Left
                    datagridColTxt.Width = 100
                    dgt.GridColumnStyles.Add(datagridColTxt)

                Case "D000004"

                    ' D000004 shows customer number, user document number and debit-note value
                    ' instead of a rate or price.
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "ACC_ID"
                    datagridColTxt.HeaderText = "Customer No"
                    datagridColTxt.Width = 150
                    dgt.GridColumnStyles.Add(datagridColTxt)

                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "USER_DOC_NO"
                    datagridColTxt.HeaderText = "Document No"
                    datagridColTxt.Width = 150
                    dgt.GridColumnStyles.Add(datagridColTxt)

                    '' New DB Note  
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "DBNOTEVALUE"
                    datagridColTxt.HeaderText = "DB.Note Value"
                    datagridColTxt.Alignment = HorizontalAlignment.Right
                    datagridColTxt.Width = 150
                    dgt.GridColumnStyles.Add(datagridColTxt)

            End Select

            ' Both branches add the same Print column, centred, with empty NullText so rows
            ' without a value show blank. C000017 and unmatched codes get no Print column.
            Select Case gstrCDReasonType
                Case "C000002", "C000003", "C000005", "D000002", "D000003", "D000004"
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "Print"
                    datagridColTxt.HeaderText = "Print"
                    datagridColTxt.Alignment = HorizontalAlignment.Center
                    datagridColTxt.NullText = ""
                    datagridColTxt.Width = 50
                    dgt.GridColumnStyles.Add(datagridColTxt)
                Case "C000004"
                    datagridColTxt = New DataGridTextBoxColumn
                    datagridColTxt.MappingName = "Print"
                    datagridColTxt.HeaderText = "Print"
                    datagridColTxt.Alignment = HorizontalAlignment.Center
                    datagridColTxt.NullText = ""
                    datagridColTxt.Width = 50
                    dgt.GridColumnStyles.Add(datagridColTxt)
            End Select
            dgView.CaptionVisible = False
            ' Clearing first matters because the DataGrid refuses a second style with the same
            ' mapping name, so a repeated search would fail on Add.
            dgView.TableStyles.Clear()
            dgView.TableStyles.Add(dgt)
        Catch ex As Exception
            ' Rethrows with the original message, the form's type name and the failing method's
            ' name, which cmdFind_Click then displays.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
#End Region

End Class
