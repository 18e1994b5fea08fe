Imports BusServices
Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

#Region "Private Methods"
    'method to fill the grid details
    Private Sub FillDocuments()
        Try
            ' The loop adds each row's balance to the current text of these boxes, so they must
            ' start at zero. Otherwise a second call would add onto the previous totals.
            txtTotDebitBal.Text = 0
            txtTotCreditBal.Text = 0
            txtTotalAdjustDebits.Text = 0
            txtTotalAdjustCredits.Text = 0

            Dim dsArap As New DataSet
            Dim Param As New WsAttach.WsParam
            If (UCase(CallArapTrasaction)) = UCase("View") Then
                dsArap = objbsAttach.GetArapDocuments("%", AccountID, CallArapTrasaction, gStrCompCode, Param, gStrLocCode, gStrLoginDate)
            Else
                dsArap = objbsAttach.GetArapDocuments(AccLobID, AccountID, CallArapTrasaction, gStrCompCode, Param, gStrLocCode, gStrLoginDate)
            End If
            ' Keeps only the header row, so no rows of an earlier fill stay beside the zeroed
            ' totals. Every row added below is then addressed as Rows - 1.
            flxArap.Rows = 1
            ' With no rows returned, the grid keeps only its header row and the adjustable and
            ' balance text boxes are left unchanged.
            If dsArap.Tables(0).Rows.Count > 0 Then
                Dim i As Long
                For i = 0 To dsArap.Tables(0).Rows.Count - 1
                    Dim intFirstNewRow As Integer = flxArap.Rows
                    ' A debit row is listed only when DAmount is nonzero and differs from
                    ' ArapCreditAmt, the amount already settled against it. For example, 500
                    ' against 500 is skipped, while 500 against 200 is listed with a balance of
                    ' 300.
                    If dsArap.Tables(0).Rows(CInt(i))("DAmount") <> 0 Then
                        If dsArap.Tables(0).Rows(CInt(i))("DAmount") <> dsArap.Tables(0).Rows(CInt(i))("ArapCreditAmt") Then
                            flxArap.Rows += 1
                            ' Columns 23 and 24 hold the settlement link IDs and are blank when
                            ' the database value is DBNull.
                            flxArap.TextMatrix(flxArap.Rows - 1, 23) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("ArapTransactID")), "", dsArap.Tables(0).Rows(CInt(i))("ArapTransactID"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 24) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("ArapSeqID")), "", dsArap.Tables(0).Rows(CInt(i))("ArapSeqID"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 3) = dsArap.Tables(0).Rows(CInt(i))("TransactID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 27) = dsArap.Tables(0).Rows(CInt(i))("SeqID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 4) = dsArap.Tables(0).Rows(CInt(i))("Doc_ID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 5) = dsArap.Tables(0).Rows(CInt(i))("Acc_ID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 2) = dsArap.Tables(0).Rows(CInt(i))("LobName")
                            flxArap.TextMatrix(flxArap.Rows - 1, 6) = dsArap.Tables(0).Rows(CInt(i))("Lob_Id")
                            flxArap.TextMatrix(flxArap.Rows - 1, 1) = dsArap.Tables(0).Rows(CInt(i))("Doc_Type")
                            flxArap.TextMatrix(flxArap.Rows - 1, 8) = dsArap.Tables(0).Rows(CInt(i))("Doc_Date")
                            flxArap.TextMatrix(flxArap.Rows - 1, 9) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("Due_Date")), "", dsArap.Tables(0).Rows(CInt(i))("Due_Date"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 7) = dsArap.Tables(0).Rows(CInt(i))("user_Doc_No")
                            ' Column 12 holds the debit amount and column 13 the credit amount,
                            ' each blank when zero.
                            flxArap.TextMatrix(flxArap.Rows - 1, 12) = IIf(dsArap.Tables(0).Rows(CInt(i))("DAmount") = 0, "", Format(dsArap.Tables(0).Rows(CInt(i))("DAmount"), "0.00"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 13) = IIf(dsArap.Tables(0).Rows(CInt(i))("CAmount") = 0, "", Format(dsArap.Tables(0).Rows(CInt(i))("CAmount"), "0.00"))
                            ' Columns 17, 11 and 19 mark the row's side. Column 11 is set again
                            ' after the balance is computed.
                            flxArap.TextMatrix(flxArap.Rows - 1, 17) = "Dr"
                            flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Dr"
                            flxArap.TextMatrix(flxArap.Rows - 1, 19) = "Dr"
                            ' Columns 14, 16 and 18 hold the adjusted amount and the balance. The
                            ' subtraction relies on VB converting grid text to numbers implicitly.
                            ' For example, "1000.00" - "250.00" gives 750.00 in columns 16 and 18,
                            ' and 750.00 is added to txtTotDebitBal.
                            If Trim(flxArap.TextMatrix(flxArap.Rows - 1, 12)) <> "" And dsArap.Tables(0).Rows(CInt(i))("ArapCreditAmt") <> 0 Then
                                flxArap.TextMatrix(flxArap.Rows - 1, 14) = Format(dsArap.Tables(0).Rows(CInt(i))("ArapCreditAmt"), "0.00")
                                flxArap.TextMatrix(flxArap.Rows - 1, 16) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                flxArap.TextMatrix(flxArap.Rows - 1, 18) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                txtTotDebitBal.Text = Format(((flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14))) + txtTotDebitBal.Text, "0.00")
                            Else
                                ' Since column 12 is nonblank here, this branch runs when
                                ' ArapCreditAmt is 0. The adjusted amount is 0 and the whole debit
                                ' amount becomes the balance and is added to the total.
                                flxArap.TextMatrix(flxArap.Rows - 1, 14) = 0
                                flxArap.TextMatrix(flxArap.Rows - 1, 16) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                                flxArap.TextMatrix(flxArap.Rows - 1, 18) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                                txtTotDebitBal.Text = Format(((flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14))) + txtTotDebitBal.Text, "0.00")
                            End If
                            ' Column 10 repeats the document amount for debit rows.
                            flxArap.TextMatrix(flxArap.Rows - 1, 10) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                            flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Dr"
                            ' The row is hidden by setting its height to 0, not removed, so it
                            ' stays in the grid and in the total.
                            If CallArapTrasaction = "IN" Or CallArapTrasaction = "AT" Then
                                If InvDocId = dsArap.Tables(0).Rows(CInt(i))("Doc_ID") Then
                                    flxArap.RowHeight(flxArap.Rows - 1) = 0
                                End If
                            End If
                        End If
                    End If

                    ' The credit side is checked independently of the debit side. A source row
                    ' with both DAmount and CAmount can therefore produce two grid rows. Only
                    ' positive CAmount values are listed.
                    If dsArap.Tables(0).Rows(CInt(i))("CAmount") <> 0 And dsArap.Tables(0).Rows(CInt(i))("CAmount") > 0 Then
                        If dsArap.Tables(0).Rows(CInt(i))("CAmount") <> dsArap.Tables(0).Rows(CInt(i))("ArapDebitAmt") Then
                            flxArap.Rows += 1
                            flxArap.TextMatrix(flxArap.Rows - 1, 23) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("ArapTransactID")), "", dsArap.Tables(0).Rows(CInt(i))("ArapTransactID"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 24) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("ArapSeqID")), "", dsArap.Tables(0).Rows(CInt(i))("ArapSeqID"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 3) = dsArap.Tables(0).Rows(CInt(i))("TransactID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 27) = dsArap.Tables(0).Rows(CInt(i))("SeqID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 4) = dsArap.Tables(0).Rows(CInt(i))("Doc_ID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 5) = dsArap.Tables(0).Rows(CInt(i))("Acc_ID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 2) = dsArap.Tables(0).Rows(CInt(i))("lobName")
                            flxArap.TextMatrix(flxArap.Rows - 1, 6) = dsArap.Tables(0).Rows(CInt(i))("Lob_ID")
                            flxArap.TextMatrix(flxArap.Rows - 1, 1) = dsArap.Tables(0).Rows(CInt(i))("Doc_Type")
                            flxArap.TextMatrix(flxArap.Rows - 1, 8) = dsArap.Tables(0).Rows(CInt(i))("Doc_Date")
                            flxArap.TextMatrix(flxArap.Rows - 1, 9) = IIf(IsDBNull(dsArap.Tables(0).Rows(CInt(i))("Due_Date")), "", dsArap.Tables(0).Rows(CInt(i))("Due_Date"))
                            ' For documents other than Bank Receipt or sub-type OB, the number
                            ' gets a prefix. It is made of the second character of gStrLocCode,
                            ' the second-to-last character of Lob_Id, and the last two characters
                            ' of gStrLocCode. For example, "L123" and "AB7" give "1B23" followed
                            ' by user_Doc_No. A gStrLocCode shorter than two characters throws.
                            If flxArap.TextMatrix(flxArap.Rows - 1, 1) <> "Bank Receipt" And dsArap.Tables(0).Rows(CInt(i))("doc_sub_type") <> "OB" Then
                                flxArap.TextMatrix(flxArap.Rows - 1, 7) = gStrLocCode.Substring(1, 1) & Mid(Trim(dsArap.Tables(0).Rows(CInt(i))("Lob_Id")), Len(dsArap.Tables(0).Rows(CInt(i))("Lob_Id")) - 1, 1) & gStrLocCode.Substring(gStrLocCode.Length - 2, 2) & dsArap.Tables(0).Rows(CInt(i))("user_Doc_No")
                            Else
                                flxArap.TextMatrix(flxArap.Rows - 1, 7) = dsArap.Tables(0).Rows(CInt(i))("user_Doc_No")
                            End If
                            flxArap.TextMatrix(flxArap.Rows - 1, 12) = IIf(dsArap.Tables(0).Rows(CInt(i))("DAmount") = 0, "", Format(dsArap.Tables(0).Rows(CInt(i))("DAmount"), "0.00"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 13) = IIf(dsArap.Tables(0).Rows(CInt(i))("CAmount") = 0, "", Format(dsArap.Tables(0).Rows(CInt(i))("CAmount"), "0.00"))
                            flxArap.TextMatrix(flxArap.Rows - 1, 17) = "Cr"
                            flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Cr"
                            flxArap.TextMatrix(flxArap.Rows - 1, 19) = "Cr"
                            ' The credit balance goes to column 15, where debit rows use column
                            ' 16. Column 18 holds the balance on both sides, and the result is
                            ' added to txtTotCreditBal.
                            If Trim(flxArap.TextMatrix(flxArap.Rows - 1, 13)) <> "" And dsArap.Tables(0).Rows(CInt(i))("ArapDebitAmt") <> 0 Then
                                flxArap.TextMatrix(flxArap.Rows - 1, 14) = Format(dsArap.Tables(0).Rows(CInt(i))("ArapDebitAmt"), "0.00")
                                flxArap.TextMatrix(flxArap.Rows - 1, 15) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                flxArap.TextMatrix(flxArap.Rows - 1, 18) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                txtTotCreditBal.Text = Format(((flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14))) + txtTotCreditBal.Text, "0.00")
                            Else
                                ' This branch runs when ArapDebitAmt is 0, so the full credit
                                ' amount becomes the balance.
                                flxArap.TextMatrix(flxArap.Rows - 1, 14) = 0
                                flxArap.TextMatrix(flxArap.Rows - 1, 15) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                                flxArap.TextMatrix(flxArap.Rows - 1, 18) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                                txtTotCreditBal.Text = Format(((flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14))) + txtTotCreditBal.Text, "0.00")
                            End If

                            ' Column 10 repeats the document amount for credit rows.
                            flxArap.TextMatrix(flxArap.Rows - 1, 10) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                            flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Cr"
                        End If
                    End If

                    'For Pdc
                    For Each dr As DataRow In dsArap.Tables("InvInPDC").Rows
                        ' Each grid row added for this source row is compared, the debit row and
                        ' the credit row alike.
                        For intGridRow As Integer = intFirstNewRow To flxArap.Rows - 1
                        If flxArap.TextMatrix(intGridRow, 4) = dr("Inv_Id") Then
                            For ColAs As Integer = 1 To flxArap.Cols - 1
                                ' CellBackColor applies to the cell selected by Row and Col.
                                ' Columns 1 to Cols - 1 are coloured, and column 0 is left
                                ' unchanged.
                                flxArap.Row = intGridRow
                                flxArap.Col = ColAs
                                flxArap.CellBackColor = Color.GreenYellow
                            Next
                        End If
                        Next
                    Next
                Next
                ' Both text boxes take LblAmt's current text, and only when the query returned
                ' rows.
                txtTotAdjustableAmt.Text = LblAmt.Text
                txtTotBalanceAmt.Text = LblAmt.Text
            End If
        Catch ex As Exception
            ' The rethrown message is the original message, then a new line, then the form's type
            ' name and the name of the method that threw.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
#End Region
End Class
