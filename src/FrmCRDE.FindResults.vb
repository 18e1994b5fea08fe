Imports Utilities.Utilities
Imports BusServices

Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds flxFind from the first table of dstOpenCD. It sets 15 columns, hides most of them
    ''' with zero width, then shows and titles the columns for the current reason type and writes
    ''' one grid row per data row. Errors are rethrown as an ApplicationException carrying the
    ''' message, the form type name and the failing method name.
    ''' </summary>
    Private Sub FlxSettingLoad(ByVal dstOpenCD As DataSet)
        Try
            Dim lngCounter As Long
            'Set the Heading for Header FlexGrid 
            With flxFind
                ' Setting Rows to 1 drops earlier results and leaves only the heading row.
                .Cols = 15
                .Rows = 1
                ' The grid is sized to three quarters of dgView, so a dgView 400 pixels wide gives
                ' a grid 300 pixels wide.
                .Width = 0.75 * (Me.dgView.Width)
                .Height = 0.75 * (Me.dgView.Height)
                ' A zero width hides a column, so by default only columns 0, 2, 3, 12 and 14 are
                ' visible.
                .ColWidth(0) = 250
                .ColWidth(5) = 0
                .ColWidth(2) = 2500
                .ColWidth(11) = 0
                .ColWidth(1) = 0
                .ColWidth(3) = 1500
                .ColWidth(11) = 0
                .ColWidth(10) = 0
                .ColWidth(9) = 0
                .ColWidth(4) = 0
                .ColWidth(8) = 0
                .ColWidth(7) = 0
                .ColWidth(6) = 0
                .ColWidth(12) = 500
                .ColWidth(13) = 0
                .ColWidth(14) = 500 'Discount Reason

                .TextMatrix(0, 2) = "Customer Name"
                .TextMatrix(0, 3) = "Document No"
                .TextMatrix(0, 6) = "RGA No"
                .TextMatrix(0, 7) = "RGA Date"
                .TextMatrix(0, 12) = "Print"

                ' The same reason codes are checked again in the fill loop below, so a column
                ' shown here must also be written there.
                Select Case gstrCDReasonType
                    Case "C000002", "D000002"          'Sales DN for Price Revision
                        .ColWidth(8) = 1000
                        .TextMatrix(0, 8) = "Rev Price"
                    Case "C000003", "D000003"          'Sales DN for GST Tax Variations(Min Price)
                        .ColWidth(9) = 1000
                        .TextMatrix(0, 9) = "Min Sales Tax"
                    Case "C000005" 'Scheme Discount C/N
                        If gblnSchemeDiscCustomerwise = True Then
                            .ColWidth(4) = 0
                            .TextMatrix(0, 4) = "Product Name"
                        Else
                            .ColWidth(4) = 2500
                            .TextMatrix(0, 4) = "Product Name"
                        End If

                        .ColWidth(10) = 2500
                        .TextMatrix(0, 10) = "Amount"
                        .ColWidth(11) = 2500
                        .TextMatrix(0, 11) = "Disc Rate"
                        .TextMatrix(0, 14) = "Discount Reason"
                    Case "D000004"  'Debit Note (Transportation Charges)
                        .ColWidth(10) = 1500
                        .TextMatrix(0, 10) = "DB.Note Value"
                    Case "C000004"  'Credit Note (Transportation Charges)
                        .ColWidth(7) = 1500
                        .ColWidth(6) = 1500
                End Select

                ' Rows grows one at a time. For data row index 0, Rows becomes 2 and the values go
                ' to grid row 1. An empty table leaves only the heading row.
                For lngCounter = 0 To dstOpenCD.Tables(0).Rows.Count - 1
                    .Rows = lngCounter + 2
                    With dstOpenCD.Tables(0).Rows(lngCounter)
                        ' Cells are assigned straight from the row items. A DBNull in one of these
                        ' columns fails the string conversion and ends up in the Catch below.
                        flxFind.TextMatrix(lngCounter + 1, 3) = .Item("USER_DOC_NO")
                        flxFind.TextMatrix(lngCounter + 1, 2) = .Item("ACC_NAME")
                        Select Case gstrCDReasonType
                            Case "C000002", "D000002"          'Sales DN for Price Revision
                                flxFind.TextMatrix(lngCounter + 1, 8) = .Item("Price")
                            Case "C000003", "D000003"          'Sales DN for GST Tax Variations(Min Price)
                                flxFind.TextMatrix(lngCounter + 1, 9) = .Item("STAX_rate")
                            Case "C000005" 'Scheme Discount C/N
                                flxFind.TextMatrix(lngCounter + 1, 4) = .Item("PROD_NAME")
                                flxFind.TextMatrix(lngCounter + 1, 10) = .Item("DOC_Value")
                                flxFind.TextMatrix(lngCounter + 1, 11) = .Item("Disc_Rate")
                            Case "D000004" 'Debit Note (Transportation Charges)
                                flxFind.TextMatrix(lngCounter + 1, 10) = .Item("DBNoteValue")
                            Case "C000004" 'Credit Note (Transportation Charges)
                                flxFind.TextMatrix(lngCounter + 1, 7) = .Item("RGADate")
                                flxFind.TextMatrix(lngCounter + 1, 6) = .Item("RGANo")
                        End Select

                    End With
                Next lngCounter
            End With
        Catch ex As Exception
            ' ex.TargetSite names the method where the original exception arose.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new bsCDMiscelleanous carrying only a document type. Credit with reason "C000004"
    ''' gives "RGAN", other credit gives "C", and debit gives "D".
    ''' </summary>
    Private Function setProperties() As bsCDMiscelleanous
        Dim objCDMiscelleanous As New bsCDMiscelleanous
        Try
            If gblnCN = True Then 'IN Case of Credit Note
                If gstrCDReasonType = "C000004" Then
                    objCDMiscelleanous.DocType = "RGAN"
                Else
                    objCDMiscelleanous.DocType = "C"
                End If
            Else
                objCDMiscelleanous.DocType = "D"
            End If
            setProperties = objCDMiscelleanous
            ' Clearing the local leaves the function result untouched, since that was already
            ' assigned.
            objCDMiscelleanous = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds SQL conditions from the criteria that were filled in. Each condition begins with "
    ''' AND ", so the text has to follow an existing WHERE condition. With no criteria entered, the
    ''' result is never assigned and stays Nothing.
    ''' </summary>
    Private Function BuildString() As String
        Dim objUtil As New Utilities.Utilities
        If Not txtDocNo.Text = "" Then
            ' Single quotes are doubled to keep the entered number inside the SQL string literal,
            ' so AB'1 becomes AB''1.
            BuildString = BuildString & " AND   [SndDocument].[USER_DOC_NO]= '" & Replace(Trim(txtDocNo.Text), "'", "''") & "'"
        End If
        If dtpDocDate.Checked = True Then
            ' Dates are written as MM/dd/yyyy, and only when the picker's checkbox is ticked. An
            ' unticked picker adds no date condition.
            BuildString = BuildString & " AND   [SndDocument].[DOC_DATE]= '" & dtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If Not txtRefNo.Text = "" Then
            BuildString = BuildString & " AND   [SndCNDN].[REF_NO]= '" & Replace(Trim(txtRefNo.Text), "'", "''") & "'"
        End If
        If dtpRefDate.Checked = True Then
            BuildString = BuildString & " AND   SndCndn.[REF_DATE]= '" & dtpRefDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If Not cmbCustomer.SelectedItem Is Nothing Then
            ' The value compared with SndCNDN.ACC_ID is col3 of the selected customer item.
            BuildString = BuildString & " AND [SndCNDN].[ACC_ID]='" & cmbCustomer.SelectedItem.col3 & "'"
        End If
    End Function

    ''' <summary>
    ''' Filters the list grid's DataSet to the clicked DOC_ID and fetches the note through
    ''' DocSource. It then fills the header and lines and switches to the Details tab. Errors are
    ''' shown in txtInformation and in a message box, not rethrown.
    ''' </summary>
    Private Sub dgView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgView.Click
        Dim dtvDocSource As DataView
        Dim dstView As New DataSet
        dstView = Me.dgView.DataSource
        Dim dstDocSource As New DataSet
        Dim objCDMiscelleanous As New bsCDMiscelleanous

        Try
            If dstView.Tables(0).Rows.Count > 0 Then
                ' Column 0 of the current row holds the DOC_ID. The filter stays on the table's
                ' DefaultView after this handler returns.
                dstView.Tables(0).DefaultView.RowFilter = "DOC_ID = '" & dgView.Item(Me.dgView.CurrentRowIndex, 0) & "'"
                dtvDocSource = dstView.Tables(0).DefaultView
                If dtvDocSource.Count > 0 Then
                    dstDocSource = objCDMiscelleanous.DocSource(dgView.Item(Me.dgView.CurrentRowIndex, 0), gstrCDReasonType, gblnCNDNRequest)
                    ' Header and lines are loaded only when DocSource returns rows. Otherwise the
                    ' fields keep their earlier contents, but the approval text and tax button
                    ' below still update.
                    If dstDocSource.Tables(0).Rows.Count > 0 Then
                        FillHeader(dtvDocSource)
                        AssignGridValues(dstDocSource)
                        Me.tbCNDN.SelectedTab = Me.tbDetails
                    End If

                    If gblnCNDNRequest = True Then
                        txtInformation.ForeColor = Color.Red
                        ' "Y" shows as approved and "R" as rejected. Any other value shows as
                        ' still waiting for head-office approval.
                        If dtvDocSource(0)("APPROVAL_STATUS") = "Y" Then
                            txtInformation.Text = "Received Approval from HO"
                        ElseIf dtvDocSource(0)("APPROVAL_STATUS") = "R" Then
                            txtInformation.Text = "Rejected!!!"
                        Else
                            txtInformation.Text = "Sent For HO Approval!!!"
                        End If
                    End If
                    ' Tax details are enabled whenever the filtered view holds the clicked row,
                    ' even if DocSource returned no lines.
                    Me.cmdTaxDetails.Enabled = True
                Else
                    Me.cmdTaxDetails.Enabled = False
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first row of the view into the header controls. dgView_Click passes a view
    ''' already filtered to one DOC_ID. Errors are rethrown with the form and method name.
    ''' </summary>
    Sub FillHeader(ByVal dftView As DataView)
        Dim drvDrData As DataRowView
        Try
            drvDrData = dftView.Item(0)

            Me.txtDocNo.Text = drvDrData.Item("USER_DOC_NO")
            ' The text box shows the user's document number, while Tag keeps the internal DOC_ID.
            Me.txtDocNo.Tag = drvDrData.Item("doc_id") 'Will contain DOC_ID of Record

            Me.dtpDocDate.Value = drvDrData.Item("doc_date")
            ' The From and To dates are both set to the document date, so the range covers that
            ' single day.
            Me.dtpFrmdate.Value = drvDrData.Item("doc_date")
            Me.dtpToDate.Value = drvDrData.Item("doc_date")
            Me.dtpDocDate.Checked = True

            Me.cmbCustomer.Text = drvDrData.Item("Acc_Name") 'CUSTOMER NAME
            Me.cmbCustCode.Text = drvDrData.Item("ACC_CODE") 'CUSTOMER CODE


            Me.txtRefNo.Text = IIf(IsDBNull(drvDrData.Item("ref_no")), "", drvDrData.Item("ref_no"))
            ' A null reference date falls back to gStrLoginDate for the picker value. The checkbox
            ' set below records whether a real date existed.
            Me.dtpRefDate.Value = IIf(IsDBNull(drvDrData.Item("ref_date")), gStrLoginDate, drvDrData.Item("ref_date"))

            ' The ticked state decides whether BuildString filters on the reference date, so a
            ' null date leaves the picker unticked.
            If Not IsDBNull(drvDrData.Item("ref_date")) Then
                dtpRefDate.Checked = True
            Else : dtpRefDate.Checked = True : dtpRefDate.Checked = False
            End If

            ' Remarks are not loaded for reason "D000004", so any earlier remark text stays in
            ' place.
            If gstrCDReasonType <> "D000004" Then
                Me.txtRemark.Text = IIf(IsDBNull(drvDrData.Item("remarks")), "", drvDrData.Item("remarks"))
            End If
            ' The ".00" format gives two decimals, so 1234.5 shows as 1234.50.
            Me.txtAmount.Text = Format(drvDrData.Item("Doc_Value"), ".00")
            Me.cmbDiscReason.Text = IIf(IsDBNull(drvDrData.Item("REASON_NAME")), "", drvDrData.Item("REASON_NAME"))
            Select Case gstrCDReasonType
                Case "C000004"
                    ' RGA reference fields are filled only for reason "C000004". They use the same
                    ' null handling as the reference date above.
                    Me.txtRgaRefNo.Text = IIf(IsDBNull(drvDrData.Item("RgaRefNo")), "", drvDrData.Item("RgaRefNo"))
                    Me.dtpRgaRefDate.Value = IIf(IsDBNull(drvDrData.Item("RgaRefDate")), gStrLoginDate, drvDrData.Item("RgaRefDate"))
                    If Not IsDBNull(drvDrData.Item("RgaRefDate")) Then
                        dtpRgaRefDate.Checked = True
                    Else : dtpRgaRefDate.Checked = True : dtpRgaRefDate.Checked = False
                    End If
                Case "C000003", "C000003"

            End Select
            drvDrData = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub
End Class
