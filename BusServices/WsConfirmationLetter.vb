' Builds and reads the confirmation letters for cheques whose receipt document is cancelled, and
' stamps up to two reminders on each letter. A letter is found by cheque number and date through
' SndPayInSlipData, and the receipt (DOC_TYPE 'BR' with STATUS 'C') gives the document id.
' InsertBounceChq writes one letter for that id, and Reminder later updates that letter by the
' same id. Letter numbers and reminder numbers each run per location as the largest numeric value
' there plus one. FindBounceEntry and BounceDetails share LETTER_SQL, while BounceDetails and
' BounceChqDetails both add the documents the receipt had settled, read from SndArap.
Namespace WsConfirmationLetter

    ''' <summary>Confirmation letters of bounced cheques (BOUNCE_LETTER) and their two reminders.</summary>
    Partial Public Class WsConfirmationLetter

        ''' <summary>
        ''' Select list and joins with no WHERE: callers append "WHERE …", and the trailing space
        ''' keeps the join clean. The LEFT JOINs keep a letter whose pay-in slip, account or
        ''' location row is missing, and IFNULL turns BANK, BRANCH and REMARKS to '' in that case.
        ''' The SndTransact join adds no columns; it lets the conditions FindBounceEntry takes in
        ''' strWhere refer to SndTransact.
        ''' </summary>
        Private Const LETTER_SQL As String = "SELECT BOUNCE_LETTER.LETTER_NO, BOUNCE_LETTER.LETTER_DATE, SndPayInSlipData.CHQ_NO, SndPayInSlipData.CHQ_DT, a.ACC_NAME, l.LOC_NAME, " & _
            "SndDocument.DOC_AMT, BOUNCE_LETTER.REMINDER_DATE1, BOUNCE_LETTER.REMINDER_DATE2, BOUNCE_LETTER.REMINDER1_NO, BOUNCE_LETTER.REMINDER2_NO, BOUNCE_LETTER.BOUNCE_DOC_ID, " & _
            "SndDocument.LOC_ID, SndDocument.ACC_ID, SndDocument.USER_DOC_NO, SndDocument.DOC_DATE, IFNULL(SndPayInSlipData.BANK_NAME, '') AS BANK, " & _
            "IFNULL(SndPayInSlipData.BANK_BRANCH, '') AS BRANCH, IFNULL(SndDocument.REMARKS, '') AS REMARKS " & _
            "FROM BOUNCE_LETTER JOIN SndDocument ON SndDocument.DOC_ID = BOUNCE_LETTER.BOUNCE_DOC_ID LEFT JOIN SndPayInSlipData ON SndPayInSlipData.DOC_ID = SndDocument.DOC_ID " & _
            "LEFT JOIN SndTransact ON SndTransact.TRANSACT_ID = SndDocument.DOC_ID AND SndTransact.SEQ_ID = 1 LEFT JOIN SndAccounts a ON a.ACC_ID = SndDocument.ACC_ID " & _
            "LEFT JOIN SndHoLocation l ON l.LOC_ID = SndDocument.LOC_ID "

        ''' <summary>The locations (table Location: LOC_ID, LOC_NAME).</summary>
        Public Function FillLocation(ByVal strLocId As String) As DataSet
            Return New WsReceipts.WsReceipts().FillLocation(strLocId)
        End Function

        ''' <summary>The customers of the location (table Customer: ACC_ID, ACC_CODE, ACC_NAME).</summary>
        Public Function FillCustomer(ByVal strLocId As String) As DataSet
            Return New WsReceipts.WsReceipts().FillCustomer(strLocId)
        End Function

        ''' <summary>The letters already written for the bounced cheque (number and date) at the location.</summary>
        Public Function CheckExits(ByVal strChqNo As String, ByVal dtChqDate As Date, ByVal strLocId As String) As DataSet
            Try
                ' date() on both sides compares only the calendar day, so a time part on either
                ' cheque date does not matter. strLocId & "" turns Nothing into "". The letter's
                ' own LOC_ID is matched, and an empty table means no letter exists yet.
                Return Db.GetDataSet("Exists", "SELECT BOUNCE_LETTER.LETTER_NO FROM BOUNCE_LETTER JOIN SndPayInSlipData p ON p.DOC_ID = BOUNCE_LETTER.BOUNCE_DOC_ID " & _
                    "WHERE p.CHQ_NO = ? AND date(p.CHQ_DT) = date(?) AND BOUNCE_LETTER.LOC_ID = ?", Trim(strChqNo), dtChqDate, strLocId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' The bounced receipt of the cheque (BounceDetails: ACC_ID, DOC_AMT, DOC_ID, USER_DOC_NO,
        ''' DOC_DATE, BANK, BRANCH, REMARKS) and the documents it had settled (AdjDetails: LOC_ID,
        ''' USER_DOC_NO, DOC_DATE, DOC_TYPE, AMT).
        ''' </summary>
        Public Function BounceChqDetails(ByVal strLocId As String, ByVal strChqNo As String, ByVal dtChqDate As Date) As DataSet
            Try
                Dim ds As DataSet = Db.GetDataSet("BounceDetails", "SELECT d.ACC_ID, d.DOC_AMT, d.DOC_ID, d.USER_DOC_NO, d.DOC_DATE, IFNULL(p.BANK_NAME, '') AS BANK, " & _
                    "IFNULL(p.BANK_BRANCH, '') AS BRANCH, IFNULL(d.REMARKS, '') AS REMARKS FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID " & _
                    "WHERE d.DOC_TYPE = 'BR' AND d.STATUS = 'C' AND d.LOC_ID = ? AND p.CHQ_NO = ? AND date(p.CHQ_DT) = date(?)", strLocId & "", Trim(strChqNo), dtChqDate)
                Dim strDocId As String = ""
                ' When several receipts match, only the first row's DOC_ID is used. When none
                ' match, strDocId stays empty and the second query still runs with it.
                If ds.Tables(0).Rows.Count > 0 Then strDocId = ds.Tables(0).Rows(0)("DOC_ID") & ""
                ' DOC_DATE comes back as dd/mm/yyyy text for display. The ORDER BY uses the stored
                ' column, so the rows stay in true date order rather than in text order.
                Return Db.Fill(ds, "AdjDetails", "SELECT i.LOC_ID, i.USER_DOC_NO, strftime('%d/%m/%Y', i.DOC_DATE) AS DOC_DATE, i.DOC_TYPE, a.AMOUNT AS AMT " & _
                    "FROM SndArap a JOIN SndDocument i ON i.DOC_ID = a.DR_ID WHERE a.CR_ID = ? ORDER BY i.DOC_DATE", strDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Writes the letter of the bounced receipt; the message to show.</summary>
        Public Function InsertBounceChq(ByVal strDocId As String, ByVal dtLetterDate As Date, ByVal strUserId As String) As String
            Try
                ' A blank or Nothing id returns before any connection is opened.
                If Trim(strDocId & "") = "" Then Return "Select the bounced cheque first."
                Dim strNo As String
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' Allows one letter per receipt document. The Return leaves the Using
                        ' blocks before Commit, and only SELECTs have run by then.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM BOUNCE_LETTER WHERE BOUNCE_DOC_ID = ?", strDocId)) > 0 Then Return "This Bounce Chq No Already exits in Bounce Letter"
                        Dim strLoc As String = CStr(Db.Scalar(cn, "SELECT LOC_ID FROM SndDocument WHERE DOC_ID = ?", strDocId) & "")
                        ' CAST makes the text numbers compare as integers: existing "9" and "12"
                        ' give 13, not "9"+1. A location with no letters yet gets 1 through
                        ' IFNULL.
                        strNo = CStr(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(LETTER_NO AS INTEGER)), 0) + 1 FROM BOUNCE_LETTER WHERE LOC_ID = ?", strLoc))
                        ' INSERT … SELECT copies DOC_ID, COM_ID and LOC_ID from the document row
                        ' itself. Only the date part of dtLetterDate is kept, while CREATED_DATE
                        ' gets the full current time.
                        Db.Execute(cn, "INSERT INTO BOUNCE_LETTER (LETTER_NO, LETTER_DATE, BOUNCE_DOC_ID, COM_ID, LOC_ID, CREATED_BY, CREATED_DATE) SELECT ?, ?, DOC_ID, COM_ID, LOC_ID, ?, ? FROM SndDocument WHERE DOC_ID = ?", _
                            strNo, dtLetterDate.Date, strUserId, Now, strDocId)
                        tx.Commit()
                    End Using
                End Using
                Return "Confirmation Letter No " & strNo & " Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The letters (strLetterNo " " for any; strWhere: the form's " AND [BOUNCE_LETTER]./[SndDocument]./[SndPayInSlipData]./[SndTransact]." conditions).</summary>
        Public Function FindBounceEntry(ByVal strCompId As String, ByVal strLetterNo As String, ByVal strWhere As String) As DataSet
            Try
                ' "(? = '' OR …)" makes a blank strLetterNo match every letter; a single space
                ' also counts as blank because it is trimmed first. strWhere is pasted in as text
                ' between these conditions and the ORDER BY, so it must begin with " AND". The
                ' integer cast sorts "10" after "9".
                Return Db.GetDataSet("BounceDetails", LETTER_SQL & "WHERE BOUNCE_LETTER.COM_ID = ? AND (? = '' OR BOUNCE_LETTER.LETTER_NO = ?) " & strWhere & " ORDER BY CAST(BOUNCE_LETTER.LETTER_NO AS INTEGER)", _
                    strCompId, Trim(strLetterNo & ""), Trim(strLetterNo & ""))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The letter of the bounced receipt (FillBounceDetails) and the documents it had settled (AdjDetails).</summary>
        Public Function BounceDetails(ByVal strCompId As String, ByVal strBounceDocId As String) As DataSet
            Try
                ' Keyed by the receipt document id, not by letter number. AdjDetails uses the same
                ' query as BounceChqDetails, applied to that id.
                Dim ds As DataSet = Db.GetDataSet("FillBounceDetails", LETTER_SQL & "WHERE BOUNCE_LETTER.COM_ID = ? AND BOUNCE_LETTER.BOUNCE_DOC_ID = ?", strCompId, strBounceDocId)
                Return Db.Fill(ds, "AdjDetails", "SELECT i.LOC_ID, i.USER_DOC_NO, strftime('%d/%m/%Y', i.DOC_DATE) AS DOC_DATE, i.DOC_TYPE, a.AMOUNT AS AMT " & _
                    "FROM SndArap a JOIN SndDocument i ON i.DOC_ID = a.DR_ID WHERE a.CR_ID = ? ORDER BY i.DOC_DATE", strBounceDocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The first reminder of the letter (date and the next reminder number of the location).</summary>
        Public Function UpdateRemainderI(ByVal strDocId As String, ByVal dtDate As Date, ByVal strUserId As String) As String
            ' Only the column pair differs between the two reminders; the names go into the SQL
            ' text inside Reminder.
            Return Reminder(strDocId, dtDate, strUserId, "REMINDER_DATE1", "REMINDER1_NO")
        End Function

        ''' <summary>The second reminder of the letter.</summary>
        Public Function UpdateRemainderII(ByVal strDocId As String, ByVal dtDate As Date, ByVal strUserId As String) As String
            Return Reminder(strDocId, dtDate, strUserId, "REMINDER_DATE2", "REMINDER2_NO")
        End Function

        ''' <summary>
        ''' Gives the letter of strDocId a reminder date, and a reminder number in strNoCol the
        ''' first time it is called. The number is computed before the update, outside any
        ''' transaction.
        ''' </summary>
        Private Function Reminder(ByVal strDocId As String, ByVal dtDate As Date, ByVal strUserId As String, ByVal strDateCol As String, ByVal strNoCol As String) As String
            Try
                ' The subquery finds the letter's location, so numbering counts the letters of
                ' that location only. For example, if REMINDER1_NO values there are 3 and 5, the
                ' next is 6.
                Dim strNo As String = CStr(Db.Scalar("SELECT IFNULL(MAX(CAST(" & strNoCol & " AS INTEGER)), 0) + 1 FROM BOUNCE_LETTER WHERE LOC_ID = (SELECT LOC_ID FROM BOUNCE_LETTER WHERE BOUNCE_DOC_ID = ?)", strDocId))
                ' IFNULL keeps a number that is already set, so a repeated call changes only the
                ' date and the MODIFIED_* fields. Zero rows updated means there is no letter for
                ' strDocId.
                If Db.Execute("UPDATE BOUNCE_LETTER SET " & strDateCol & " = ?, " & strNoCol & " = IFNULL(" & strNoCol & ", ?), MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE BOUNCE_DOC_ID = ?", _
                        dtDate.Date, strNo, strUserId, Now, strDocId) = 0 Then Return "Confirmation Letter not found."
                Return "Reminder Updated Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
