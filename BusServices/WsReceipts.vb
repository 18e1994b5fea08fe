' Serves the receipts form for invoices whose settling cheque bounced. It supplies the lookup
' lists, finds an invoice together with its bounced receipt, saves and changes a receipt, and
' lists the saved ones. BounceInvDetails supplies the INV_ID and BOUNCE_DOC_ID pair that
' InsertBounceInv stores, and UpdateBounceInv later finds a receipt by that same pair. Every
' method wraps its work in the same Try and rethrows any failure as an ApplicationException that
' carries only the original message, so callers need to catch just that one type.
Namespace WsReceipts

    ''' <summary>
    ''' Receipts against the invoices a bounced cheque had settled (FrmReceipts, SndBounceInv): the
    ''' invoice (SndDocument IN) and the bounced bank receipt (STATUS C) are linked by the
    ''' reversed adjustment (SndArap) that the bounce left.
    ''' </summary>
    Partial Public Class WsReceipts

        ''' <summary>
        ''' Shared start of the invoice-to-bounce query. An invoice is the DR side of an adjustment
        ''' marked REVERSED 'Y', and the CR side of that adjustment is the STATUS 'C' document whose
        ''' pay-in slip row gives the cheque details. Callers append their own WHERE clause, which
        ''' is why the string ends with a space. An invoice that bounced twice yields one row per
        ''' bounce.
        ''' </summary>
        Friend Const BOUNCE_SQL As String = "SELECT SndDocument.DOC_ID AS INV_ID, SndDocument.ACC_ID, SndDocument.DOC_AMT AS INV_AMT, bd.DOC_ID AS BOUNCE_DOC_ID, " & _
            "SndPayInSlipData.CHQ_NO, SndPayInSlipData.CHQ_DT, SndPayInSlipData.CHQ_AMT FROM SndDocument " & _
            "JOIN SndArap a ON a.DR_ID = SndDocument.DOC_ID AND a.REVERSED = 'Y' JOIN SndDocument bd ON bd.DOC_ID = a.CR_ID AND bd.STATUS = 'C' " & _
            "JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = bd.DOC_ID "

        ''' <summary>The locations (table Location: LOC_ID, LOC_NAME).</summary>
        Public Function FillLocation(ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("Location", "SELECT LOC_ID, LOC_NAME FROM SndHoLocation ORDER BY LOC_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The teams (table Division: LOB_ID, LOB_NAME).</summary>
        Public Function FillDivision(ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("Division", "SELECT LOB_ID, LOB_NAME FROM SndHoLob ORDER BY LOB_NAME")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The customers of the location (table Customer: ACC_ID, ACC_CODE, ACC_NAME).</summary>
        Public Function FillCustomer(ByVal strLocId As String) As DataSet
            Try
                ' IFNULL(LOC_ID, '') IN ('', ?) keeps customers with no location in every
                ' location's list. strLocId & "" turns Nothing into "", which then lists only
                ' those customers. IFNULL(ACC_CODE, ACC_ID) shows the id wherever a code is
                ' missing.
                Return Db.GetDataSet("Customer", "SELECT ACC_ID, IFNULL(ACC_CODE, ACC_ID) AS ACC_CODE, ACC_NAME FROM SndAccounts WHERE ACC_TYPE = 'D' AND IFNULL(LOC_ID, '') IN ('', ?) ORDER BY ACC_NAME", strLocId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The receipts already entered for the invoice number and date at the location.</summary>
        Public Function CheckExits(ByVal strInvNo As String, ByVal dtInvDate As Date, ByVal strLocId As String) As DataSet
            Try
                ' Matches on the trimmed invoice number, on the calendar day through date() so
                ' that time parts are ignored, and on the location. A non-empty table means a
                ' receipt was already entered, and its REF_NO values tell which one.
                Return Db.GetDataSet("Exists", "SELECT b.REF_NO FROM SndBounceInv b JOIN SndDocument d ON d.DOC_ID = b.INV_ID WHERE d.USER_DOC_NO = ? AND date(d.DOC_DATE) = date(?) AND d.LOC_ID = ?", _
                    Trim(strInvNo), dtInvDate, strLocId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The invoice and the bounced cheque that had settled it (table BounceInvDetails: ACC_ID, INV_AMT, INV_ID, BOUNCE_DOC_ID, CHQ_NO, CHQ_DT, CHQ_AMT).</summary>
        Public Function BounceInvDetails(ByVal strLocId As String, ByVal strLobId As String, ByVal strInvNo As String, ByVal dtInvDate As Date) As DataSet
            Try
                ' An empty or blank team becomes '%', which with IFNULL(LOB_ID, '') matches every
                ' invoice, including those with no team. For example, strLobId " " trims to "" and
                ' gives '%'. The newest bounce comes first, so row 0 is the latest one.
                Return Db.GetDataSet("BounceInvDetails", BOUNCE_SQL & "WHERE SndDocument.DOC_TYPE = 'IN' AND SndDocument.LOC_ID = ? AND IFNULL(SndDocument.LOB_ID, '') LIKE ? " & _
                    "AND SndDocument.USER_DOC_NO = ? AND date(SndDocument.DOC_DATE) = date(?) ORDER BY bd.DOC_DATE DESC", strLocId & "", IIf(Trim(strLobId & "") = "", "%", strLobId), Trim(strInvNo), dtInvDate)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the receipt of a bounced cheque's invoice; the message to show.</summary>
        Public Function InsertBounceInv(ByVal strInvId As String, ByVal strBounceDocId As String, ByVal strRefNo As String, ByVal dtRefDate As Date, ByVal strChqNo As String, _
                                        ByVal dtChqDate As Date, ByVal dblChqAmt As Double, ByVal dblBounceChrg As Double, ByVal dblIntChrg As Double, ByVal dblCashDisc As Double, ByVal strUserId As String) As String
            Try
                ' Returns a message instead of throwing, so the form can show it when no invoice
                ' has been picked through Details yet.
                If Trim(strInvId & "") = "" Then Return "Select the invoice first (Details)."
                Dim strNo As String
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        Dim strLoc As String = CStr(Db.Scalar(cn, "SELECT LOC_ID FROM SndDocument WHERE DOC_ID = ?", strInvId) & "")
                        ' Receipt numbers run per location. The CAST makes MAX numeric, so stored
                        ' values "9" and "12" give 13, where a text comparison would give 10. A
                        ' location with no receipts yet gets 1.
                        strNo = CStr(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(REF_NO AS INTEGER)), 0) + 1 FROM SndBounceInv WHERE LOC_ID = ?", strLoc))
                        ' INSERT ... SELECT copies COM_ID and LOC_ID from the invoice itself, so
                        ' the stored location is the same one the number was counted in. The
                        ' cheque and reference dates are cut to the day with .Date, while
                        ' CREATED_DATE keeps the time from Now.
                        Db.Execute(cn, "INSERT INTO SndBounceInv (REF_NO, REF_DATE, INV_ID, BOUNCE_DOC_ID, COM_ID, LOC_ID, CHQ_NO, CHQ_DATE, CHQ_AMT, BOUNCE_CHRG, INTEREST_CHRG, CASH_DISC, CREATED_BY, CREATED_DATE) " & _
                            "SELECT ?, ?, DOC_ID, ?, COM_ID, LOC_ID, ?, ?, ?, ?, ?, ?, ?, ? FROM SndDocument WHERE DOC_ID = ?", strNo, dtRefDate.Date, strBounceDocId, Trim(strChqNo), dtChqDate.Date, _
                            dblChqAmt, dblBounceChrg, dblIntChrg, dblCashDisc, strUserId, Now, strInvId)
                        ' Commit is reached only when the location lookup, the numbering and the
                        ' insert have all completed without an exception.
                        tx.Commit()
                    End Using
                End Using
                Return "Receipt No " & strNo & " Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Changes the cheque and charges of a saved receipt; the message to show.</summary>
        Public Function UpdateBounceInv(ByVal strInvId As String, ByVal strBounceDocId As String, ByVal strChqNo As String, ByVal dtChqDate As Date, ByVal dblChqAmt As Double, _
                                        ByVal dblBounceChrg As Double, ByVal dblIntChrg As Double, ByVal dblCashDisc As Double, ByVal strUserId As String) As String
            Try
                ' The receipt is found by its invoice and bounce-document pair, not by REF_NO.
                ' REF_NO, REF_DATE and the CREATED fields are left untouched.
                Dim intRows As Integer = Db.Execute("UPDATE SndBounceInv SET CHQ_NO = ?, CHQ_DATE = ?, CHQ_AMT = ?, BOUNCE_CHRG = ?, INTEREST_CHRG = ?, CASH_DISC = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? " & _
                    "WHERE INV_ID = ? AND BOUNCE_DOC_ID = ?", Trim(strChqNo), dtChqDate.Date, dblChqAmt, dblBounceChrg, dblIntChrg, dblCashDisc, strUserId, Now, strInvId, strBounceDocId)
                ' A zero count gives the not-found message rather than an exception.
                If intRows = 0 Then Return "Receipt not found."
                Return "Receipt Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The saved receipts (strRefNo " " for any; strWhere: the form's " AND [BOUNCE_LETTER]./
        ''' [SndDocument]./[SndPayInSlipData]./[SndTransact]." conditions), one row each with the
        ''' columns the list and the header read.
        ''' </summary>
        Public Function FindBounceInvEntry(ByVal strCompId As String, ByVal strRefNo As String, ByVal strWhere As String) As DataSet
            Try
                ' The trimmed reference is passed twice: the first copy feeds the '' test, so " "
                ' trims to "" and lists every receipt of the company. strWhere is appended as it
                ' stands, so it must begin with " AND "; it may refer to BOUNCE_LETTER,
                ' SndDocument, SndPayInSlipData or SndTransact, which is why those tables are
                ' joined here. SEQ_ID = 1 keeps a single transact line per bounce. Numeric
                ' ordering puts 2 before 10. The bounced cheque amount and the receipt cheque date
                ' each appear under two names so readers expecting either name find them.
                Return Db.GetDataSet("BounceInvDetails", "SELECT b.REF_NO, b.REF_DATE, a.ACC_NAME, l.LOC_NAME, SndDocument.DOC_AMT, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, " & _
                    "SndPayInSlipData.CHQ_NO AS BOUNCE_CHQ_NO, SndPayInSlipData.CHQ_DT AS BOUNCE_CHQ_DT, SndDocument.DOC_ID, SndDocument.LOB_ID, b.BOUNCE_DOC_ID, SndDocument.ACC_ID, a.ACC_CODE, " & _
                    "SndDocument.LOC_ID, bd.REMARKS, SndPayInSlipData.BANK_NAME AS BANK, SndPayInSlipData.BANK_BRANCH AS BRANCH, SndPayInSlipData.CHQ_AMT AS BOUNCE_CHQ_AMT, b.CHQ_NO, " & _
                    "b.CHQ_DATE AS CHQ_DT, b.CHQ_AMT, b.BOUNCE_CHRG, b.INTEREST_CHRG, b.CASH_DISC, SndPayInSlipData.CHQ_AMT AS BOUNCE_AMT, b.CHQ_DATE " & _
                    "FROM SndBounceInv b JOIN SndDocument ON SndDocument.DOC_ID = b.INV_ID JOIN SndDocument bd ON bd.DOC_ID = b.BOUNCE_DOC_ID " & _
                    "LEFT JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = b.BOUNCE_DOC_ID LEFT JOIN SndTransact ON SndTransact.TRANSACT_ID = b.BOUNCE_DOC_ID AND SndTransact.SEQ_ID = 1 " & _
                    "LEFT JOIN BOUNCE_LETTER ON BOUNCE_LETTER.BOUNCE_DOC_ID = b.BOUNCE_DOC_ID LEFT JOIN SndAccounts a ON a.ACC_ID = SndDocument.ACC_ID " & _
                    "LEFT JOIN SndHoLocation l ON l.LOC_ID = SndDocument.LOC_ID WHERE b.COM_ID = ? AND (? = '' OR b.REF_NO = ?) " & strWhere & " ORDER BY CAST(b.REF_NO AS INTEGER)", _
                    strCompId, Trim(strRefNo & ""), Trim(strRefNo & ""))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The invoice (DOC_ID, USER_DOC_NO, DOC_DATE, DOC_AMT, ACC_ID).</summary>
        Public Function InvDetails(ByVal strCompId As String, ByVal strDocId As String) As DataSet
            Try
                ' The COM_ID condition means a document id belonging to another company returns an
                ' empty table.
                Return Db.GetDataSet("Invoice", "SELECT DOC_ID, USER_DOC_NO, DOC_DATE, DOC_AMT, ACC_ID FROM SndDocument WHERE COM_ID = ? AND DOC_ID = ?", strCompId, strDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
