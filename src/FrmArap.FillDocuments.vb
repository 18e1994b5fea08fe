Imports System.Data.SqlClient
Imports System.Math
Imports System.Convert
Imports System.Windows.forms.DataGridView
Imports DBHelper
Imports System.Data
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reloads the grid from the first table returned by bsARAP.GetArapDocuments. Each source row
    ''' can add up to two grid rows, a debit row and a credit row, while the balance totals
    ''' accumulate. It then colours rows that match the InvInPDC table and finally either
    ''' auto-adjusts or copies lblAmt into the adjustable and balance totals.
    ''' </summary>
    Private Sub FillDocuments()
        Try
            Dim ds As New DataSet
            Dim row As Integer
            Dim drs As DataRow
            Dim Bsobj As New BusServices.bsARAP
            Dim Utlobj As New Utilities.Utilities

            ' The totals must start at zero because every added row adds its balance to the
            ' current text value.
            txtTotDebitBal.Text = 0
            txtTotCreditBal.Text = 0
            txtTotalAdjustDebits.Text = 0
            txtTotalAdjustCredits.Text = 0

            With Bsobj
                ' The query arguments differ only in the line of business and document filters;
                ' company, location and login date are always passed from the globals.
                If CallArapTrasaction = "View" Then
                    ds = .GetArapDocuments("%", AccountId, "", CallArapTrasaction, gStrCompCode, gStrLocCode, gStrLoginDate)
                ElseIf InvNo <> "" Then
                    ds = .GetArapDocuments(AccLobID, AccountId, InvDocId, CallArapTrasaction, gStrCompCode, gStrLocCode, gStrLoginDate)
                Else
                    ds = .GetArapDocuments(AccLobID, AccountId, "", CallArapTrasaction, gStrCompCode, gStrLocCode, gStrLoginDate)
                End If
                ' Setting Rows to 1 truncates the grid to its top row so a reload replaces rows
                ' instead of appending to them.
                flxArap.Rows = 1
                ' With an empty result the grid keeps only its top row, the totals stay at 0, and
                ' neither auto-adjust nor the lblAmt copy runs.
                If ds.Tables(0).Rows.Count > 0 Then

                    For IntRows = 0 To ds.Tables(0).Rows.Count - 1
                        Dim intFirstNewRow As Integer = flxArap.Rows

                        ' A debit row is added only when DAmount is not null, not zero and differs
                        ' from ArapCreditAmt. For example, 1000 against 1000 adjusted is skipped,
                        ' while 1000 against 400 is shown with 600 outstanding.
                        If IsDBNull(ds.Tables(0).Rows(IntRows).Item("DAmount")) = False Then
                            If Val(ds.Tables(0).Rows(IntRows).Item("DAmount")) <> 0 Then
                                If Val(ds.Tables(0).Rows(IntRows).Item("DAmount")) <> Val(ds.Tables(0).Rows(IntRows).Item("ArapCreditAmt")) Then
                                    flxArap.Rows = flxArap.Rows + 1
                                    ' DBNull ARAP ids become empty strings; the other fields are
                                    ' assigned directly.
                                    flxArap.TextMatrix(flxArap.Rows - 1, 23) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("ArapTransactID")) = True, "", ds.Tables(0).Rows(IntRows).Item("ArapTransactID"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 24) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("ArapSeqID")) = True, "", ds.Tables(0).Rows(IntRows).Item("ArapSeqID"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 3) = ds.Tables(0).Rows(IntRows).Item("TransactID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 27) = ds.Tables(0).Rows(IntRows).Item("SeqID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 4) = ds.Tables(0).Rows(IntRows).Item("Doc_ID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 5) = ds.Tables(0).Rows(IntRows).Item("Acc_ID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 2) = ds.Tables(0).Rows(IntRows).Item("LobName")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 6) = ds.Tables(0).Rows(IntRows).Item("Lob_Id")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 1) = ds.Tables(0).Rows(IntRows).Item("Doc_Type")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 8) = ds.Tables(0).Rows(IntRows).Item("Doc_Date")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 9) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("Due_Date")) = True, "", ds.Tables(0).Rows(IntRows).Item("Due_Date"))
                                    ' The unformatted adjusted amount is kept here alongside the
                                    ' formatted copy in column 14.
                                    flxArap.TextMatrix(flxArap.Rows - 1, 31) = ds.Tables(0).Rows(IntRows).Item("ArapCreditAmt")
                                    If flxArap.TextMatrix(flxArap.Rows - 1, 9) <> "" Then
                                        ' When the due date is later than gStrLoginDate,
                                        ' PaintFgRows is called for this single row; rows without
                                        ' a due date are never passed to it.
                                        If CDate(flxArap.TextMatrix(flxArap.Rows - 1, 9)) > gStrLoginDate Then PaintFgRows(flxArap, flxArap.Rows - 1, flxArap.Rows - 1, 3, 34)
                                    End If
                                    flxArap.TextMatrix(flxArap.Rows - 1, 33) = ds.Tables(0).Rows(IntRows).Item("doc_sub_type")
                                    If flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Journal" Or flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Bank Receipt" Or flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Bank Payment" Or ds.Tables(0).Rows(IntRows).Item("doc_sub_type") = "OB" Then
                                        flxArap.TextMatrix(flxArap.Rows - 1, 7) = ds.Tables(0).Rows(IntRows).Item("user_Doc_No")
                                    Else
                                        flxArap.TextMatrix(flxArap.Rows - 1, 7) = ds.Tables(0).Rows(IntRows).Item("user_Doc_No")
                                    End If
                                    ' A zero amount is stored as an empty string, and the check
                                    ' below relies on that blank to tell whether a debit is
                                    ' present.
                                    flxArap.TextMatrix(flxArap.Rows - 1, 12) = IIf(ds.Tables(0).Rows(IntRows).Item("DAmount") = 0, "", Format(ds.Tables(0).Rows(IntRows).Item("DAmount"), "0.00"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 13) = IIf(ds.Tables(0).Rows(IntRows).Item("CAmount") = 0, "", Format(ds.Tables(0).Rows(IntRows).Item("CAmount"), "0.00"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 17) = "Dr"
                                    flxArap.TextMatrix(flxArap.Rows - 1, 19) = "Dr"
                                    ' If the row has a debit and something is already adjusted,
                                    ' column 14 takes the adjusted amount and columns 16 and 18
                                    ' take the remainder. For example, 1000.00 - 400.00 gives
                                    ' 600.00, which is added to txtTotDebitBal. Otherwise column
                                    ' 14 is 0 and the full debit is the balance. The subtraction
                                    ' works on cell text that VB converts to numbers implicitly.
                                    If Strings.Trim(flxArap.TextMatrix(flxArap.Rows - 1, 12)) <> "" And ds.Tables(0).Rows(IntRows).Item("ArapCreditAmt") <> 0 Then
                                        flxArap.TextMatrix(flxArap.Rows - 1, 14) = Format(ds.Tables(0).Rows(IntRows).Item("ArapCreditAmt"), "0.00")
                                        flxArap.TextMatrix(flxArap.Rows - 1, 16) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                        flxArap.TextMatrix(flxArap.Rows - 1, 18) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                        txtTotDebitBal.Text = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14) + txtTotDebitBal.Text, "0.00")
                                    Else
                                        flxArap.TextMatrix(flxArap.Rows - 1, 14) = 0
                                        flxArap.TextMatrix(flxArap.Rows - 1, 16) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                                        flxArap.TextMatrix(flxArap.Rows - 1, 18) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                                        txtTotDebitBal.Text = Format(flxArap.TextMatrix(flxArap.Rows - 1, 12) - flxArap.TextMatrix(flxArap.Rows - 1, 14) + txtTotDebitBal.Text, "0.00")
                                    End If
                                    ' Column 10 repeats the debit amount as the row's original
                                    ' amount, with its side marked in column 11.
                                    flxArap.TextMatrix(flxArap.Rows - 1, 10) = flxArap.TextMatrix(flxArap.Rows - 1, 12)
                                    flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Dr"
                                    If CallArapTrasaction = "IN" Then
                                        ' In "IN" mode the row for InvDocId is hidden by a zero
                                        ' row height rather than removed, so it stays in the grid
                                        ' and its balance has already been added to
                                        ' txtTotDebitBal.
                                        If InvDocId = ds.Tables(0).Rows(IntRows).Item("Doc_ID") Then
                                            flxArap.RowHeight(flxArap.Rows - 1) = 0
                                        End If
                                    End If
                                End If

                            End If
                        End If

                        ' The credit side mirrors the debit logic: it compares CAmount with
                        ' ArapDebitAmt, stores the raw adjusted amount in column 32 and puts the
                        ' outstanding amount in column 15 instead of 16.
                        If IsDBNull(ds.Tables(0).Rows(IntRows).Item("CAmount")) = False Then
                            If ds.Tables(0).Rows(IntRows).Item("CAmount") <> 0 Then
                                If ds.Tables(0).Rows(IntRows).Item("CAmount") <> ds.Tables(0).Rows(IntRows).Item("ArapDebitAmt") Then
                                    flxArap.Rows = flxArap.Rows + 1
                                    flxArap.TextMatrix(flxArap.Rows - 1, 23) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("ArapTransactID")) = True, "", ds.Tables(0).Rows(IntRows).Item("ArapTransactID"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 24) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("ArapSeqID")) = True, "", ds.Tables(0).Rows(IntRows).Item("ArapSeqID"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 3) = ds.Tables(0).Rows(IntRows).Item("TransactID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 27) = ds.Tables(0).Rows(IntRows).Item("SeqID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 4) = ds.Tables(0).Rows(IntRows).Item("Doc_ID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 5) = ds.Tables(0).Rows(IntRows).Item("Acc_ID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 2) = ds.Tables(0).Rows(IntRows).Item("lobName")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 6) = ds.Tables(0).Rows(IntRows).Item("Lob_ID")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 1) = ds.Tables(0).Rows(IntRows).Item("Doc_Type")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 8) = ds.Tables(0).Rows(IntRows).Item("Doc_Date")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 9) = IIf(IsDBNull(ds.Tables(0).Rows(IntRows).Item("Due_Date")) = True, "", ds.Tables(0).Rows(IntRows).Item("Due_Date"))
                                    flxArap.TextMatrix(flxArap.Rows - 1, 32) = ds.Tables(0).Rows(IntRows).Item("ArapDebitAmt")
                                    If flxArap.TextMatrix(flxArap.Rows - 1, 9) <> "" Then
                                        If CDate(flxArap.TextMatrix(flxArap.Rows - 1, 9)) > gStrLoginDate Then PaintFgRows(flxArap, flxArap.Rows - 1, flxArap.Rows - 1, 3, 34)
                                    End If
                                    flxArap.TextMatrix(flxArap.Rows - 1, 33) = ds.Tables(0).Rows(IntRows).Item("doc_sub_type")
                                    If flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Journal" Or flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Bank Receipt" Or flxArap.TextMatrix(flxArap.Rows - 1, 1) = "Bank Payment" Or ds.Tables(0).Rows(IntRows).Item("doc_sub_type") = "OB" Then
                                        flxArap.TextMatrix(flxArap.Rows - 1, 7) = ds.Tables(0).Rows(IntRows).Item("user_Doc_No")
                                    Else
                                        flxArap.TextMatrix(flxArap.Rows - 1, 7) = ds.Tables(0).Rows(IntRows).Item("user_Doc_No")
                                    End If
                                    ' Commas are stripped from the formatted credit-side amounts
                                    ' and totals before they are stored.
                                    flxArap.TextMatrix(flxArap.Rows - 1, 12) = Strings.Replace(IIf(ds.Tables(0).Rows(IntRows).Item("DAmount") = 0, "", Format(ds.Tables(0).Rows(IntRows).Item("DAmount"), "0.00")), ",", "")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 13) = Strings.Replace(IIf(ds.Tables(0).Rows(IntRows).Item("CAmount") = 0, "", Format(ds.Tables(0).Rows(IntRows).Item("CAmount"), "0.00")), ",", "")
                                    flxArap.TextMatrix(flxArap.Rows - 1, 17) = "Cr"
                                    flxArap.TextMatrix(flxArap.Rows - 1, 19) = "Cr"
                                    ' For example, a credit of 500 with ArapDebitAmt 200 gives
                                    ' 200.00 in column 14, 300.00 in columns 15 and 18, and adds
                                    ' 300.00 to txtTotCreditBal.
                                    If Strings.Trim(flxArap.TextMatrix(flxArap.Rows - 1, 13)) <> "" And ds.Tables(0).Rows(IntRows).Item("ArapDebitAmt") <> 0 Then
                                        flxArap.TextMatrix(flxArap.Rows - 1, 14) = Strings.Replace(Format(ds.Tables(0).Rows(IntRows).Item("ArapDebitAmt"), "0.00"), ",", "")
                                        flxArap.TextMatrix(flxArap.Rows - 1, 15) = Strings.Replace(Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00"), ",", "")
                                        flxArap.TextMatrix(flxArap.Rows - 1, 18) = Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14), "0.00")
                                        txtTotCreditBal.Text = Strings.Replace(Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14) + txtTotCreditBal.Text, "0.00"), ",", "")
                                    Else
                                        flxArap.TextMatrix(flxArap.Rows - 1, 14) = 0
                                        flxArap.TextMatrix(flxArap.Rows - 1, 15) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                                        flxArap.TextMatrix(flxArap.Rows - 1, 18) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                                        txtTotCreditBal.Text = Strings.Replace(Format(flxArap.TextMatrix(flxArap.Rows - 1, 13) - flxArap.TextMatrix(flxArap.Rows - 1, 14) + txtTotCreditBal.Text, "0.00"), ",", "")
                                    End If
                                    flxArap.TextMatrix(flxArap.Rows - 1, 10) = flxArap.TextMatrix(flxArap.Rows - 1, 13)
                                    flxArap.TextMatrix(flxArap.Rows - 1, 11) = "Cr"
                                End If
                            End If
                        End If
                        ' Every InvInPDC row is checked against the Doc_ID of each grid row
                        ' added for this source row, the debit row and the credit row alike.
                        For Each drs In ds.Tables("InvInPDC").Rows
                            For intGridRow As Integer = intFirstNewRow To flxArap.Rows - 1
                            If flxArap.TextMatrix(intGridRow, 4) = drs("Inv_Id") Then
                                ' The loop variable steps through columns 1 to the last one; each
                                ' cell is made current through Row and Col so that CellBackColor
                                ' applies to it.
                                For row = 1 To flxArap.Cols - 1
                                    flxArap.Row = intGridRow
                                    flxArap.Col = row
                                    flxArap.CellBackColor = Color.GreenYellow
                                Next

                            End If
                            Next
                        Next
                    Next

                    ' AutoAdjust_Values runs only after every row and both balance totals have
                    ' been filled. Otherwise both text boxes receive lblAmt formatted to two
                    ' decimals.
                    If UCase(gstrAutoAdustmentsofReceipts) = "TRUE" And CallArapTrasaction = "BR" Then
                        AutoAdjust_Values()
                    Else
                        txtTotAdjustableAmt.Text = FormatNumber(lblAmt.Text, 2)
                        txtTotBalanceAmt.Text = FormatNumber(lblAmt.Text, 2)
                    End If
                End If
            End With

        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException carrying the message, the form's
            ' type name and the failing method name. The original exception is not attached as
            ' InnerException, so its type and stack trace do not reach the caller.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


End Class
