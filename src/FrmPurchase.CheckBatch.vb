#Region "Imports"
Imports BusServices
Imports Utilities
Imports System.Math
#End Region

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region "Enumerations"

#End Region

#Region "Constants and Module level variables"

#End Region

    ''' <summary>
    ''' Checks each filled grid row in turn, adds it to a batch table, sends that table to
    ''' Check_Batch1, then checks the totals. The first failed rule shows a message and leaves the
    ''' method. The outcome reaches the user only through message boxes; nothing is returned and no
    ''' field records it.
    ''' </summary>
    Public Sub checkBatch()
        Dim objIntDeptGRN As New BusServices.bsIntDeptGRN
        Dim dsGrn As New DataSet
        Dim objOrderEntry As New bsOrderEntry

        Dim strError As String
        Dim blnflag As Boolean
        Dim dblGrnValue As Double
        Dim strLtaxValue As String
        Dim blnCheckManufacturerName As Boolean
        Dim blnShortCheck As Boolean
        Dim blnScheme As Boolean = True
        Dim dblopt As Double
        Dim objbsPurchaseGrn As New bsPurchaseGrn
        Dim dsBatch As New DataSet

        Try

            Dim dssnd As New DataSet
            Dim dtPrd As New DataTable
            Dim dtDetail As DataRow
            ' Every column is untyped, so grid text is stored as it is; Check_Batch1 gets this
            ' table as its batch list.
            dtPrd.Columns.Add("Batch_ID")
            dtPrd.Columns.Add("Prod_Id")
            dtPrd.Columns.Add("Prod_Name")
            dtPrd.Columns.Add("Lob_Id")
            dtPrd.Columns.Add("Mfg_date")
            dtPrd.Columns.Add("Exp_date")

            dssnd.Tables.Add(dtPrd)


            ' Row 0 is the grid header, so data rows run from 1 to Rows - 1.
            For intCol As Integer = 1 To grdGrn.Rows - 1
                ' A row whose column 8 is blank is neither checked nor added to the batch table.
                If Not grdGrn.get_TextMatrix(intCol, 8) = "" Then

                    Dim DtExpiry As String = grdGrn.get_TextMatrix(intCol, 12)
                    ' This reads column 12, the expiry date, just as DtExpiry does. It is the
                    ' value compared with the login date and stored as Exp_date.
                    Dim Dttransdate As String = grdGrn.get_TextMatrix(intCol, 12)
                    Dim DtMfg As String = grdGrn.get_TextMatrix(intCol, 11)

                    Dim strms As String

                    If blnflag = False Then


                        ' A blank STN quantity is written back as 0, so the Val comparisons below
                        ' read zero. A blank received quantity stops the check.
                        If Trim((grdGrn.get_TextMatrix(intCol, 14) = "")) Then
                            grdGrn.set_TextMatrix(intCol, 14, 0)
                        End If
                        If Trim((grdGrn.get_TextMatrix(intCol, 13) = "")) Then
                            MsgBox("Dc Quantity is invalid for : Product =  " & Trim(grdGrn.get_TextMatrix(intCol, 8)), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    Else
                        If (Val(Trim(grdGrn.get_TextMatrix(intCol, 13))) = 0 Or Val(Trim(grdGrn.get_TextMatrix(intCol, 14))) = 0) And dblopt <> 2 Then
                            dblopt = 1
                        Else
                            dblopt = 2
                        End If
                    End If
                    ' A row flagged "N" in column 32 skips the batch and date checks. Any other
                    ' row must have batch, manufacturing date and expiry date filled.
                    If (Trim(grdGrn.get_TextMatrix(intCol, 32))) = "N" Then
                        If gstrTransferMode = "I" Then

                        Else
                        End If
                    Else
                        If grdGrn.get_TextMatrix(intCol, 10) = "" Or grdGrn.get_TextMatrix(intCol, 11) = "" Or grdGrn.get_TextMatrix(intCol, 12) = "" Then
                            MsgBox("Incomplete Row in Product Details : Product =  " & Trim(grdGrn.get_TextMatrix(intCol, 8)), MsgBoxStyle.Information, "Message")
                            Exit Sub
                        Else

                            ' VB's And evaluates both sides, so CDate runs in every transfer mode.
                            ' An expiry cell that is not a date skips these checks and is
                            ' reported by the date checks further down.
                            If IsDate(Trim(grdGrn.get_TextMatrix(intCol, 11))) And IsDate(Trim(grdGrn.get_TextMatrix(intCol, 12))) Then


                                strms = grdGrn.get_TextMatrix(intCol, 42)


                                ' Date.Compare gives -1 when the expiry is before the login date.
                                ' For example, an expiry one day before the login date blocks the
                                ' save, unless the mode is "T" or column 42 is not "Y".
                                If Date.Compare(CDate(Dttransdate), gStrLoginDate) = -1 And UCase(gstrTransferMode) <> "T" And grdGrn.get_TextMatrix(intCol, 42) = "Y" Then
                                    MsgBox("This GRN contains expired stocks for " & vbCrLf & "Product : " & Trim(grdGrn.get_TextMatrix(intCol, 8)) & vbCrLf & "Batch : " & Trim(grdGrn.get_TextMatrix(intCol, 10)), MsgBoxStyle.Information, "Message")
                                    Exit Sub
                                End If

                                ' Blocks a manufacturing date later than the login date, under the
                                ' same mode and column 42 conditions as the expiry check.
                                If Date.Compare(gStrLoginDate, CDate(DtMfg)) = -1 And UCase(gstrTransferMode) <> "T" And grdGrn.get_TextMatrix(intCol, 42) = "Y" Then
                                    MsgBox("Manufactured Date is greater for " & vbCrLf & "Product : " & Trim(grdGrn.get_TextMatrix(intCol, 8)) & vbCrLf & "Batch : " & Trim(grdGrn.get_TextMatrix(intCol, 10)), MsgBoxStyle.Information, "Message")
                                    Exit Sub
                                End If

                            End If
                        End If

                        ' When this branch runs, a blank column 38 clears blnScheme. The method
                        ' then stops later with the manufacturer's-name message.
                        If UCase(blnShortCheck) = "TRUE" Then

                            If grdGrn.get_TextMatrix(intCol, 38) = "" Then
                                blnScheme = False
                            End If
                        End If

                    End If

                    ' Runs for every checked row, "N" rows included. The row number in the message
                    ' is the grid row index.
                    If Val(grdGrn.get_TextMatrix(intCol, 16)) > Val(grdGrn.get_TextMatrix(intCol, 14)) Then
                        MsgBox("Free Quantity should be Less than STN Quantity in Row :" & intCol, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    Else

                        ' Line value is (received - free) * rate. For example, received 10, free 2
                        ' and rate 5.5 give 44, which is added to dblGrnValue; strLtaxValue holds
                        ' the same amount as text.
                        strLtaxValue = (Val(Trim(grdGrn.get_TextMatrix(intCol, 13))) - Val(Trim(grdGrn.get_TextMatrix(intCol, 16)))) * Val(Trim(grdGrn.get_TextMatrix(intCol, 22)))
                        dblGrnValue = dblGrnValue + ((Val(Trim(grdGrn.get_TextMatrix(intCol, 13))) - Val(Trim(grdGrn.get_TextMatrix(intCol, 16)))) * Val(Trim(grdGrn.get_TextMatrix(intCol, 22))))

                        ' Any row whose STN quantity differs from its received quantity sets the
                        ' flag behind the later confirmation prompt.
                        If Val(Trim(grdGrn.get_TextMatrix(intCol, 14))) <> Val(Trim(grdGrn.get_TextMatrix(intCol, 13))) Then
                            blnCheckManufacturerName = True
                        End If

                        If gstrTransferMode = "T" Then

                            ' In mode "T", rights are checked per product id and LOB id for the
                            ' login company and location.
                            If Not objIntDeptGRN.CheckTransationRights(grdGrn.get_TextMatrix(intCol, 6), gStrCompCode, gStrLocCode, grdGrn.get_TextMatrix(intCol, 40)) Then
                                MsgBox("Transaction rights are not assigned for the Product =  " & Trim(grdGrn.get_TextMatrix(intCol, 8)) & vbCrLf & " Please contact H.O.", MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If

                        End If

                        ' When this setting is "FALSE", each product must have at least one
                        ' returned row with a non-null LTAX_RATE.
                        If UCase(gstrGRNAcrossTeam) = "FALSE" Then
                            dsGrn = objbsPurchaseGrn.GetGRNProducts(gStrLocCode, gStrLOBCode, gStrCompCode, Trim(grdGrn.get_TextMatrix(intCol, 6)))
                            dsGrn.Tables(0).DefaultView.RowFilter = "PROD_ID = '" & Trim(grdGrn.get_TextMatrix(intCol, 6)) & "' " & " AND LTAX_RATE IS Not NULL"
                            If dsGrn.Tables(0).DefaultView.Count = 0 Then
                                MsgBox(" Taxes are not defined for Product =  " & Trim(grdGrn.get_TextMatrix(intCol, 8)) & " in Row : " & intCol, MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If
                        End If
                        ' A date cell may be blank here but, if filled, must parse as a date.
                        If Not grdGrn.get_TextMatrix(intCol, 11) = "" Then
                            If Not IsDate(grdGrn.get_TextMatrix(intCol, 11)) Then
                                MsgBox(" Invalid Manufacturing Date in Row : " & intCol, MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If
                        End If
                        If Not grdGrn.get_TextMatrix(intCol, 12) = "" Then
                            If Not IsDate(grdGrn.get_TextMatrix(intCol, 12)) Then
                                MsgBox(" Invalid Expiry Date in Row : " & intCol, MsgBoxStyle.Information, "Message")
                                Exit Sub
                            End If
                        End If
                        ' An expiry earlier than the manufacturing date is rejected; equal dates
                        ' pass.
                        If Not grdGrn.get_TextMatrix(intCol, 12) = "" And Not grdGrn.get_TextMatrix(intCol, 11) = "" Then
                            If IsDate(grdGrn.get_TextMatrix(intCol, 12)) And IsDate(grdGrn.get_TextMatrix(intCol, 11)) Then
                                If CDate(grdGrn.get_TextMatrix(intCol, 12)) < CDate(grdGrn.get_TextMatrix(intCol, 11)) Then
                                    MsgBox("Mfg. date is greater the Exp. date in Row : " & intCol, MsgBoxStyle.Information, "Message")
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' Each checked row is added with its grid text as it stands; Exp_date comes
                    ' from column 12.
                    dtDetail = dssnd.Tables(0).NewRow()
                    dtDetail("Batch_ID") = grdGrn.get_TextMatrix(intCol, 10)
                    dtDetail("Prod_Id") = grdGrn.get_TextMatrix(intCol, 6)
                    dtDetail("Prod_Name") = grdGrn.get_TextMatrix(intCol, 7)
                    dtDetail("Lob_Id") = grdGrn.get_TextMatrix(intCol, 40)
                    dtDetail("Mfg_date") = DtMfg
                    dtDetail("Exp_date") = Dttransdate

                    dssnd.Tables(0).Rows.Add(dtDetail)
                End If
            Next

            If dssnd.Tables(0).Rows.Count > 0 Then

                ' A False result stops the save only when strError has text; False with an empty
                ' message lets checking continue.
                If Not objbsPurchaseGrn.Check_Batch1(gStrCompCode, gStrLocCode, dssnd, gStrLoginDate, dsBatch, "%", "%", "%", False, strError) Then
                    If strError <> "" Then
                        MsgBox(strError, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            End If

            If blnflag And (dblopt = 1 Or dblopt = 0) Then
                MsgBox("Received Quantity not entered for any Products. ", MsgBoxStyle.Information)
                Exit Sub
            End If

            If Not blnScheme Then

                MsgBox("Manufacturer's Name for one or more batches is not entered.", MsgBoxStyle.Information, "Message")
                Exit Sub

            End If

            ' Both values are rounded to whole numbers, formatted, then subtracted as numbers. For
            ' example, an entered value of 1234.40 becomes 1234 and a computed 1235.60 becomes
            ' 1236; the difference of 2 is more than 1, so the save is blocked.
            If gblnLocalsap = True Then
                If Math.Abs(Format(Math.Round(Val((txtGrnValue.Text))), ".00") - Format(Math.Round(Val(dblGrnValue)), ".00")) > 1 Then
                    MsgBox("Invalid GRN Value.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
            End If
            ' The computed total replaces whatever was typed. Math.Round rounds halves to even, so
            ' 1234.5 shows as "1234.00".
            dblGrnValue = Math.Round(dblGrnValue)
            txtGrnValue.Text = dblGrnValue
            txtGrnValue.Text = Format(Val(txtGrnValue.Text), ".00")
            ' Needs exact equality between the STN value and the GRN value plus taxable charges.
            ' CDbl throws on empty or non-numeric STN text, and the catch below rethrows it.
            If Not Val(CDbl(txtStnValue.Text)) = dblGrnValue + Val(Trim(txtTaxablecharges.Text)) Then

                If MsgBox("STN Value Conflicts." & vbCrLf & "(As GRN is not editable, Quantity check is recommended.) " & vbCrLf & " Save - Continue ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                    ' Answering No resets the STN value to 0 unless gblnLocalsap is set. Focus
                    ' then moves to the STN value box so it can be corrected.
                    If gblnLocalsap = False Then
                        txtStnValue.Text = 0
                    End If
                    txtStnValue.Focus()
                    Exit Sub
                End If

            End If

            ' Asked once, however many rows have differing quantities.
            If blnCheckManufacturerName Then
                If MsgBox("Variation between STN Quantity and Recieved Quantity." & vbCrLf & "Continue - ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Runs after rounding, so a total below 0.5 also counts as zero, for example when
            ' every rate is 0.
            If Val(txtGrnValue.Text) = 0 Then
                MsgBox("GRN Value cannot be 0.00." & vbCrLf & "Due to Rates not available for some Products.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If


        Catch Exp As Exception
            ' Rethrows with the message, the form type name and the failing method name. The
            ' original exception is not attached as an inner exception.
            Throw New ApplicationException(Exp.Message & ControlChars.NewLine & TypeName(Me) & ":" & Exp.TargetSite.Name)
        End Try

        ' Reached only when every check passed, since each failed check leaves the method before
        ' this point. It pauses the calling thread for 100 ms.
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Asks IsUniqueStnNo about the entered reference number, mode, source and reference date. A
    ''' True result is treated as a conflict: its strError is shown and the method stops.
    ''' </summary>
    Public Sub checkDatabase()
        Dim objGRNHeader As New bsPurchaseGrn
        Dim strError As String
        Dim blnflag As Boolean
        Try

            If Not cmbSource.SelectedItem Is Nothing Then

                If gstrTransferMode <> "T" Then
                    ' Outside mode "T", the source is taken from col2 of the selected combo item.
                    blnflag = objGRNHeader.IsUniqueStnNo(gStrLocCode, gStrCompCode, txtRefNo.Text, gstrTransferMode, cmbSource.SelectedItem.col2, dtpRefDte.Value, strError)
                    If blnflag Then
                        MsgBox(strError, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                Else
                    ' In mode "T", cmbSource.ValueMember is passed instead of a value from the
                    ' selected item.
                    blnflag = objGRNHeader.IsUniqueStnNo(gStrLocCode, gStrCompCode, txtRefNo.Text, gstrTransferMode, cmbSource.ValueMember, dtpRefDte.Value, strError)
                    If blnflag Then
                        MsgBox(strError, MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            Else
                ' With no source selected no lookup is made; the thread only spins briefly.
                System.Threading.Thread.SpinWait(10)
            End If

        Catch Exp As Exception
            Throw New ApplicationException(Exp.Message & ControlChars.NewLine & TypeName(Me) & ":" & Exp.TargetSite.Name)
        End Try
        ' Skipped when a conflict was reported. It runs after a passed check and after the
        ' no-source branch.
        System.Threading.Thread.Sleep(500)
    End Sub
End Class
