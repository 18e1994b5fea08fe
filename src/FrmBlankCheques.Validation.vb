Option Strict Off
Option Explicit On

Imports BusServices
Imports CALDEMEX.ModGlobal

Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

    ' Variable Declration Part
    ' ##
    ' ## SNOUGHTY PART WHICH DECIDE WHETHR WE WANT TO SAVE DATA OR NOT
    ' ##
    Private Function ValidateForm() As Boolean
        ' Decides whether the form may be saved and returns True only when every check passes.
        ' Each failure shows a message, moves focus to the matching input if it is visible, and
        ' leaves through Exit Function while the result is still False. Any exception is reported
        ' in txtInformation and rethrown.
        Try
            ' We make this False as common case, when it is TRUE only then we 
            ' come to know that no error had taken place
            ValidateForm = False
            Dim i As Integer
            Dim Count As Integer
            ' Customer Name is not Empty
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                ' A blank col1 and no selection both give the same missing-customer message, so
                ' either case stops the save.
                If cmbAccountName.SelectedItem IsNot Nothing Then
                    If Trim(cmbAccountName.SelectedItem.col1) = "" Then
                        MsgBox("Customer Name is missing", MsgBoxStyle.Information, "Message")
                        cmbAccountName.Focus()
                        Exit Function
                    End If
                Else
                    MsgBox("Customer Name is missing", MsgBoxStyle.Information, "Message")
                    cmbAccountName.Focus()
                    Exit Function
                End If
                ' The pay-in slip is required only for a new entry. An UPDATE save can therefore
                ' keep whatever slip the rows already carry.
                If _StrMode = "ADD" Then
                    If cmbPayinslip.SelectedItem IsNot Nothing Then
                        If Trim(cmbPayinslip.SelectedItem.col1) = "" Then
                            MsgBox("PayIn Slip is missing", MsgBoxStyle.Information, "Message")
                            cmbPayinslip.Focus()
                            Exit Function
                        End If
                    Else
                        MsgBox("PayIn Slip is missing", MsgBoxStyle.Information, "Message")
                        cmbPayinslip.Focus()
                        Exit Function
                    End If
                End If
                'Display Countermessage(Entire Grid(So many rows blank),Saving not possible)
                Count = 0
                ' First pass: counts rows that are complete for the current strChequeType. If the
                ' type is not "B", "P" or "T", nothing is counted and the save is refused below.
                For i = 1 To flxChequeDetails.Rows - 1
                    If strChequeType = "B" Then
                        ' A "B" row counts once the cheque number, bank and branch are filled.
                        ' Date and amount are not needed.
                        If (Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 5)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 6)) <> "") Then
                            Count = Count + 1
                        End If
                    ElseIf strChequeType = "P" Then
                        ' A "P" row also needs a cheque date and an amount greater than zero. Val
                        ' reads only the leading number, so "abc" gives 0 and "1,500" gives 1.
                        If (Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 5)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 6)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 3)) <> "") And (Val(flxChequeDetails.get_TextMatrix(i, 7)) > 0) Then
                            Count = Count + 1
                        End If
                    ElseIf strChequeType = "T" Then
                        ' A "T" row additionally needs the expected date in column 4.
                        If (Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 5)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 6)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 3)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 4)) <> "") And (Val(flxChequeDetails.get_TextMatrix(i, 7)) > 0) Then
                            Count = Count + 1
                        End If
                    End If
                Next
                ' With no complete row, saving is refused even if some rows are partly filled.
                If Count = 0 Then
                    MsgBox("Cheque Details Not Available.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                ' Second pass: checks format and dates only on rows that pass the same
                ' completeness test as the first pass. Incomplete rows are skipped silently rather
                ' than reported.
                If flxChequeDetails.Rows > 1 Then
                    For i = 1 To flxChequeDetails.Rows - 1
                        If strChequeType = "B" Then
                            ' Only rows with cheque number, bank and branch filled reach the
                            ' number-format checks for type "B".
                            If (Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 5)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 6)) <> "") Then
                                If Trim(flxChequeDetails.get_TextMatrix(i, 2)) = "" Then
                                    MsgBox("Cheque No is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                    Exit Function
                                ElseIf Trim(flxChequeDetails.get_TextMatrix(i, 5)) = "" Then
                                    MsgBox("BankName is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                    If txtBankName.Visible Then txtBankName.Focus()
                                    Exit Function
                                ElseIf Trim(flxChequeDetails.get_TextMatrix(i, 6)) = "" Then
                                    MsgBox("BranchName is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                    If txtBranchName.Visible Then txtBranchName.Focus()
                                    Exit Function
                                Else
                                    If CStr(gstrChequeNoLength) <> "" Then
                                        ' No fixed length is configured, so only the 10-character
                                        ' maximum applies. For example, "12345678901", with 11
                                        ' characters, fails.
                                        If Val(gstrChequeNoLength) = 0 Then
                                            If Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "" Then
                                                If Len(Trim(flxChequeDetails.get_TextMatrix(i, 2))) > 10 Then
                                                    MsgBox("Cheque No should be Max of Length 10 in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If
                                            Else
                                                MsgBox("Cheque No is missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                If txtChqNo.Visible Then txtChqNo.Focus()
                                                Exit Function
                                            End If
                                        Else
                                            ' InStr returns a position, and Or combines the
                                            ' positions. The test is true if R, T, G or S appears
                                            ' anywhere in the number. Such a number must then
                                            ' begin with "RTGS", and its length is not checked.
                                            ' "RTGS1234" passes, while "12T45" and "TRGS1" fail.
                                            If InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "R") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "T") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "G") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "S") Then
                                                If Mid(Trim(flxChequeDetails.get_TextMatrix(i, 2)), 1, 4) <> "RTGS" Then
                                                    MsgBox("Enter Proper Cheque No. ", MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If
                                            Else
                                                If Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "" Then
                                                    ' Numbers with none of those letters must match the
                                                    ' configured length exactly. Both longer and shorter
                                                    ' values fail.
                                                    If Len(Trim(flxChequeDetails.get_TextMatrix(i, 2))) <> Val(gstrChequeNoLength) Then
                                                        MsgBox("Cheque No should be of Length " & gstrChequeNoLength & " in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                        If txtChqNo.Visible Then txtChqNo.Focus()
                                                        Exit Function
                                                    End If
                                                Else
                                                    MsgBox("Cheque No is missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf strChequeType = "P" Or strChequeType = "T" Then
                            ' "P" and "T" rows share this test. It does not require column 4, so a
                            ' "T" row with no expected date still gets here and is caught by the
                            ' expected-date check further down.
                            If (Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 5)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 6)) <> "") And (Trim(flxChequeDetails.get_TextMatrix(i, 3)) <> "") And (Val(flxChequeDetails.get_TextMatrix(i, 7)) > 0) Then
                                If Trim(flxChequeDetails.get_TextMatrix(i, 2)) = "" Then
                                    MsgBox("Cheque No is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                    Exit Function
                                ElseIf Trim(flxChequeDetails.get_TextMatrix(i, 3)) = "" Then
                                    MsgBox("Cheque Date is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                    If DtpChequeDate.Visible Then DtpChequeDate.Focus()
                                    Exit Function
                                Else
                                    ' The date floor is skipped in UPDATE mode, so saved rows
                                    ' whose cheque date is now earlier than gStrLoginDate can be
                                    ' saved again. CDate runs without an IsDate guard here. Text
                                    ' that cannot be read as a date throws and ends in the Catch
                                    ' block instead of a message.
                                    If _StrMode <> "UPDATE" Then
                                        If CDate(Trim(flxChequeDetails.get_TextMatrix(i, 3))) < gStrLoginDate Then
                                            MsgBox("Cheque Date cannot be Less than Login Date in Row: " & i & ".", MsgBoxStyle.Critical, "Message")
                                            If DtpChequeDate.Visible Then DtpChequeDate.Focus()
                                            Exit Function
                                        End If
                                    End If
                                    If Trim(flxChequeDetails.get_TextMatrix(i, 5)) = "" Then
                                        MsgBox("BankName is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                        If txtBankName.Visible Then txtBankName.Focus()
                                        Exit Function
                                    ElseIf Trim(flxChequeDetails.get_TextMatrix(i, 6)) = "" Then
                                        MsgBox("BranchName is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                        If txtBranchName.Visible Then txtBranchName.Focus()
                                        Exit Function
                                    ElseIf Val(flxChequeDetails.get_TextMatrix(i, 7)) = 0 Then
                                        MsgBox("Cheque Amount is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                        If txtChequeAmount.Visible Then txtChequeAmount.Focus()
                                        Exit Function
                                    Else
                                        ' Same length rules as the "B" branch: zero allows up to
                                        ' 10 characters, and otherwise RTGS-style numbers are
                                        ' checked only for their prefix.
                                        If Val(gstrChequeNoLength) = 0 Then
                                            If Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "" Then
                                                If Len(Trim(flxChequeDetails.get_TextMatrix(i, 2))) > 10 Then
                                                    MsgBox("Cheque No should be Max of Length 10 in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If
                                            Else
                                                MsgBox("Cheque No is missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                If txtChqNo.Visible Then txtChqNo.Focus()
                                                Exit Function
                                            End If
                                        Else
                                            ' Any R, T, G or S in the number requires the "RTGS"
                                            ' prefix. Otherwise the exact configured length
                                            ' applies.
                                            If InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "R") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "T") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "G") Or InStr(1, Trim(flxChequeDetails.get_TextMatrix(i, 2)), "S") Then

                                                If Mid(Trim(flxChequeDetails.get_TextMatrix(i, 2)), 1, 4) <> "RTGS" Then
                                                    MsgBox("Enter Proper Cheque No. ", MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If
                                            Else
                                                If Trim(flxChequeDetails.get_TextMatrix(i, 2)) <> "" Then
                                                    If Len(Trim(flxChequeDetails.get_TextMatrix(i, 2))) <> Val(gstrChequeNoLength) Then
                                                        MsgBox("Cheque No should be of Length " & gstrChequeNoLength & " in the Row: " & i, MsgBoxStyle.Information, "Messgae")
                                                        If txtChqNo.Visible Then txtChqNo.Focus()
                                                        Exit Function
                                                    End If
                                                Else
                                                    MsgBox("Cheque No is missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                                    If txtChqNo.Visible Then txtChqNo.Focus()
                                                    Exit Function
                                                End If

                                            End If
                                        End If
                                    End If
                                    ' Repeats the cheque-date floor with an IsDate guard. A row
                                    ' reaching this point has already passed the unguarded check
                                    ' above when not in UPDATE mode.
                                    If _StrMode <> "UPDATE" Then
                                        If Trim(flxChequeDetails.get_TextMatrix(i, 3)) <> "" Then
                                            If IsDate(Trim(flxChequeDetails.get_TextMatrix(i, 3))) = True Then
                                                If CDate(Trim(flxChequeDetails.get_TextMatrix(i, 3))) < gStrLoginDate Then
                                                    MsgBox("ChequeDate can not be less than Logindate in row" & i, MsgBoxStyle.Information, "Message")
                                                    If DtpChequeDate.Visible Then DtpChequeDate.Focus()
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' Type "T" rows also need a division and an expected date.
                                    If strChequeType = "T" Then
                                        ' A blank column 0 or a blank column 1 gives the same
                                        ' division message.
                                        If Trim(flxChequeDetails.get_TextMatrix(i, 1)) = "" Or Trim(flxChequeDetails.get_TextMatrix(i, 0)) = "" Then
                                            MsgBox("Division is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                            If cmbLob.Visible Then cmbLob.Focus()
                                            Exit Function
                                        ElseIf Trim(flxChequeDetails.get_TextMatrix(i, 4)) = "" Then
                                            MsgBox("Expected Date is Missing in the Row: " & i, MsgBoxStyle.Information, "Message")
                                            If DtpExpDate.Visible Then DtpExpDate.Focus()
                                            Exit Function
                                        ElseIf CDate(Trim(flxChequeDetails.get_TextMatrix(i, 4))) < gStrLoginDate Then
                                            MsgBox("Expected Date cannot be Less than Login Date in Row: " & i & ".", MsgBoxStyle.Critical, "Message")
                                            If DtpExpDate.Visible Then DtpExpDate.Focus()
                                            Exit Function
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' Reached only when every check passed, or when the mode is neither ADD nor UPDATE, in
            ' which case no check runs at all.
            ValidateForm = True
            Exit Function
        Catch ex As Exception
            ' Shows the error text on the form before rethrowing, so the user sees it even if the
            ' caller handles the exception quietly.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            ' The rethrown message adds the form's type name and the failing method's name after a
            ' line break. The original exception is not attached as the inner exception.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' Adds an empty "BlankCheques" table to the DataSet the caller passes in. The caller's own
    ''' DataSet therefore holds the layout for the cheque rows.
    ''' </summary>
    Public Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet

        Try

            ' DataSet.Tables.Add throws if the DataSet already has a table with this name. Calling
            ' this twice on the same DataSet therefore ends in the Catch block.
            Dim tb As DataTable

            ' Create DataTable Object
            tb = gridDS.Tables.Add("BlankCheques")

            ' Add Columns to DataTable

            Dim objColumn As DataColumn

            ' Every text column defaults to "", so a new row starts with empty strings rather than
            ' DBNull values.
            objColumn = tb.Columns.Add("CHQNO", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("BANKNAME", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("ChequeDate", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("BRANCHNAME", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("ACCOUNTNO", GetType(System.String))
            objColumn.DefaultValue = ""

            ' The amount is the only numeric column. It defaults to 0, so a new row reads as zero
            ' until an amount is set.
            objColumn = tb.Columns.Add("CHEQUEAMOUNT", GetType(System.Double))
            objColumn.DefaultValue = 0

            objColumn = tb.Columns.Add("DOCID", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("ISUSED", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("PayInslip", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("PayInslipId", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("Remarks", GetType(System.String))
            objColumn.DefaultValue = ""

            objColumn = tb.Columns.Add("Active", GetType(System.String))
            objColumn.DefaultValue = ""

            ' The expected date and ChequeDate are stored as text, like the grid cells they are
            ' validated from.
            objColumn = tb.Columns.Add("ExpDate", GetType(System.String))
            objColumn.DefaultValue = ""

            ' LOB_ID is the last column added, so the table has 14 columns in the order shown.
            objColumn = tb.Columns.Add("LOB_ID", GetType(System.String))
            objColumn.DefaultValue = ""


        Catch ex As Exception
            ' Same reporting as in ValidateForm: the text appears on the form, then an
            ' ApplicationException naming this form and method is thrown.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function

#Region "Properties"

#End Region

End Class ' end of FrmBlankCheques class
