''' <summary>The sales tax form master: SndTaxForm, with the tax bases of SndTaxBase.</summary>
Partial Public Class bsSalesTaxMaster

    ''' <summary>The tax bases, as table SndTaxBase (TAX_BASE, TAX_BASE_DESC).</summary>
    Public Function GetTaxBase() As DataSet
        Try
            ' Gives the tax bases for the form's list, sorted by their description.
            Return Db.GetDataSet("SndTaxBase", "SELECT TAX_BASE, TAX_BASE_DESC FROM SndTaxBase ORDER BY TAX_BASE_DESC")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The tax forms that the filter (" WHERE [SNDTAXFORM]…" built by the form, or "") selects, with TAX_BASE_DESC.</summary>
    Public Function GetSalesTax(ByVal strFilter As String) As DataSet
        Try
            ' strFilter goes after the join and before ORDER BY, so its conditions must name
            ' columns of SndTaxForm or SndTaxBase. The left join keeps forms whose base has no
            ' SndTaxBase row. For those, TAX_BASE_DESC falls back to the base code, or to "" when
            ' that is null too.
            Return Db.GetDataSet("SndTaxForm", "SELECT SndTaxForm.TAX_FORM_ID, SndTaxForm.TAX_FORM_NAME, SndTaxForm.LOC_ID, SndTaxForm.TAX_BASE, SndTaxForm.TAX_RATE, " & _
                "IFNULL(SndTaxForm.TAX_FORM_REQD, 'N') AS TAX_FORM_REQD, IFNULL(SndTaxBase.TAX_BASE_DESC, IFNULL(SndTaxForm.TAX_BASE, '')) AS TAX_BASE_DESC, " & _
                "SndTaxForm.TaxOnMaster, SndTaxForm.TaxOnMRP, SndTaxForm.TaxOnFree FROM SndTaxForm LEFT JOIN SndTaxBase ON SndTaxBase.TAX_BASE = SndTaxForm.TAX_BASE " & _
                strFilter & " ORDER BY SndTaxForm.TAX_FORM_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds a tax form of a location with the next free id (TF001 …); a name the location already has is refused.</summary>
    Public Function InsertData(ByVal strLocId As String, ByVal strTaxBase As String, ByVal strTaxFormName As String, ByVal dblTaxRate As Double, ByVal strFormReqd As String, ByVal strLoginLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String, _
                               ByVal strTaxOnMaster As String, ByVal strTaxOnMRP As String, ByVal strTaxOnFree As String) As String
        Try
            Dim strId As String
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' Names must be unique for each location and are compared without case. The
                    ' early return leaves the transaction uncommitted.
                    If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTaxForm WHERE LOC_ID = ? AND UPPER(TAX_FORM_NAME) = UPPER(?)", strLocId, Trim(strTaxFormName))) > 0 Then
                        Return "Tax form " & Trim(strTaxFormName) & " already exists for this location; not saved."
                    End If
                    ' The search starts after the row count rather than at 1, so it usually lands
                    ' on a free id at once and steps past any taken ones. With TF001, TF002 and
                    ' TF004 stored, the count is 3, TF004 is taken, and TF005 is chosen. Past 999
                    ' the ids grow to four digits (TF1000).
                    Dim intNo As Integer = CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTaxForm"))
                    Do
                        intNo += 1
                        strId = "TF" & Format(intNo, "000")
                    Loop While CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndTaxForm WHERE TAX_FORM_ID = ?", strId)) > 0
                    ' This insert runs in the same transaction as the id search, so the chosen id
                    ' and the new row are committed together.
                    Db.Execute(cn, "INSERT INTO SndTaxForm (TAX_FORM_ID, TAX_FORM_NAME, LOC_ID, TAX_BASE, TAX_RATE, TAX_FORM_REQD, TaxOnMaster, TaxOnMRP, TaxOnFree, USER_ID, LOG_DATE, SYSTEM_IP) " & _
                        "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", strId, Trim(strTaxFormName), strLocId, strTaxBase, dblTaxRate, strFormReqd, strTaxOnMaster, strTaxOnMRP, strTaxOnFree, strUserId, dtmLogDate, strSystemIp)
                    tx.Commit()
                End Using
            End Using
            Return "Tax form saved with code " & strId
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every field of the form strTaxFormId, including its location, and returns the
    ''' message the form shows.
    ''' </summary>
    Public Function UpdateData(ByVal strTaxFormId As String, ByVal strLocId As String, ByVal strTaxBase As String, ByVal strTaxFormName As String, ByVal dblTaxRate As Double, ByVal strFormReqd As String, ByVal strLoginLocId As String, ByVal strUserId As String, ByVal dtmLogDate As Date, ByVal strSystemIp As String, _
                               ByVal strTaxOnMaster As String, ByVal strTaxOnMRP As String, ByVal strTaxOnFree As String) As String
        Try
            ' The form being edited is left out, so it may keep its name. The check uses the new
            ' location, so moving a form to a location that already has that name is refused.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndTaxForm WHERE LOC_ID = ? AND UPPER(TAX_FORM_NAME) = UPPER(?) AND TAX_FORM_ID <> ?", strLocId, Trim(strTaxFormName), strTaxFormId)) > 0 Then
                Return "Tax form " & Trim(strTaxFormName) & " already exists for this location; not saved."
            End If
            Dim intRows As Integer = Db.Execute("UPDATE SndTaxForm SET TAX_FORM_NAME = ?, LOC_ID = ?, TAX_BASE = ?, TAX_RATE = ?, TAX_FORM_REQD = ?, TaxOnMaster = ?, TaxOnMRP = ?, TaxOnFree = ?, " & _
                "USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE TAX_FORM_ID = ?", Trim(strTaxFormName), strLocId, strTaxBase, dblTaxRate, strFormReqd, strTaxOnMaster, strTaxOnMRP, strTaxOnFree, _
                strUserId, dtmLogDate, strSystemIp, strTaxFormId)
            ' Zero affected rows means no form has that id.
            If intRows = 0 Then Return "Tax form " & strTaxFormId & " not found; not saved."
            Return "Tax form " & strTaxFormId & " updated"
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
