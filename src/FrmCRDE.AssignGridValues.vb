Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Data
Imports System.Drawing.Printing
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form
#Region "Private Variables"

#End Region
    ''' <summary>
    ''' Copies each row of the first table of dstRgaData into its own row of flxCNDN, filling the
    ''' columns that the reason in gstrCDReasonType uses. Each branch reads its own set of field
    ''' names, so the DataSet must carry the columns its branch expects. A field read without an
    ''' IsDBNull guard must be non-null, or the conversion fails and ends in the Catch.
    ''' </summary>
    Public Sub AssignGridValues(ByVal dstRgaData As DataSet)
        Dim drowRgaDetails As DataRow
        Dim intFinalRows As Integer
        Dim bsBissupplier As New BusServices.bsCDMiscelleanous
        Try
            ' Reads the first row directly, so an empty table raises an error here that the Catch
            ' rewraps.
            cmbRga.Text = IIf(IsDBNull(dstRgaData.Tables(0).Rows(0)("MAIN_ID")), "", (dstRgaData.Tables(0).Rows(0)("MAIN_ID")))
            intFinalRows = 2
            ' The grid is grown by one row and the current row moved to its end, then cut back to
            ' two rows. This drops rows left from an earlier fill before the loop writes into the
            ' current row.
            flxCNDN.Rows = flxCNDN.Rows + 1

            flxCNDN.Row = flxCNDN.Rows - 1
            flxCNDN.Rows = 2
            For Each drowRgaDetails In dstRgaData.Tables(0).Rows
                With flxCNDN
                    Select Case gstrCDReasonType
                        Case "C000002", "C000005", "D000002", "C000017"

                            ' Always reads the first data row, so every pass sets the same date. A
                            ' null INVDATE falls back to the login date, and the checkbox is left
                            ' unchecked to show that no real invoice date was found.
                            dtpRgadate.Value = IIf(IsDBNull(dstRgaData.Tables(0).Rows(0)("INVDATE")), gStrLoginDate, (dstRgaData.Tables(0).Rows(0)("INVDATE")))
                            If Not IsDBNull(dstRgaData.Tables(0).Rows(0)("INVDATE")) Then
                                dtpRgadate.Checked = True
                            Else
                                dtpRgadate.Checked = False
                            End If

                            ' For C000005 the amount box shows the row's discount rate, and for
                            ' the other reasons in this branch it shows the price. Because it is
                            ' rewritten on each pass, the last row's value remains.
                            If gstrCDReasonType = "C000005" Then
                                txtAmount.Text = Val(drowRgaDetails("DISC_RATE"))
                            Else
                                txtAmount.Text = Val(drowRgaDetails("PRICE"))
                            End If

                            .ColWidth(6) = 3800
                            .ColWidth(10) = 1500

                            ' The document number is the prefix built from location, line of
                            ' business and company, followed by the invoice number. A null INVNO
                            ' leaves only the prefix.
                            .TextMatrix(.Row, 1) = bsBissupplier.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & _
                                                    IIf(IsDBNull(drowRgaDetails("INVNO")), "", (drowRgaDetails("INVNO")))

                            .TextMatrix(.Row, 9) = drowRgaDetails("Prod_Name")
                            ' Overwritten on each pass, so the combo ends up holding the last
                            ' row's product name.
                            cmbRga.Text = drowRgaDetails("Prod_Name")
                            .TextMatrix(.Row, 7) = drowRgaDetails("Prod_Code")
                            .TextMatrix(.Row, 10) = drowRgaDetails("Batch_Id")
                            .TextMatrix(.Row, 11) = Val(drowRgaDetails("QTY"))
                            .TextMatrix(.Row, 12) = Val(drowRgaDetails("FQTY"))

                            ' Column 14 gets the same FQTY value as column 12.
                            .TextMatrix(.Row, 14) = Val(drowRgaDetails("FQTY"))

                            .TextMatrix(.Row, 27) = drowRgaDetails("STAX_RATE")
                            .TextMatrix(.Row, 16) = drowRgaDetails("BASE_PRICE")
                            .TextMatrix(.Row, 4) = IIf(IsDBNull(drowRgaDetails("INVDATE")), "", (drowRgaDetails("INVDATE")))
                            .TextMatrix(.Row, 11) = Val(drowRgaDetails("Qty"))
                            flxCNDN.TextMatrix(flxCNDN.Row, 6) = drowRgaDetails("ACC_NAME")

                            If gstrCDReasonType <> "C000005" Then
                                ' Column 26 holds the base price minus the price, rounded to two
                                ' places. For example, 105.50 − 100.25 gives 5.25.
                                .TextMatrix(.Row, 26) = Math.Round(Val(drowRgaDetails("BASE_PRICE")) - Val(drowRgaDetails("PRICE")), 2)
                                .TextMatrix(.Row, 51) = Val(drowRgaDetails("DOC_VALUE"))
                                .ColWidth(51) = 800
                                .MergeCol(51) = True

                            Else
                                ' For C000005, column 25 is the quantity in column 11 times the
                                ' base price already placed in column 16. For example, 10 × 12.50
                                ' gives 125.
                                .TextMatrix(.Row, 25) = Val(.TextMatrix(.Row, 11)) * Val(.TextMatrix(flxCNDN.Row, 16))
                                flxCNDN.TextMatrix(flxCNDN.Row, 37) = Val(drowRgaDetails("Disc_Rate"))
                                '2D barcoding
                                If gblnSchemeDiscCustomerwise = True Then
                                    .ColWidth(6) = 0
                                    cmbRga.Text = ""
                                End If
                                ' Compared after UCase, so "true", "True" and "TRUE" all widen
                                ' these columns.
                                If UCase(gstrSchemeCNForInvoice) = "TRUE" Then
                                    .ColWidth(9) = 2000
                                    .ColWidth(1) = 1300
                                    .ColWidth(11) = 750
                                    .ColWidth(12) = 650
                                    .ColWidth(16) = 900
                                    .ColWidth(25) = 1000
                                    .ColWidth(37) = 800
                                    .ColWidth(49) = 300
                                    .ColWidth(50) = 1200
                                End If
                            End If

                            ' show the invoice amount
                            .ColWidth(49) = 0
                            ' A null invoice value leaves the cell empty instead of showing 0.
                            .TextMatrix(.Row, 50) = IIf(Not IsDBNull(drowRgaDetails("Prod_Inv_Doc_Value")), Val(drowRgaDetails("Prod_Inv_Doc_Value")), "")

                            ' C000017 also fills the expiry, special-price, stock-margin and old
                            ' and new PTD columns. It then hides columns 15, 13 and 12 by setting
                            ' their widths to zero.
                            If gstrCDReasonType = "C000017" Then
                                .TextMatrix(.Row, 18) = Val(drowRgaDetails("UED"))  ''USED EXPIRY DATE
                                .TextMatrix(.Row, 21) = Val(drowRgaDetails("SP_PRICE"))
                                .TextMatrix(.Row, 22) = Val(drowRgaDetails("STCK_MARGIN"))
                                .TextMatrix(.Row, 19) = IIf(Not IsDBNull(drowRgaDetails("OLD_PTD")), drowRgaDetails("OLD_PTD"), "")
                                .TextMatrix(.Row, 20) = IIf(Not IsDBNull(drowRgaDetails("NEW_PTD")), drowRgaDetails("NEW_PTD"), "")
                                .ColWidth(15) = 0
                                .ColWidth(13) = 0
                                .ColWidth(12) = 0
                            End If

                        ' C000004 uses OLdINVNO as it stands, without the document prefix, and
                        ' puts PRICE rather than BASE_PRICE into column 16.
                        Case "C000004"
                            dtpRgadate.Value = IIf(IsDBNull(dstRgaData.Tables(0).Rows(0)("INVDATE")), gStrLoginDate, (dstRgaData.Tables(0).Rows(0)("INVDATE")))
                            If Not IsDBNull(dstRgaData.Tables(0).Rows(0)("INVDATE")) Then
                                dtpRgadate.Checked = True
                            Else
                                dtpRgadate.Checked = False
                            End If

                            .MergeCol(1) = True
                            .TextMatrix(flxCNDN.Row, 1) = IIf(IsDBNull(drowRgaDetails("OLdINVNO")), "", (drowRgaDetails("OLdINVNO")))
                            .TextMatrix(flxCNDN.Row, 9) = drowRgaDetails("Prod_Name")
                            .TextMatrix(flxCNDN.Row, 7) = drowRgaDetails("Prod_Code")
                            .TextMatrix(flxCNDN.Row, 10) = drowRgaDetails("Batch_Id")
                            .TextMatrix(flxCNDN.Row, 11) = Val(drowRgaDetails("QTY"))

                            .TextMatrix(flxCNDN.Row, 12) = Val(drowRgaDetails("FQTY"))
                            .TextMatrix(flxCNDN.Row, 27) = drowRgaDetails("STAX_RATE")

                            .TextMatrix(flxCNDN.Row, 16) = Val(drowRgaDetails("PRICE"))
                            ' Val turns DOC_NO into a number before it is joined to the prefix, so
                            ' leading zeros are dropped. For example, "00045" becomes 45. A null
                            ' MAIN_ID leaves the combo empty.
                            cmbRga.Text = IIf(IsDBNull(dstRgaData.Tables(0).Rows(0)("MAIN_ID")), "", (bsBissupplier.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & Val(dstRgaData.Tables(0).Rows(0)("DOC_NO"))))

                            ' The combo is locked once it has been filled from the loaded
                            ' document.
                            cmbRga.Enabled = False

                        ' For these reasons the amount box shows the tax rate. Column 27 takes the
                        ' base tax rate and column 31 the current rate. The CGST, SGST and IGST
                        ' rates go to columns 28–30, and their amounts go to columns 54–56.
                        Case "C000003", "D000003"
                            txtAmount.Text = Val(drowRgaDetails("STAX_rate"))
                            .ColWidth(51) = 800
                            .MergeCol(51) = True
                            .ColWidth(6) = 3800

                            .ColWidth(10) = 1500
                            .TextMatrix(.Row, 12) = Val(drowRgaDetails("FQTY"))
                            ' Unlike the first branch, INVNO is joined without a null guard.
                            .TextMatrix(.Row, 1) = bsBissupplier.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & drowRgaDetails("INVNO")
                            .TextMatrix(.Row, 9) = drowRgaDetails("PROD_NAME")
                            .TextMatrix(.Row, 6) = drowRgaDetails("Acc_name")
                            .TextMatrix(.Row, 10) = drowRgaDetails("BATCH_ID")
                            .TextMatrix(.Row, 11) = Val(drowRgaDetails("QTY"))
                            .TextMatrix(.Row, 51) = Val(drowRgaDetails("DOC_VALUE"))
                            .TextMatrix(.Row, 16) = drowRgaDetails("BASE_PRICE")

                            .TextMatrix(.Row, 27) = drowRgaDetails("BASE_STAX_RATE")

                            .TextMatrix(.Row, 31) = drowRgaDetails("STAX_RATE")
                            .TextMatrix(.Row, 28) = drowRgaDetails("CGST")
                            .TextMatrix(.Row, 54) = drowRgaDetails("CGST_AMT")
                            .TextMatrix(.Row, 29) = drowRgaDetails("SGST")
                            .TextMatrix(.Row, 55) = drowRgaDetails("SGST_AMT")

                            .TextMatrix(.Row, 30) = drowRgaDetails("IGST")
                            .TextMatrix(.Row, 56) = drowRgaDetails("IGST_AMT")
                            '2D barcoding.
                            .ColWidth(49) = 0

                            flxCNDN.TextMatrix(flxCNDN.Row, 50) = drowRgaDetails("Prod_Inv_DOC_VALUE")
                            cmbRga.Text = drowRgaDetails("Prod_Name")
                        ' D000004 fills the overdue-interest columns: invoice and due dates,
                        ' receipt details, overdue amount and days, and the debit note value.
                        Case "D000004"
                            .TextMatrix(.Row, 1) = bsBissupplier.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & drowRgaDetails("InvNo")

                            .TextMatrix(.Row, 4) = IIf(Not IsDBNull(drowRgaDetails("InvDate")), drowRgaDetails("InvDate"), "")

                            .TextMatrix(.Row, 38) = IIf(Not IsDBNull(drowRgaDetails("InvDueDate")), drowRgaDetails("InvDueDate"), "")

                            .TextMatrix(.Row, 6) = drowRgaDetails("Acc_name")

                            .ColWidth(49) = 0

                            ' The "########.##" pattern shows at most two decimals with no
                            ' grouping. For example, 1234.567 becomes "1234.57".
                            .TextMatrix(.Row, 50) = Format(drowRgaDetails("DOC_VALUE"), "########.##")

                            .TextMatrix(.Row, 46) = drowRgaDetails("OVERDUE_INTEREST")

                            .TextMatrix(.Row, 52) = Format(drowRgaDetails("DBNoteValue"), "########.##")
                            .TextMatrix(.Row, 39) = IIf(IsDBNull(drowRgaDetails("Inv_Amount")), "", (drowRgaDetails("Inv_Amount")))

                            .TextMatrix(.Row, 40) = IIf(IsDBNull(drowRgaDetails("CHQ_NO")), "", (drowRgaDetails("CHQ_NO")))

                            .TextMatrix(.Row, 42) = IIf(IsDBNull(drowRgaDetails("Chq_DD")), "", (drowRgaDetails("Chq_DD")))

                            ' A missing receipt date is shown as "--", where the other nullable
                            ' fields use an empty string.
                            .TextMatrix(.Row, 41) = IIf(IsDBNull(drowRgaDetails("Receipt_Date")), "--", (drowRgaDetails("Receipt_Date")))

                            .TextMatrix(.Row, 43) = Format(drowRgaDetails("Receipt_Amount"), "########.##")

                            .TextMatrix(.Row, 44) = Format(drowRgaDetails("OVERDUE_AMOUNT"), "########.##")

                            .TextMatrix(.Row, 45) = drowRgaDetails("OVERDUE_DAYS")

                            .TextMatrix(.Row, 58) = IIf(IsDBNull(drowRgaDetails("ReceiptID")), "", (drowRgaDetails("ReceiptID")))

                            .TextMatrix(.Row, 59) = drowRgaDetails("TAX_BASE")

                            ' Tax base "O" puts the whole dblGSTper into IGST (column 30) and sets
                            ' CGST and SGST to zero. Any other value splits the rate in half, so
                            ' 18 gives 9 in column 28 and 9 in column 29.
                            If drowRgaDetails("TAX_BASE") = "O" Then

                                .TextMatrix(.Row, 30) = dblGSTper 'igst
                                .TextMatrix(.Row, 28) = 0 'cgst

                                .TextMatrix(.Row, 29) = 0 ' sgst
                            Else
                                .TextMatrix(.Row, 30) = 0 'igst
                                .TextMatrix(.Row, 28) = dblGSTper / 2 'cgst
                                .TextMatrix(.Row, 29) = dblGSTper / 2
                            End If


                            ' Rewritten on each pass, so the remark box keeps the last row's
                            ' Remarks.
                            txtRemark.Text = IIf(IsDBNull(drowRgaDetails("Remarks")), "", drowRgaDetails("Remarks"))

                    End Select
                End With
                ' Adds a row after each record and moves to it. Each record therefore gets its own
                ' row, and one empty row is left at the end.
                flxCNDN.Rows = flxCNDN.Rows + 1
                flxCNDN.Row = flxCNDN.Rows - 1
            Next
        Catch ex As Exception
            ' The caller receives the original message together with the form's type name and the
            ' name of the method that failed.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#Region "Windows Controls"

#End Region
    '2D barcoding.

    ''' <summary>
    ''' Starts a new note. It exits early when adding is not permitted, when the location is head
    ''' office, or when CheckDocDate returns a message. Otherwise it resets the grid and form, sets
    ''' the new-note defaults and recreates the working DataSets.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click


        Dim bsMasters As New BusServices.bsMiscelleanous
        Dim utfUtilities As New Utilities.Utilities
        Dim blnAllowed As Boolean, dteTempDocDate As Date

        blnAllowed = True

        ' Checking cmdAdd.Enabled as well means the handler does nothing while a new note is
        ' already being entered, since it disables the button below.
        If Not mblnCanAdd Or Not cmdAdd.Enabled Then Exit Sub
        Dim strDocDate As String


        ''*************** in head office ************
        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        ''*************** in head office ************
        Try
            Me.Cursor = Cursors.WaitCursor

            ' A non-empty result is an error message. It is shown followed by dteTempDocDate in UI
            ' format, and the note is not started.
            strDocDate = bsMasters.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, dteTempDocDate, gStrLOBCode)
            If strDocDate <> "" Then
                ' The cursor is reset before this early exit, because the reset at the end of the
                ' method is skipped.
                Me.Cursor = Cursors.Arrow
                MsgBox(strDocDate & "" & utfUtilities.DateInUIFormat(dteTempDocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If

            SetFlxGrid()
            ClearForm()

            ' The defaults below are written after SetFlxGrid and ClearForm have run.
            mblnAddFlag = True
            txtDocNo.Text = "New"
            dtpDocDate.Value = gStrLoginDate
            dtpRefDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            ' blnAllowed stays True here, so Save follows mblnCanSave alone.
            CmdSave.Enabled = blnAllowed And mblnCanSave
            cmdView.Enabled = True
            ' Find and Add stay disabled until something else re-enables them, so a second Add
            ' cannot restart the note part-way through.
            cmdFind.Enabled = False
            cmdAdd.Enabled = False


            txtRefNo.Focus()

            dstEleCombined = New DataSet
            dstEleCombinedTaxes = New DataSet
            dstEleProductTaxes = New DataSet

        Catch ex As Exception

            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

        ' Runs after both a normal finish and a caught error, restoring the arrow cursor.
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Keeps the customer-code combo in step with the chosen customer by copying col2 of the
    ''' selected item.
    ''' </summary>
    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        Try

            If Not cmbCustomer.SelectedItem Is Nothing Then
                Me.cmbCustCode.Text = Me.cmbCustomer.SelectedItem.col2
            Else

                ' Clearing both the text and the index leaves no stale code once the customer is
                ' deselected.
                Me.cmbCustCode.Text = ""
                Me.cmbCustCode.SelectedIndex = -1
            End If


        Catch ex As Exception

            ' Errors are shown both in the information box and in a message box rather than being
            ' thrown.
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
