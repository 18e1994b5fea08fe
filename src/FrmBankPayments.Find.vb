Imports System.Data.SqlClient
Imports BusServices.bsBankReceipt

Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an extra account filter for the search, or an empty string when no account is
    ''' chosen.
    ''' </summary>
    Private Function PrepareSQL() As String
        Try
            Dim StrSQL As String
            StrSQL = ""
            If Not IsNothing(cmbReceivedFrom.SelectedItem) Then
                ' Quotes are doubled so a value such as a'b becomes 'a''b' inside the literal, and
                ' appending "" turns a Nothing col2 into an empty string. The fragment starts with
                ' "And" and has no leading space.
                StrSQL = "And SndTransact.ACC_ID='" & Replace(cmbReceivedFrom.SelectedItem.col2 & "", "'", "''") & "'"
            End If

            PrepareSQL = StrSQL
        Catch ex As Exception
            ' The new exception carries the original message plus the form's type name and the
            ' failing method name, but not the original exception.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        ' Or evaluates both sides; either condition alone is enough to skip the search.
        If mblnCanFind = False Or CmdFind.Enabled = False Then
            Exit Sub
        End If

        ' The cursor is reset after the Try block, so it returns to normal even when the search
        ' fails, because the error is caught and shown here.
        Me.Cursor = Cursors.AppStarting
        Try
            txtInformation.Text = "FIND"
            _StrMode = "FIND"
            FillflxBRBPList()
            ' The list tab is shown even when no rows came back.
            ssTabMain.SelectedTab = ssTabList
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FillflxBRBPList()
        Try
            Dim objBankReceipt As New BusServices.bsBankReceipt
            Dim ds As New DataSet
            Dim dsBankReceipt As New DataSet

            Dim dblBRBPID As Double
            Dim dtFrom As Date
            Dim strSQL As String
            Dim i As Long

            ' Val reads only a leading number, so "12A" gives 12, and empty or non-numeric text
            ' gives 0.
            dblBRBPID = Val(txtDocumentNumber.Text)
            ' With the date unchecked, 1 January 1899 is used; day-first and month-first readings
            ' of this string give the same date.
            dtFrom = CDate("01/01/1899")
            If DtpDocumentDate.Checked = True Then
                dtFrom = DtpDocumentDate.Value
            End If
            strSQL = ""
            strSQL = PrepareSQL()
            If UCase(gstrAllRecieptsForSearch) = "TRUE" Then
                dsBankReceipt = objBankReceipt.GetBRBPDocument(gStrCompCode, gStrLocCode, gStrLOBYear, dtFrom, dblBRBPID, gstrBankRP, "%", strSQL)
            Else
                dsBankReceipt = objBankReceipt.GetBRBPDocument(gStrCompCode, gStrLocCode, gStrLOBYear, dtFrom, dblBRBPID, gstrBankRP, gstrBC_PC_DD, strSQL)
            End If

            ' Setting Rows to 1 drops all earlier results and keeps only the header row.
            flxBRBPList.Rows = 1
            If Not IsNothing(dsBankReceipt) Then
                ' Only the first table of the returned DataSet is read. If the DataSet is Nothing,
                ' the grid stays empty and no message appears.
                If dsBankReceipt.Tables(0).Rows.Count > 0 Then
                    For i = 0 To dsBankReceipt.Tables(0).Rows.Count - 1
                        flxBRBPList.Rows = flxBRBPList.Rows + 1
                        ' Row is pointed at the newly added last row, so each TextMatrix call
                        ' below writes into that row.
                        flxBRBPList.Row = flxBRBPList.Rows - 1
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 3) = dsBankReceipt.Tables(0).Rows(i).Item("Doc_ID")
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 2) = dsBankReceipt.Tables(0).Rows(i).Item("Doc_Type")
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 4) = dsBankReceipt.Tables(0).Rows(i).Item("Doc_Date")
                        ' Shows User_Doc_No when present, otherwise Doc_No, otherwise an empty
                        ' string.
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 1) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("User_Doc_No")), IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Doc_No")), "", dsBankReceipt.Tables(0).Rows(i).Item("Doc_No")), dsBankReceipt.Tables(0).Rows(i).Item("User_Doc_No"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 5) = dsBankReceipt.Tables(0).Rows(i).Item("Doc_Sub_Type")
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 6) = dsBankReceipt.Tables(0).Rows(i).Item("BookName")
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 8) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Chq_no")), "", dsBankReceipt.Tables(0).Rows(i).Item("Chq_no"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 9) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Chq_Dt")), "", dsBankReceipt.Tables(0).Rows(i).Item("Chq_Dt"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 26) = dsBankReceipt.Tables(0).Rows(i).Item("BC_PD_DD")
                        ' For any other value, columns 23, 10 and 11 stay blank because the row
                        ' was just added.
                        If gstrBankRP = "BR" Then
                            flxBRBPList.TextMatrix(flxBRBPList.Row, 23) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("PayInSlipName")), "", dsBankReceipt.Tables(0).Rows(i).Item("PayInSlipName"))
                            flxBRBPList.TextMatrix(flxBRBPList.Row, 10) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Bank")), "", dsBankReceipt.Tables(0).Rows(i).Item("Bank"))
                            flxBRBPList.TextMatrix(flxBRBPList.Row, 11) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Branch")), "", dsBankReceipt.Tables(0).Rows(i).Item("Branch"))
                        End If
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 7) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("FAVOURING")), "", dsBankReceipt.Tables(0).Rows(i).Item("FAVOURING"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 17) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Remarks")), "", dsBankReceipt.Tables(0).Rows(i).Item("Remarks"))
                        ' Two decimals are shown, so 1234.5 becomes 1234.50, with digit grouping
                        ' taken from regional settings.
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 12) = FormatNumber(dsBankReceipt.Tables(0).Rows(i).Item("Doc_Amt"), 2)
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 22) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("ref_id")), "", dsBankReceipt.Tables(0).Rows(i).Item("ref_id"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 24) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Pay_in_slip_no")), "", dsBankReceipt.Tables(0).Rows(i).Item("Pay_in_slip_no"))
                        flxBRBPList.TextMatrix(flxBRBPList.Row, 25) = IIf(IsDBNull(dsBankReceipt.Tables(0).Rows(i).Item("Pay_in_slip_date")), "", dsBankReceipt.Tables(0).Rows(i).Item("Pay_in_slip_date"))
                    Next
                Else
                    ' The user is told, the grid is cleared and the information box shows the same
                    ' text.
                    MsgBox("No Data Available", MsgBoxStyle.Information, "Message")
                    flxBRBPList.Rows = 1
                    txtInformation.Text = "No Data Available"
                End If
            End If
            dsBankReceipt = Nothing
            objBankReceipt = Nothing


        Catch ex As Exception
            ' The wrapped error goes to CmdFind_Click, which shows it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub


End Class
