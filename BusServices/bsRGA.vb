''' <summary>
''' Sales returns: the billing dialog's part. The empty element/tax layouts it reads its saved
''' files into, and the credit note (SndDocument CRNT) posted with its elements.
''' </summary>
Partial Public Class bsRGA

    Public Sub GetElementDS(ByRef dsElement As DataSet)
        If dsElement Is Nothing Then dsElement = New DataSet
        dsElement.Tables.Add(bsBilling.NewElementTable())
    End Sub

    Public Sub GetTaxesDS(ByRef dsTax As DataSet)
        If dsTax Is Nothing Then dsTax = New DataSet
        dsTax.Tables.Add(bsBilling.NewTaxTable())
    End Sub

    Public Sub GetTaxesProdWise(ByRef dsTaxProdWise As DataSet)
        If dsTaxProdWise Is Nothing Then dsTaxProdWise = New DataSet
        dsTaxProdWise.Tables.Add(bsBilling.NewProductTaxTable())
    End Sub

    ''' <summary>
    ''' Posts the credit note of a sales return: a SndDocument row (type CONST_DOCTYPE_CREDIT_NOTE,
    ''' sub type CONST_SUBDOCTYPE_CREDIT_NOTE, amount CrNoteValue, ORDER_NO the return's id), its
    ''' elements, and its SndCNDN row, lines and account lines (bsCDMiscelleanous.PostReturnNote).
    ''' Returns the message shown to the user, "ERR..." on failure.
    ''' </summary>
    Public Function InsertTaxes(ByVal objRGA As WsRetGoodAdv.ObjRetGoodAdv, ByVal objLogin As WsRetGoodAdv.fnaLoginInf, ByVal dsElement As DataSet, ByVal dsTax As DataSet, ByVal dsTaxProdWise As DataSet, ByVal strCurrency As String, ByVal strExchangeRate As String) As String
        Try
            Dim strDocNo As String = ""
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim strDocType As String = If(objRGA.CONST_DOCTYPE_CREDIT_NOTE, "CRNT")
                    Dim strDocId As String = bsBilling.NewDocument(cn, objLogin.CompCode, objLogin.LocCode, objLogin.LOB, strDocType, objRGA.CONST_SUBDOCTYPE_CREDIT_NOTE, _
                        bsBilling.LoginDate(objLogin.LogDate), objRGA.AccId, objRGA.CrNoteValue, objRGA.astrDoc_ID, objRGA.Remarks, objLogin.UserId, strDocNo)
                    bsBilling.SaveElements(cn, strDocId, dsElement, dsTax, dsTaxProdWise)
                    bsCDMiscelleanous.PostReturnNote(cn, strDocId, objLogin.CompCode, objLogin.LOB, objLogin.LocCode, bsBilling.LoginDate(objLogin.LogDate), objRGA.AccId, If(objRGA.astrDoc_ID, ""), objRGA.CrNoteValue, objRGA.Remarks, objLogin.UserId)
                    Db.Execute(cn, "UPDATE SndRGA SET CN_DOC_ID = ?, ADJ_STATUS = 'Y', IS_CONVERTED = 'Y' WHERE DOC_ID = ?", strDocId, If(objRGA.astrDoc_ID, ""))
                    Db.Execute(cn, "UPDATE SndNonSaleableStock SET CN_ID = ? WHERE DOC_ID = ?", strDocId, If(objRGA.astrDoc_ID, ""))
                    tx.Commit()
                End Using
            End Using
            Return "Credit Note No. " & strDocNo & " Generated"
        Catch ex As Exception
            Return "ERR: " & ex.Message
        End Try
    End Function

End Class
