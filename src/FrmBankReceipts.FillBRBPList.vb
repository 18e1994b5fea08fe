Option Strict Off
Option Explicit On

Imports BusServices.clsAccountControl
Imports BusServices.clsUserLocationControl
Imports BusServices.clsBRBPControl
Imports BusServices.ValueList
Imports ModBRBPReceipts.modFunctions
Imports BusServices
Imports BusServices.LOBControl
Imports System.Drawing.Color
Imports BusServices.PC_DD_MasterControl
Imports BusServices.clsBankMasterControl
Imports Utilities
Imports BusServices.ComFunctions

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

    Private Sub FillflxBRBPList()

        Try
            Dim dsBRBPList As DataSet
            Dim dsBRBPList_DATA As DataSet
            Dim clsBRBP As bsBankReceipt
            Dim dtmDocFromDt As Date
            Dim lngCtr As Long
            Dim strSQL As String
            Dim dblDocNo As Double

            clsBRBP = New bsBankReceipt
            dsBRBPList = New DataSet
            dsBRBPList_DATA = New DataSet

            ' Val gives 0 for empty text and stops at the first non-numeric character, so "12A"
            ' searches for 12.
            dblDocNo = Val(txtDocumentNumber.Text)
            ' This is the fallback date used when the picker is unchecked. It reads as the same
            ' day whether the literal is parsed month-first or day-first.
            dtmDocFromDt = "01/01/1899"


            If DtpDocumentDate.Checked = True Then
                dtmDocFromDt = DtpDocumentDate.Value
            End If
            strSQL = ""

            strSQL = PrepareSQL()

            If UCase(gstrAllRecieptsForSearch) = "TRUE" Then

                dsBRBPList_DATA = clsBRBP.GetBRBPDocument(gStrCompCode, gStrLocCode, gStrLOBYear, dtmDocFromDt, dblDocNo, gstrBankRP, "%", strSQL)

            Else
                dsBRBPList_DATA = clsBRBP.GetBRBPDocument(gStrCompCode, gStrLocCode, gStrLOBYear, dtmDocFromDt, dblDocNo, gstrBankRP, gstrBC_PC_DD, strSQL)

            End If

            ' Keeps only the header row, so results from an earlier search are discarded before
            ' the refill.
            flxBRBPList.Rows = 1

            If Not IsNothing(dsBRBPList_DATA) Then
                If dsBRBPList_DATA.Tables(0).Rows.Count > 0 Then
                    For lngCtr = 0 To dsBRBPList_DATA.Tables(0).Rows.Count - 1

                        ' Each data row grows the grid by one and becomes the current row, so the
                        ' set_TextMatrix calls below write into that new row.
                        flxBRBPList.Rows = flxBRBPList.Rows + 1
                        flxBRBPList.Row = flxBRBPList.Rows - 1

                        ' Column positions are fixed per field. Columns 13 to 16 and 18 to 21 are
                        ' not written by this method.
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 3, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Doc_ID"))

                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 2, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Doc_Type"))
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 4, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Doc_Date"))

                        ' ''Need to see documents without Doc_No but User_Doc_No in grid
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 1, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr)("User_Doc_No")), IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr)("Doc_No")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr)("Doc_No")), dsBRBPList_DATA.Tables(0).Rows(lngCtr)("User_Doc_No")))


                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 5, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Doc_Sub_Type"))
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 6, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("BookName"))
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 8, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Chq_no")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Chq_no")))
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 9, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Chq_Dt")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Chq_Dt")))
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 26, dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("BC_PD_DD"))
                        ' For any other mode, columns 10, 11 and 23 stay empty because the row was
                        ' just added.
                        If gstrBankRP = "BR" Then 'BankReceipts
                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 23, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("PayInSlipName")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("PayInSlipName")))

                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 10, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Bank")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Bank")))
                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 11, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Branch")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Branch")))
                        End If
                        ' Column 7 holds the FAVOURING name unless the city-wise customer setting
                        ' is on, in which case it holds ACC_NAME_CITY.
                        If Not gblnCustomerCitywise Then
                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 7, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("FAVOURING")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("FAVOURING")))
                        Else
                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 7, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("ACC_NAME_CITY")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("ACC_NAME_CITY")))
                        End If
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 17, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Remarks")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Remarks")))
                        ' Shows two decimals with grouping from the current culture, for example
                        ' 1500 becomes "1,500.00" under an English culture.
                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 12, FormatNumber(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Doc_Amt"), 2))

                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 22, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("ref_id")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("ref_id")))


                        ' A null slip number leaves column 24 empty.
                        If IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")) Then
                            flxBRBPList.set_TextMatrix(flxBRBPList.Row, 24, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")))
                        Else
                            ' A slip number of 0 shows "<New>" when auto-generation is "TRUE" and
                            ' "0" otherwise. A non-zero number always shows as stored.
                            If UCase(gstrPayinSlipNoAutoGenerated) = "TRUE" And (Val(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")) = 0) Then
                                flxBRBPList.set_TextMatrix(flxBRBPList.Row, 24, "<New>")
                            Else
                                flxBRBPList.set_TextMatrix(flxBRBPList.Row, 24, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_no")))
                            End If
                        End If

                        flxBRBPList.set_TextMatrix(flxBRBPList.Row, 25, IIf(IsDBNull(dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_date")), "", dsBRBPList_DATA.Tables(0).Rows(lngCtr).Item("Pay_in_slip_date")))


                    Next
                Else
                    ' An empty result warns the user, resets the grid to its header row and puts
                    ' the same text in txtInformation.
                    MsgBox("No Data Available", MsgBoxStyle.Information, "Message")
                    flxBRBPList.Rows = 1
                    txtInformation.Text = "No Data Available"
                End If
            End If

            dsBRBPList_DATA = Nothing
            clsBRBP = Nothing

        Catch ex As Exception
            ' Rethrows with the message, the form's type name and the failing method name. The
            ' original exception is not attached as the inner exception.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class
