Imports SND.Classes.CashComp
Imports MSFLXGRDLib
Imports System.Data.SqlClient
Imports BusServices.WsOrdProcess
Imports BISComboBox
Imports System.Math

Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    Public Sub FillInvoices(ByVal mstrAcc_ID As String, ByVal mintNoPkl As Integer, ByVal mblnPendDC As Boolean, ByVal strLobId As String, ByVal strCustType As String)
        Dim i As Long
        Dim dsPkl As New DataSet()
        Dim ObjPar As New BusServices.WsOrdProcess.OrdProcPar
        Dim ObjUti As New Utilities.Utilities
        Dim ObjMisc As New BusServices.bsMiscelleanous
        Dim strFilePath As String
        Dim strCity_Code As String
        Dim dblAdjAmt As Double
        ' The parameter file path is built from a global folder path. The value read from it is
        ' True only when its text is TRUE in any case, so a missing setting gives False.
        strFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"
        gblnCashDiscCrNote = UCase(ObjMisc.returnParamValue(gStrCompCode, strLobId, gStrLocCode, "gblnCashDiscCrNote", strFilePath, "")) = "TRUE"
        ObjMisc = Nothing
        Try
            ' Setting Rows to 1 drops every data row and keeps only the header. This happens
            ' before the early exits, so an empty or failed search never leaves earlier results
            ' showing.
            FgrInvoice.Rows = 1
            BtnSave.Enabled = False
            CmdInvAdjs.Enabled = False
            CmdInvDtls.Enabled = False
            CmdAttach.Enabled = False
            ' The method returns without querying only when both the account ID is blank and the
            ' count argument is zero. Either one on its own is enough to run the search.
            If (Trim(mstrAcc_ID) = "" And mintNoPkl = 0) Then
                Exit Sub
            End If
            ' ObjPar is passed in so the service can report a failure through ErrorMessage instead
            ' of throwing.
            dsPkl = ObjBsOrdProc.GetInvoices(mstrAcc_ID, mintNoPkl, mblnPendDC, strLobId, strCustType, Me.TranType, gStrLocCode, gStrCompCode, ObjPar, DtpFrom.Value, DtpTo.Value, gstrSubTranType)
            If Trim(ObjPar.ErrorMessage) <> "" Then
                MsgBox(ObjPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                Exit Try
            End If
            If Trim(ObjPar.ErrorMessage) <> "" Then
                MsgBox(ObjPar.ErrorMessage, MsgBoxStyle.Exclamation, "MESSAGE")
                Exit Try
            End If
            If Not dsPkl Is Nothing Then
                ' An empty first table shows a message naming Invoices or STNs according to
                ' TranType, then leaves the grid with only its header.
                If dsPkl.Tables(0).Rows.Count <= 0 Then
                    MsgBox("No " & IIf(Me.TranType = "INV", "Invoices", "STNs") & " available to Display.", MsgBoxStyle.Information, "MESSAGE")
                    Exit Sub
                End If
                If dsPkl.Tables(0).Rows.Count > 0 Then
                    ' The grid starts with one blank data row. Each pass writes to the last row
                    ' (Rows - 1) and then appends another. For example, three records take Rows
                    ' from 2 up to 5, and the trim after the loop brings it back to 4: the header
                    ' plus three rows.
                    FgrInvoice.Rows = 2
                    BtnSave.Enabled = True
                    CmdInvAdjs.Enabled = False
                    CmdInvDtls.Enabled = True
                    CmdAttach.Enabled = False
                    Dim objRow As DataRow
                    For i = 0 To dsPkl.Tables(0).Rows.Count - 1
                        objRow = dsPkl.Tables(0).Rows(i)
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 0) = objRow("doc_id")
                        ' When the company code equals this literal, the displayed document number
                        ' is built from parts of the location code and of characters 9 to 12 of
                        ' DOC_ID. Otherwise USER_DOC_NO is shown unchanged.
                        If gStrCompCode = "GLEN" Then
                            strCity_Code = Mid(objRow("DOC_ID"), 9, 4)
                            ' Example: location "L1AB", city part "XYG0" and doc_no "55". The
                            ' third character is "G", so the value becomes "L" & "0" & "AB" & "55"
                            ' = "L0AB55". The else branch would instead use "G0" as the middle
                            ' part.
                            If gStrCompCode = "GLEN" And (Mid(strCity_Code, 3, 1) = "G" Or Mid(strCity_Code, 4, 1) = "0") Then
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 1) = Trim(objRow("USER_DOC_NO"))
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 1) = Mid(gStrLocCode, 1, 1) & Mid(strCity_Code, 4, 1) & Mid(gStrLocCode, 3, 2) & Trim(objRow("doc_no"))
                            Else
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 1) = Mid(gStrLocCode, 1, 1) & Mid(strCity_Code, 3, 2) & Mid(gStrLocCode, 3, 2) & Trim(objRow("doc_no"))
                            End If
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 1) = Trim(objRow("USER_DOC_NO"))
                        End If
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 2) = ObjUti.DateInUIFormat(objRow("doc_date"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 3) = Trim(objRow("acc_id"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 4) = Trim(objRow("acc_name"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 5) = Trim(objRow("acc_code"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 8) = Trim(objRow("orderno")) '//populating order id
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 9) = Trim(objRow("orderid"))
                        ' Val turns a non-numeric package count into 0. The same count is also
                        ' copied into column 39.
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 12) = Val(Trim(objRow("packages")))
                        'To Automatically populate No. of Pkg. under show Invoices
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 39) = Val(Trim(objRow("packages")))
                        '(start) for zonal transfer
                        If IsDBNull(objRow("transporter_name")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 13) = ""
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 13) = objRow("transporter_name")
                        End If
                        Dim strTranId As String
                        ' The spaces are removed from the transporter ID before its length is
                        ' measured. For "12 3" the stripped text is "123" and the count passed to
                        ' Replicate is 3. The same value is written to both columns 14 and 15.
                        strTranId = IIf(IsDBNull(objRow("transporter_id")), "", objRow("transporter_id"))
                        If Trim(strTranId) <> "" Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 14) = Replicate(6 - Len(Replace(strTranId, " ", "")), "0", Replace(strTranId, " ", ""), "left")
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 15) = Replicate(6 - Len(Replace(strTranId, " ", "")), "0", Replace(strTranId, " ", ""), "left")
                        End If
                        '(end)
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 24) = IIf(IsDBNull(objRow("bank_name")), "", objRow("bank_name"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 25) = IIf(IsDBNull(objRow("bank_branch")), "", objRow("bank_branch"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 23) = IIf(IsDBNull(objRow("bank_ac")), "", objRow("bank_ac"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 6) = IIf(IsDBNull(objRow("inv_amt")), "", IIf(IsDBNull(objRow("inv_amt")), "aa", Format(objRow("inv_amt"), "#0.00")))  'GRVAL1
                        ' Invoices whose sub-type has no "G" get the discount and tax columns.
                        ' Invoices with "G" and STNs get road permit and vehicle number instead.
                        ' Any other TranType gets neither set.
                        If Me.TranType = "INV" And Not gstrSubTranType.Contains("G") Then
                            If gblnCashDiscCrNote Then
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 19) = Format(IIf(IsDBNull(objRow("cash_disc")), "0", objRow("cash_disc")), "0")
                                ' Column 40 holds the invoice amount less the cash discount. For
                                ' example, inv_amt 1000 and cash_disc 20 give "980".
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40) = Format(Val(objRow("inv_amt") - IIf(IsDBNull(objRow("cash_disc")), 0, objRow("cash_disc"))), "")
                                If IsDBNull(objRow("cash_discPer")) Then
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 18) = "0" '--cash disc
                                Else
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 18) = Format(objRow("cash_discPer"), "#0.00")
                                End If
                            Else
                                ' In this mode the net amount also includes ADJ_AMT. For example,
                                ' inv_amt 1000, cashdisc 20 and ADJ_AMT 5 give 980, which is read
                                ' back from the grid into dblAdjAmt and then written as "985".
                                FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 19) = Format(IIf(IsDBNull(objRow("cashdisc")), "0", objRow("cashdisc")), "0")
                                If IsDBNull(objRow("cashdisc")) Then
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40) = Format(Val(objRow("inv_amt")), "")
                                Else
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40) = Format(Val(objRow("inv_amt") - objRow("cashdisc")), "")
                                End If
                                dblAdjAmt = FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40)
                                If IsDBNull(objRow("ADJ_AMT")) Then
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40) = Format(dblAdjAmt, "")
                                Else
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 40) = Format(Val(dblAdjAmt) + Val(objRow("ADJ_AMT")), "")
                                End If
                                If IsDBNull(objRow("cashdiscPer")) Then
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 18) = "0" '--cash disc
                                Else
                                    FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 18) = Format(objRow("cashdiscPer"), "#0.00")
                                End If
                            End If

                            ' Column 20 starts equal to the cash discount in column 19, and column
                            ' 33 starts equal to the tax discount in column 32.
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 20) = FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 19)
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 32) = Format(IIf(IsDBNull(objRow("TaxDisc")), "0", objRow("TaxDisc")), "0")
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 33) = FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 32)
                        ElseIf (Me.TranType = "INV" And gstrSubTranType.Contains("G")) Or Me.TranType = "STN" Then

                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 21) = IIf(IsDBNull(objRow("roadpermit")), "", objRow("roadpermit"))
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 22) = IIf(IsDBNull(objRow("VehicleNo")), "", objRow("VehicleNo"))

                            ' Transfer-style rows always get a cash discount percent of "0.0".
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 18) = "0.0" '--cash disc
                        End If
                        ' The "0" format rounds freight to a whole number, so 125.6 is shown as
                        ' "126". Column 17 starts with the same value.
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 16) = Format(IIf(IsDBNull(objRow("freight")), "0", objRow("freight")), "0")
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 17) = FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 16)
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 28) = IIf(IsDBNull(objRow("remarks")), "", objRow("remarks"))

                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 26) = IIf(IsDBNull(objRow("insurance_covered")), "", objRow("insurance_covered"))
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 27) = IIf(IsDBNull(objRow("insurance_text")), "", objRow("insurance_text"))
                        ' Columns 10 and 11 hold the lorry receipt number and date that
                        ' ValidateTran checks.
                        FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 10) = IIf(IsDBNull(objRow("lr_no")), "", objRow("lr_no"))

                        If IsDBNull(objRow("lr_dt")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 11) = ""
                        Else
                            '-------Added on 29-9-2010 to change the Lr Date Format
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 11) = ObjUti.DateInUIFormat(objRow("lr_dt"))
                            '--------------ends---------------------
                        End If

                        ' The product value is shown with two decimals, and a null value leaves
                        ' the cell blank.
                        If IsDBNull(objRow("ProductValue")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 37) = ""
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 37) = IIf(IsDBNull(objRow("ProductValue")), "", IIf(IsDBNull(objRow("ProductValue")), "aa", Format(objRow("ProductValue"), "#0.00")))  'GRVAL1
                        End If

                        If IsDBNull(objRow("due_date")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 7) = ""
                        Else
                            '-------Added on 29-9-2010 to change the Due Date Format
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 7) = ObjUti.DateInUIFormat(objRow("due_date"))
                            '--------------ends---------------------
                        End If

                        ' The cheque/DD value and the issue and dispatch dates are copied as
                        ' stored, without DateInUIFormat. Only a null value is replaced by a
                        ' blank.
                        If IsDBNull(objRow("CQ_DD")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 38) = ""
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 38) = objRow("CQ_DD")
                        End If

                        If IsDBNull(objRow("ISSUE_DATE")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 35) = ""
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 35) = objRow("ISSUE_DATE")
                        End If

                        If IsDBNull(objRow("DISPATCH_DATE")) Then
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 36) = ""
                        Else
                            FgrInvoice.TextMatrix(FgrInvoice.Rows - 1, 36) = objRow("DISPATCH_DATE")
                        End If


                        FgrInvoice.Rows = FgrInvoice.Rows + 1


                    Next
                    ' This removes the blank row appended by the last pass, so the grid ends with
                    ' exactly one row per record.
                    FgrInvoice.Rows = FgrInvoice.Rows - 1
                    ' Bank details for the account are looked up once, after every row is filled.
                    IsBankDtlAvailable = FillBankDtls(gStrLocCode, gStrCompCode, mstrAcc_ID)

                Else
                    BtnSave.Enabled = False
                    CmdInvAdjs.Enabled = False
                    CmdInvDtls.Enabled = False
                    CmdAttach.Enabled = False

                End If
            End If
        Catch ex As Exception
            ' Any failure reaches the caller as a single ApplicationException. Its text joins the
            ' original message, this form's type name and the name of the method that failed.
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        Finally
            ObjUti = Nothing
            dsPkl = Nothing
            ObjPar = Nothing
        End Try

    End Sub
    Public Function IsTransactionOn() As Boolean
        Dim Objparam As New BusServices.WsOrdProcess.OrdProcPar
        Try
            ' The answer comes entirely from the business service. A fresh parameter object is
            ' passed on each call.
            IsTransactionOn = ObjBsOrdProc.IsTransactionOn(Objparam)
            Objparam = Nothing
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Checks the grid's current row only. It returns True only when both the LR number (column 10)
    ''' and the LR date (column 11) are non-empty, so a row with "LR123" but no date gives False.
    ''' </summary>
    Public Function ValidateTran() As Boolean
        With Me.FgrInvoice
            If .TextMatrix(.Row, 10) <> "" And .TextMatrix(.Row, 11) <> "" Then
                Return True
            Else
                Return False
            End If
        End With


    End Function

End Class
