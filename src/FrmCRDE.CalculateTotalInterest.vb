Option Strict Off
Option Explicit On

Imports BusServices.clsCrDeMain
Imports BusServices.clsCrDeClosing
Imports BusServices.clsCustomer
Imports BusServices.clsItemMain
Imports BusServices.clsUtility
Imports BusServices.clsUser
Imports BusServices.GlobalVariables
Imports BusServices.clsGateEntry
Imports BusServices.PartyInfoPublish
Imports BusServices.clsCreditDebitNote
Imports BusServices.VoucherServices
Imports BusServices.clsReportData
Imports BusServices.clsLedgers
Imports BusServices.GSTModule
Imports BusServices.ClsParameters
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out interest and tax for every grid row that shares column 5 and column 1 with the
    ''' current row, writes each row's figures, writes the group total on each of its rows, then
    ''' writes the group's day span. Passing True clears columns 50 and 52 instead of computing
    ''' them.
    ''' </summary>
    Private Sub CalculateTotalInterest(ByVal pblnNo As Boolean)
        Dim varMinDate As Date, varMaxDate As Date, varTotalInt As Double
        Dim dblInterestAmount, dblInterestAmountOnChqDate, dblInterestAmountOnDifDate, dblInterestTaxAmount As Double

        Dim dbn As Integer, dte5 As Integer
        Dim ObjUtil As New Utilities.Utilities

        'Variable added keeping in view the Debit Note Item Selection Program
        Dim strSupplier As String, CGSTRate As Double

        CGSTRate = Me.GSTforDebitNoteInterest

        Dim minrow, maxrow As Integer
        minrow = 0
        maxrow = 0
        Try
            ' Pass one computes per-row figures and remembers the first and last matching rows for
            ' the day span.
            For dbn = 1 To Me.flxCNDN.Rows - 1
                If Me.flxCNDN.get_TextMatrix(dbn, 3) <> "" Then
                    ' Under the "TRUE" setting, a row with no amount in column 43 is left out of
                    ' the group entirely, including the total and the min/max rows.
                    If UCase(gstrIntDBNTOnChqDt) = "TRUE" And Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) = 0 Then

                    Else
                        ' The group is keyed on the row the grid cursor is on. Callers must set
                        ' flxCNDN.Row before calling.
                        If Me.flxCNDN.get_TextMatrix(dbn, 5) = Me.flxCNDN.get_TextMatrix(Me.flxCNDN.Row, 5) Then
                            If Me.flxCNDN.get_TextMatrix(dbn, 1) = Me.flxCNDN.get_TextMatrix(Me.flxCNDN.Row, 1) Then

                                If minrow = 0 Then
                                    minrow = dbn
                                End If
                                maxrow = dbn
                                If pblnNo = True Then
                                    Me.flxCNDN.set_TextMatrix(dbn, 50, "")
                                Else
                                    If UCase(gstrIntDBNTOnChqDt) = "TRUE" Then
                                        If Me.flxCNDN.get_TextMatrix(dbn, 59) = "O" Then
                                            ' Interest is amount × (days in column 45 / 365) ×
                                            ' rate in column 46 / 100. For example, 10000 for 73
                                            ' days at 18 gives 360, and with an 18 tax rate the
                                            ' single tax is 360 × 18 / 100 = 64.8. CDbl, unlike
                                            ' Val, throws on blank or non-numeric day text, which
                                            ' ends in the Catch below.
                                            dblInterestAmountOnChqDate = ((Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) * (dblGSTper) / 100)
                                            dblInterestAmountOnDifDate = 0
                                            dblInterestTaxAmount = 0
                                        Else
                                            ' For non-"O" rows the tax is split into two equal
                                            ' halves. With the same numbers each half is 360 × 9 /
                                            ' 100 = 32.4, so the total still matches the
                                            ' single-rate case.
                                            dblInterestTaxAmount = ((Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) * (dblGSTper / 2) / 100)
                                            dblInterestAmountOnDifDate = Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100 * (dblGSTper / 2) / 100
                                            dblInterestAmountOnChqDate = 0
                                        End If
                                        ' Only one tax layout is filled. The other layout's rate
                                        ' and amount columns are set to 0, so a row switched
                                        ' between layouts keeps no stale figures.
                                        If Me.flxCNDN.get_TextMatrix(dbn, 59) = "O" Then
                                            Me.flxCNDN.set_TextMatrix(dbn, 30, CStr(Math.Round(dblGSTper, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 28, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 29, CStr(0))

                                            Me.flxCNDN.set_TextMatrix(dbn, 56, CStr(Math.Round(dblInterestAmountOnChqDate, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 54, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 55, CStr(0))
                                        Else
                                            Me.flxCNDN.set_TextMatrix(dbn, 30, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 28, CStr(dblGSTper / 2))
                                            Me.flxCNDN.set_TextMatrix(dbn, 29, CStr(dblGSTper / 2))

                                            Me.flxCNDN.set_TextMatrix(dbn, 56, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 54, CStr(Math.Round(dblInterestTaxAmount, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 55, CStr(Math.Round(dblInterestAmountOnDifDate, 2)))
                                        End If
                                        ' At most one path is non-zero here, so this is just the
                                        ' row's total tax. It is rounded into column 57.
                                        Dim dblTotInt As Double = dblInterestTaxAmount + dblInterestAmountOnDifDate + dblInterestAmountOnChqDate
                                        Me.flxCNDN.set_TextMatrix(dbn, 57, CStr(Math.Round(dblTotInt, 2)))

                                        ' Column 50 holds interest plus tax, rounded to 2 places.
                                        ' In the example that is 360 + 64.8 = 424.8.
                                        Me.flxCNDN.set_TextMatrix(dbn, 50, CStr(Math.Round((Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) + dblTotInt, 2)))

                                        ' The group total adds the already-rounded row values, so
                                        ' it equals the sum of the column 50 figures shown.
                                        varTotalInt = varTotalInt + Math.Round((Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) + dblTotInt, 2)

                                    Else
                                        ' Same calculation as above, using column 44 as the
                                        ' amount.
                                        If Me.flxCNDN.get_TextMatrix(dbn, 59) = "O" Then
                                            dblInterestAmountOnChqDate = ((Val(Me.flxCNDN.get_TextMatrix(dbn, 44)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) * (dblGSTper) / 100)
                                            dblInterestAmountOnDifDate = 0
                                            dblInterestTaxAmount = 0
                                        Else
                                            dblInterestTaxAmount = ((Val(Me.flxCNDN.get_TextMatrix(dbn, 44)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) * (dblGSTper / 2) / 100)
                                            dblInterestAmountOnDifDate = Val(Me.flxCNDN.get_TextMatrix(dbn, 44)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100 * (dblGSTper / 2) / 100
                                            dblInterestAmountOnChqDate = 0
                                        End If
                                        If Me.flxCNDN.get_TextMatrix(dbn, 59) = "O" Then
                                            Me.flxCNDN.set_TextMatrix(dbn, 30, CStr(Math.Round(dblGSTper, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 28, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 29, CStr(0))

                                            Me.flxCNDN.set_TextMatrix(dbn, 56, CStr(Math.Round(dblInterestAmountOnChqDate, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 54, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 55, CStr(0))
                                        Else
                                            Me.flxCNDN.set_TextMatrix(dbn, 30, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 28, CStr(dblGSTper / 2))
                                            Me.flxCNDN.set_TextMatrix(dbn, 29, CStr(dblGSTper / 2))

                                            Me.flxCNDN.set_TextMatrix(dbn, 56, CStr(0))
                                            Me.flxCNDN.set_TextMatrix(dbn, 54, CStr(Math.Round(dblInterestTaxAmount, 2)))
                                            Me.flxCNDN.set_TextMatrix(dbn, 55, CStr(Math.Round(dblInterestAmountOnDifDate, 2)))
                                        End If
                                        Dim dblTotInt As Double = dblInterestTaxAmount + dblInterestAmountOnDifDate + dblInterestAmountOnChqDate
                                        Me.flxCNDN.set_TextMatrix(dbn, 57, CStr(Math.Round(dblTotInt, 2)))
                                        Me.flxCNDN.set_TextMatrix(dbn, 50, CStr(Math.Round((Val(Me.flxCNDN.get_TextMatrix(dbn, 44)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) + dblTotInt, 2)))

                                        varTotalInt = varTotalInt + Math.Round((Val(Me.flxCNDN.get_TextMatrix(dbn, 44)) * Val(CDbl(Me.flxCNDN.get_TextMatrix(dbn, 45)) / 365) * Val(Me.flxCNDN.get_TextMatrix(dbn, 46)) / 100) + dblTotInt, 2)
                                    End If
                                    ' Marks the row as worked. The group is only found through
                                    ' pass one, so this flag does not select rows here.
                                    Me.flxCNDN.set_TextMatrix(dbn, 49, "Y")
                                    Me.flxCNDN.set_MergeCol(49, True)
                                End If
                            End If
                        End If

                    End If



                End If
            Next
            ' Pass two needs the finished total, so it cannot be folded into pass one. It repeats
            ' the same filters to reach the same rows.
            For dbn = 1 To Me.flxCNDN.Rows - 1
                If Me.flxCNDN.get_TextMatrix(dbn, 3) <> "" Then
                    If UCase(gstrIntDBNTOnChqDt) = "TRUE" And Val(Me.flxCNDN.get_TextMatrix(dbn, 43)) = 0 Then
                    Else
                        If Me.flxCNDN.get_TextMatrix(dbn, 5) = Me.flxCNDN.get_TextMatrix(Me.flxCNDN.Row, 5) Then
                            If Me.flxCNDN.get_TextMatrix(dbn, 1) = Me.flxCNDN.get_TextMatrix(Me.flxCNDN.Row, 1) Then
                                If pblnNo = True Then
                                    Me.flxCNDN.set_TextMatrix(dbn, 52, CStr(0))
                                Else
                                    ' Every row of the group gets the same group total in column
                                    ' 52.
                                    Me.flxCNDN.set_TextMatrix(dbn, 52, CStr(varTotalInt))
                                End If
                                If dbn = minrow Then
                                    ' The span starts at the column 48 date of the first matching
                                    ' row. Date.Parse throws on text that is not a date.
                                    varMinDate = Date.Parse(Me.flxCNDN.get_TextMatrix(dbn, 48))
                                End If
                                If dbn = maxrow Then
                                    ' "--" in column 41 is treated as "no end date", and the
                                    ' document date is used instead.
                                    If Me.flxCNDN.get_TextMatrix(dbn, 41) = "--" Then
                                        varMaxDate = Me.dtpDocDate.Value
                                    Else
                                        varMaxDate = CDate(Me.flxCNDN.get_TextMatrix(dbn, 41))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Day counts are written to every row from minrow to maxrow, even when pblnNo is True,
            ' including any non-matching rows lying between them. If nothing matched, both stay 0
            ' and no row is written.
            If minrow > 0 Then
                For dte5 = minrow To maxrow
                    Me.flxCNDN.set_TextMatrix(dte5, 47, CStr(DateDiff(DateInterval.Day, varMinDate, varMaxDate)))
                Next dte5
            End If

        Catch excp As Exception
            ' Rethrows with the form's type name and the failing method's name added. The cursor
            ' reset after End Try is then skipped.
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" + excp.TargetSite.Name)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' On a customer change, the CrdNdebN folder under the parameter path is removed with all its
    ''' contents, so files cached for the previous customer are not reused.
    ''' </summary>
    Private Sub cmbCustomer_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectionChangeCommitted
        If Not Me.cmbCustomer Is Nothing Then
            Dim strdir As String = gstrFilePath_IbisParameter & "CrdNdebN"
            If System.IO.Directory.Exists(strdir) Then
                System.IO.Directory.Delete(strdir, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The returned flag is ignored and e.Cancel is left unset, so focus leaves the control even
    ''' when the date is refused. Only the message box is shown.
    ''' </summary>
    Private Sub dtpFromDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpFromDate.Validating

        Call ValidatingFromDate()

    End Sub

    ''' <summary>
    ''' Returns True when the picker is unchecked or its date is not after the login date. After the
    ''' message it returns False, the default value of the function.
    ''' </summary>
    Public Function ValidatingFromDate() As Boolean
        Dim dtmSaleScheme As Date
        Try
            If dtpFromDate.Checked = True Then

                ' Going through ToShortDateString drops the time of day, so a same-day value with
                ' a later time is not counted as greater than the login date.
                If CDate(dtpFromDate.Value.ToShortDateString) > gStrLoginDate Then
                    MsgBox("Entered Date Cannot be greater than [" & gStrLoginDate & "]", MsgBoxStyle.Critical, "Message")
                    Exit Function
                End If

                dtmSaleScheme = DateSerial(gStrLoginDate.Year - 1, gStrLoginDate.Month, gStrLoginDate.Day)

            End If
            ValidatingFromDate = True
        Catch excp As Exception
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" + excp.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever creating bsCDMiscelleanous succeeds. No date is examined here.
    ''' </summary>
    Public Function ValidatingToDate() As Boolean
        Dim objsales As BusServices.bsCDMiscelleanous
        Dim strsqlQuery As String
        Try
            objsales = New BusServices.bsCDMiscelleanous
            ValidatingToDate = True
            objsales = Nothing
        Catch excp As Exception
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" + excp.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' The result is ignored and e.Cancel is never set, so this check never blocks focus.
    ''' </summary>
    Private Sub dtpRgaRefDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpRgaRefDate.Validating

        Call ValidatingToDate()
    End Sub

End Class
