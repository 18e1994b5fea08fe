Namespace WsFForm

    ''' <summary>
    ''' F and C form numbers. An F form is received for a stock transfer from another depot or the
    ''' factory (the transfer GRNs, SndDocument DOC_TYPE TGRN / FGRN with SndFGRN, whose F_FORM_NO
    ''' holds it); a C form is received from a customer of another state for an invoice (DOC_TYPE
    ''' IN, SndDocument.C_FORM_NO).
    ''' </summary>
    Partial Public Class WsFForm

        ''' <summary>
        ''' The GRNs (strFormType F_Form) or interstate invoices (else) of the location and team dated
        ''' in the range, only those without a form number when blnPending, newest first, in table
        ''' GRNDtls. GRN columns: DOC_ID, USER_DOC_NO, DOC_DATE, LR_NO, LR_DATE, REF_NO, REF_DATE,
        ''' ACC_NAME, GRA_VALUE, F_FORM_NO, RECEIVED_DATE; invoice columns: DOC_ID, USER_DOC_NO,
        ''' DOC_DATE, ACC_NAME, INV_VALUE, LR_NO, LR_DT, C_FORM_NO.
        ''' </summary>
        Public Function OpenFformData(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal dtFrom As Date, ByVal dtTo As Date, _
                                      ByVal blnPending As Boolean, ByVal strFormType As String) As DataSet
            Try
                If strFormType = "F_Form" Then
                    Return Db.GetDataSet("GRNDtls", "SELECT D.DOC_ID, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, IFNULL(G.LR_NO, '') AS LR_NO, G.LR_DATE, " & _
                        "IFNULL(G.REF_NO, '') AS REF_NO, G.REF_DATE, COALESCE(A.ACC_NAME, L.LOC_NAME, G.SOURCE_NAME, '') AS ACC_NAME, " & _
                        "ROUND(CASE WHEN IFNULL(G.STN_VALUE, 0) <> 0 THEN G.STN_VALUE ELSE IFNULL(D.DOC_AMT, 0) END, 2) AS GRA_VALUE, G.F_FORM_NO, D.DOC_DATE AS RECEIVED_DATE " & _
                        "FROM SndDocument D INNER JOIN SndFGRN G ON G.DOC_ID = D.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = G.ACC_ID LEFT JOIN SndHoLocation L ON L.LOC_ID = G.ACC_ID " & _
                        "WHERE D.COM_ID = ? AND D.LOC_ID = ? AND D.LOB_ID = ? AND D.DOC_TYPE IN ('TGRN', 'FGRN') AND IFNULL(D.STATUS, 'A') <> 'C' " & _
                        "AND DATE(D.DOC_DATE) BETWEEN DATE(?) AND DATE(?) AND (? = 0 OR IFNULL(G.F_FORM_NO, '') = '') ORDER BY D.DOC_DATE DESC, D.DOC_ID DESC", _
                        strCompId, strLocId, strLobId, dtFrom, dtTo, If(blnPending, 1, 0))
                End If
                Return Db.GetDataSet("GRNDtls", "SELECT D.DOC_ID, IFNULL(D.USER_DOC_NO, D.DOC_NO) AS USER_DOC_NO, D.DOC_DATE, A.ACC_NAME, ROUND(IFNULL(D.DOC_AMT, 0), 2) AS INV_VALUE, " & _
                    "IFNULL(D.LR_NO, '') AS LR_NO, D.LR_DT, D.C_FORM_NO FROM SndDocument D INNER JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID INNER JOIN SndHoLocation LC ON LC.LOC_ID = D.LOC_ID " & _
                    "WHERE D.COM_ID = ? AND D.LOC_ID = ? AND D.LOB_ID = ? AND D.DOC_TYPE = 'IN' AND IFNULL(D.STATUS, 'A') <> 'C' AND IFNULL(A.STATE_ID, '') <> '' AND A.STATE_ID <> IFNULL(LC.LOC_STATE, '') " & _
                    "AND DATE(D.DOC_DATE) BETWEEN DATE(?) AND DATE(?) AND (? = 0 OR IFNULL(D.C_FORM_NO, '') = '') ORDER BY D.DOC_DATE DESC, D.DOC_ID DESC", _
                    strCompId, strLocId, strLobId, dtFrom, dtTo, If(blnPending, 1, 0))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the form numbers (table Xform: DOC_ID, X_FORM_NO) on the GRNs (F_Form) or invoices; returns the message for the user.</summary>
        Public Function InsertFformDtls(ByVal dsData As DataSet, ByVal strFormType As String) As String
            Try
                Dim intCount As Integer = 0
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dr As DataRow In dsData.Tables(0).Rows
                            Dim strNo As String = Trim(dr("X_FORM_NO").ToString)
                            If strNo = "" Then Continue For
                            If strFormType = "F_Form" Then
                                intCount += Db.Execute(cn, "UPDATE SndFGRN SET F_FORM_NO = ? WHERE DOC_ID = ?", strNo, dr("DOC_ID").ToString)
                            Else
                                intCount += Db.Execute(cn, "UPDATE SndDocument SET C_FORM_NO = ? WHERE DOC_ID = ? AND DOC_TYPE = 'IN'", strNo, dr("DOC_ID").ToString)
                            End If
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return If(strFormType = "F_Form", "F", "C") & " Form Details Saved Successfully (" & intCount & " Document(s))."
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
