Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports BusObj
Imports BusController
Imports BusEntity
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes of flxArap, counted from 1. AutoAdjust_Values uses the raw numbers 1, 16, 20,
    ''' 21 and 22, which are DocumentType, DebitBalanceAmount, AdjustDebitAmount, AdjustCreditAmount
    ''' and yn. Reordering or inserting members silently changes which cells that method reads and
    ''' writes.
    ''' </summary>
    Private Enum EnumGridColumns
        DocumentType = 1
        Lob
        TransactID
        DocID
        TranAccountID
        DocLobID
        DocumentNo
        DocumentDate
        DocDueDate
        DebitCreditAmount
        Drcr2
        DebitAmount
        CreditAmount
        AdjustedAmount
        CreditBalanceAmount
        DebitBalanceAmount
        DrCr
        BalanceAmount
        Drcr1
        AdjustDebitAmount
        AdjustCreditAmount
        yn
        ArapTransactID
        ArapSeqID
        DebitDummy
        CreditDummy
        SeqID
        cashdiscount
        cashdiscountPer
        ClosingBalance
        ArapCreditAmt
        ArapDebitAmt
        doc_sub_type
        LastColumn
    End Enum


    ''' <summary>
    ''' Spreads the amount in lblAmt over rows top to bottom, fully settling each invoice's debit
    ''' balance before moving on. It marks used rows with "Y" in the yn column and writes the
    ''' allotted part into AdjustDebitAmount. It then fills the debit, credit, adjusted and balance
    ''' totals.
    ''' </summary>
    Private Sub AutoAdjust_Values()
        Try
            DblTotalDebits = 0
            DblTotalCredits = 0
            Dim frmForm As Form
            frmForm = Me.ParentForm
            Dim intLoop As Integer
            Dim DblNewAdj As Double
            Dim DblCalDiff As Double
            ' Formatting to "0.00" and assigning back to a Double rounds the amount to two
            ' decimals, so "1234.567" becomes 1234.57.
            DblAdjustableAmt = Format(CType(lblAmt.Text, Double), "0.00")
            ' A zero amount undoes every allocation by clearing the yn and AdjustDebitAmount cells
            ' of all rows.
            If DblAdjustableAmt = 0 Then
                For intLoop = 1 To flxArap.Rows - 1
                    flxArap.TextMatrix(intLoop, 22) = ""
                    flxArap.TextMatrix(intLoop, 20) = ""
                Next

                txtTotAdjustableAmt.Text = Format(DblAdjustableAmt, "0.00")
                txtAdjustedAmt.Text = 0
                txtTotBalanceAmt.Text = 0
                Exit Sub
            End If

            ' If any row is already marked, the method returns without allocating or refreshing
            ' totals. An earlier selection is therefore never overwritten.
            For intLoop = 1 To flxArap.Rows - 1
                If Trim(flxArap.TextMatrix(intLoop, 22)) = "Y" Then
                    Exit Sub
                End If
            Next
            mDblBalAmt = DblAdjustableAmt

            For intLoop = 1 To flxArap.Rows - 1
                ' Only invoices are marked automatically, and only while some amount remains. A
                ' row of another type takes part only if it was already marked.
                If flxArap.TextMatrix(intLoop, 1) = "Invoice" And mDblBalAmt > 0 And Trim(flxArap.TextMatrix(intLoop, 22)) <> "Y" Then
                    flxArap.TextMatrix(intLoop, 22) = "Y"
                End If

                If Trim(flxArap.TextMatrix(intLoop, 22)) = "Y" And (Trim(flxArap.TextMatrix(intLoop, 16)) <> "") Then
                    ' Enough remains to settle the whole debit balance. With 1500 to spread and
                    ' balances of 1000 then 800, the first row gets 1000.00 and 500 remains.
                    If mDblBalAmt >= Val(flxArap.TextMatrix(intLoop, 16)) Then
                        ' A row already holding its full balance is left alone and consumes
                        ' nothing.
                        If Val(flxArap.TextMatrix(intLoop, 20)) <> Val(flxArap.TextMatrix(intLoop, 16)) Then
                            If flxArap.TextMatrix(intLoop, 20) <> "" Then
                                mDblBalAmt = Format(mDblBalAmt - (CType(flxArap.TextMatrix(intLoop, 16), Double) - CType(flxArap.TextMatrix(intLoop, 20), Double)), "0.00")
                                flxArap.TextMatrix(intLoop, 20) = Format(CType(flxArap.TextMatrix(intLoop, 16), Double), "0.00")
                            Else
                                flxArap.TextMatrix(intLoop, 20) = Format(CType(flxArap.TextMatrix(intLoop, 16), Double), "0.00")
                                mDblBalAmt = Format(mDblBalAmt - CType(flxArap.TextMatrix(intLoop, 16), Double), "0.00")
                            End If
                            flxArap.TextMatrix(intLoop, 22) = "Y"
                        End If
                    ElseIf mDblBalAmt > 0 Then
                        ' A partly adjusted row is topped up only to its debit balance. Any excess
                        ' stays in mDblBalAmt for later rows.
                        If Trim(flxArap.TextMatrix(intLoop, 20)) <> "" And Val(flxArap.TextMatrix(intLoop, 20)) + Val(mDblBalAmt) > CType(flxArap.TextMatrix(intLoop, 16), Double) Then
                            DblCalDiff = Val(flxArap.TextMatrix(intLoop, 16)) - Val(flxArap.TextMatrix(intLoop, 20))
                            flxArap.TextMatrix(intLoop, 20) = Format(CType(flxArap.TextMatrix(intLoop, 20), Double) + DblCalDiff, "0.00")
                            mDblBalAmt = mDblBalAmt - DblCalDiff
                            flxArap.TextMatrix(intLoop, 22) = "Y"
                        ElseIf Trim(flxArap.TextMatrix(intLoop, 20)) <> "" And Val(flxArap.TextMatrix(intLoop, 20)) + Val(mDblBalAmt) <= CType(flxArap.TextMatrix(intLoop, 16), Double) Then
                            flxArap.TextMatrix(intLoop, 20) = Format(CType(flxArap.TextMatrix(intLoop, 20), Double) + mDblBalAmt, "0.00")
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.TextMatrix(intLoop, 22) = "Y"
                        ElseIf Trim(flxArap.TextMatrix(intLoop, 22)) = "Y" And Trim(flxArap.TextMatrix(intLoop, 20) <> flxArap.TextMatrix(intLoop, 16)) Then
                            flxArap.TextMatrix(intLoop, 20) = Format(CType(mDblBalAmt, Double), "0.00")
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.TextMatrix(intLoop, 22) = "Y"
                        End If
                    End If
                End If
                ' Totals include only marked rows. Text cells are added to the Double numerically.
                If Trim(flxArap.TextMatrix(intLoop, 22)) = "Y" And Trim(flxArap.TextMatrix(intLoop, 20)) <> "" Then
                    DblTotalDebits = Format((flxArap.TextMatrix(intLoop, 20) + DblTotalDebits), "0.00")
                End If
                If Trim(flxArap.TextMatrix(intLoop, 22)) = "Y" And Trim(flxArap.TextMatrix(intLoop, 21)) <> "" Then
                    DblTotalCredits = Format((flxArap.TextMatrix(intLoop, 21) + DblTotalCredits), "0.00")
                End If


            Next

            txtTotalAdjustDebits.Text = Format(DblTotalDebits, "0.00")
            ' The entered amount counts on the credit side, so the adjustable total is existing
            ' adjusted credits plus lblAmt.
            txtTotalAdjustCredits.Text = Format(DblTotalCredits + lblAmt.Text, "0.00")

            txtTotAdjustableAmt.Text = Format(DblTotalCredits + lblAmt.Text, "0.00")
            ' Adjusted equals the adjustable total minus whatever could not be placed on any row.
            txtAdjustedAmt.Text = Format(DblTotalCredits + lblAmt.Text - mDblBalAmt, "0.00")
            txtTotBalanceAmt.Text = Format(mDblBalAmt, "0.00")

            frmForm = Nothing
        Catch ex As Exception
            ' Errors surface to the caller with this form's type name and the failing method's
            ' name appended to the message.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub txtCashDiscPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashDiscPer.KeyPress
        Try
            AllowNumbersOnly(e)
            ' Passes the position of the typed character's first occurrence in the current text,
            ' or -1 if it is not yet present.
            CheckDecimalPlaces(e, txtCashDiscPer.Text.IndexOf(e.KeyChar))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCashDiscPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscPer.TextChanged
        ' Written before any check, so the row keeps whatever is typed even when the discount
        ' amount itself is not stored.
        flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscountPer) = txtCashDiscPer.Text
        Dim Amount As Double = 0
        Dim intRow As Integer
        Dim Totdebitamt As Double
        Dim Totcreditamt As Double
        ' Discount is debit amount times percent over 100, rounded to a whole number. For example,
        ' 2450 at 2.5% gives 61.25, which becomes 61.
        Amount = (Val(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.DebitAmount)) * Val(txtCashDiscPer.Text)) / 100
        Amount = Math.Round(Val(Amount))
        If txtCashDiscPer.Text <> "" Then
            ' The discount is stored only for a visible box on an invoice row that is marked "Y"
            ' and already has an adjusted debit.
            If gblnCashDiscPerForARAP = True And txtCashDiscPer.Visible = True Then
                If Trim(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.DocumentType)) = "Invoice" Then
                    If flxArap.TextMatrix(flxArap.Row, EnumGridColumns.AdjustDebitAmount) <> "" Then
                        If txtCashDiscPer.Text <> "" Then
                            If flxArap.TextMatrix(flxArap.Row, EnumGridColumns.yn) = "Y" Then
                                flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscountPer) = txtCashDiscPer.Text
                                flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscount) = Val(Amount)
                            End If
                        Else
                            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscountPer) = ""
                            txtCashDiscPer.Text = ""
                            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscount) = ""
                            txtCashDiscount.Text = ""
                        End If
                    End If
                End If
            End If
            ' For invoices the closing balance is balance less adjusted debit less discount, with
            ' commas stripped. A balance of 10,000, adjustment of 9,000 and discount of 200 leaves
            ' 800.
            If Trim(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.DocumentType)) = "Invoice" Then
                flxArap.TextMatrix(flxArap.Row, EnumGridColumns.ClosingBalance) = (Val(Replace(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.BalanceAmount), ",", "")) - (Val(Replace(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.AdjustDebitAmount), ",", "")) + Val(flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscount))))
            End If
            ' Totals are recomputed from every row, not just the current one, so edits elsewhere
            ' are picked up.
            For IntRows = 1 To flxArap.Rows - 1
                If Val(flxArap.TextMatrix(IntRows, EnumGridColumns.AdjustDebitAmount)) <> 0 Then
                    Totdebitamt = (Val(Replace(flxArap.TextMatrix(IntRows, EnumGridColumns.AdjustDebitAmount), ",", ""))) + Totdebitamt
                End If
                If Val(flxArap.TextMatrix(IntRows, EnumGridColumns.AdjustCreditAmount)) <> 0 Then
                    Totcreditamt = (Val(Replace(flxArap.TextMatrix(IntRows, EnumGridColumns.AdjustCreditAmount), ",", ""))) + Totcreditamt
                End If
            Next

            ' In deduction mode the matched amount joins the credits. Those credits become the
            ' adjustable total, and the adjusted debits count as adjusted.
            If CallArapFromAmtOrDeduc = "Deductions" Then
                txtTotalAdjustCredits.Text = Totcreditamt + (Replace(lblAmt.Text, ",", ""))
                txtTotalAdjustDebits.Text = Totdebitamt
                txtAdjustedAmt.Text = Totdebitamt
                txtTotAdjustableAmt.Text = CDbl(Replace(txtTotalAdjustCredits.Text, ",", ""))

            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                ' In amount mode txtTotAdjustableAmt is not recomputed, so the balance below uses
                ' its previous value.
                txtTotalAdjustCredits.Text = Totcreditamt
                txtTotalAdjustDebits.Text = Totdebitamt + (Replace(lblAmt.Text, ",", ""))
                txtAdjustedAmt.Text = (Totcreditamt)
            End If
            ' Both texts are converted to numbers when subtracted, after their commas are removed.
            txtTotBalanceAmt.Text = (Replace(txtTotAdjustableAmt.Text, ",", "")) - (Replace(txtAdjustedAmt.Text, ",", ""))
        Else
            ' An empty percentage removes the discount, percent and closing balance from the
            ' current row.
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscount) = ""
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscountPer) = ""
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.ClosingBalance) = ""
        End If
    End Sub

    Private Sub txtCashDiscPer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscPer.Validated
        ' Clearing the text fires TextChanged again with an empty value. The row cells are then
        ' cleared here as well.
        If Val(txtCashDiscPer.Text) > 100 Then
            MsgBox("Cash Disc % cannot be greater than 100", MsgBoxStyle.Information, "MEESAGE")
            txtCashDiscPer.Text = ""
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscount) = ""
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.cashdiscountPer) = ""
            flxArap.TextMatrix(flxArap.Row, EnumGridColumns.ClosingBalance) = ""
        End If
    End Sub

    ''' <summary>
    ''' Column indexes, counted from 1, of the main voucher grid that lists accounts with their
    ''' amounts, deductions and ARAP entries.
    ''' </summary>
    Private Enum EnumMainGridColumns
        Mainlobcode = 1
        MainLOBID
        MainAccountShortName
        MainAccountCode
        Mainaccountname
        MainAccountId
        MainDescription
        MainAmount
        MainDeductions
        MainFCurrencyAmount
        MainFCurrencyDeductions
        MainArap
        MainArapButton
        MainTranTransactID
        MainTranSeqID
        MainLastColumn
    End Enum
End Class
