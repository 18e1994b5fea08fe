''' <summary>
''' Price difference credit notes (FrmCRDENew with FrmCRDEDetails, and FrmCRDE_InstNew for
''' institutions): the invoice lines a customer may get a note on, their price difference
''' elements (value and GST), and saving, finding and showing notes and requests. The notes are those
''' of bsCDMiscelleanous (SndDocument CRNT/CNRQ, SndCNDN, SndCNDNDetail with the special price party),
''' their product-wise elements kept in SndDocTax and the note's in SndDocElement.
''' </summary>
Partial Public Class bsCDMiscelleanousNew

    ''' <summary>
    ''' Num and Txt forward to bsCDMiscelleanous's shared helpers, so both classes read row values
    ''' the same way.
    ''' </summary>
    Private Shared Function Num(ByVal dr As DataRow, ByVal strCol As String) As Double
        Return bsCDMiscelleanous.Num(dr, strCol)
    End Function

    Private Shared Function Txt(ByVal dr As DataRow, ByVal strCol As String) As String
        Return bsCDMiscelleanous.Txt(dr, strCol)
    End Function

    ''' <summary>
    ''' The invoices of the customer with the product and batch (table Invoice: DOCID, DOCNO,
    ''' USERDOCNO, DOCDATE, QTY what is left after earlier price difference notes, FREEQTY, PRICE,
    ''' STAX, DISCRATE, MRP, UCP, UED, OCTROI, STCK_MARGIN, CGST/SGST/IGST) within the dates (none:
    ''' any date), and the batch's dates (table Batch: MFG_DATE, EXP_DATE, dd/MM/yyyy).
    ''' </summary>
    Public Function DisplayDetails(ByVal strLocId As String, ByVal strCompId As String, ByVal strLobId As String, ByVal strDocType As String, ByVal strDocSubType As String, _
                                   ByVal objDocDate As Object, ByVal strReasonType As String, ByVal objFromDate As Object, ByVal objToDate As Object, _
                                   ByVal strProdId As Object, ByVal strBatchId As Object, ByVal dsCheckReverse As DataSet, ByVal strAccId As Object, ByVal strInvId As Object) As DataSet
        Try
            ' Unlike bsCDMiscelleanous.DisplayDetails, this method is given no document date to
            ' cap the range. A missing end date simply opens it to 9999-12-31.
            Dim dtFrom As Date = bsCDMiscelleanous.ToDate(objFromDate), dtTo As Date = bsCDMiscelleanous.ToDate(objToDate)
            If bsCDMiscelleanous.NoDate(dtFrom) Then dtFrom = New Date(1900, 1, 1)
            If bsCDMiscelleanous.NoDate(dtTo) Then dtTo = New Date(9999, 12, 31)
            ' QTY is the invoice line's quantity less what earlier notes of this reason already
            ' hold for the same invoice, product and batch, counting only notes that are not
            ' rejected and have a null REQUEST_ID. For example, 100 invoiced with 40 on earlier
            ' notes leaves 60. The product must match exactly, while account, invoice and batch go
            ' through Wild and LIKE. The GST split follows the customer's and location's states,
            ' as in the other DisplayDetails. UCP is the batch's ISUCP flag, or 'N' when there is
            ' no batch row.
            Dim ds As DataSet = Db.GetDataSet("Invoice", "SELECT D.DOC_ID AS DOCID, D.USER_DOC_NO AS DOCNO, D.USER_DOC_NO AS USERDOCNO, D.DOC_DATE AS DOCDATE, " & _
                "IFNULL(L.QTY, 0) - IFNULL((SELECT SUM(X.QTY) FROM SndCNDNDetail X JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID WHERE X.INV_ID = D.DOC_ID AND X.PROD_ID = L.PROD_ID " & _
                "AND IFNULL(X.BATCH_ID, '') = IFNULL(L.BATCH_ID, '') AND H.REASON_ID = ? AND IFNULL(H.APPROVAL_STATUS, 'Y') <> 'R' AND H.REQUEST_ID IS NULL), 0) AS QTY, " & _
                "IFNULL(L.FREE_QTY, 0) AS FREEQTY, IFNULL(L.RATE, 0) AS PRICE, IFNULL(L.TAX_PER, 0) AS STAX, IFNULL(L.DISC_PER, 0) AS DISCRATE, IFNULL(L.MRP, 0) AS MRP, " & _
                "IFNULL(B.ISUCP, 'N') AS UCP, 0 AS UED, 0 AS OCTROI, 0 AS STCK_MARGIN, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN IFNULL(L.TAX_PER, 0) / 2.0 ELSE 0 END AS CGST, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN IFNULL(L.TAX_PER, 0) / 2.0 ELSE 0 END AS SGST, " & _
                "CASE WHEN IFNULL(A.STATE_ID, LC.LOC_STATE) = LC.LOC_STATE THEN 0 ELSE IFNULL(L.TAX_PER, 0) END AS IGST " & _
                "FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = D.ACC_ID " & _
                "LEFT JOIN SndHoLocation LC ON LC.LOC_ID = D.LOC_ID LEFT JOIN SndBatch B ON B.PROD_ID = L.PROD_ID AND B.BATCH_ID = L.BATCH_ID AND B.LOC_ID = D.LOC_ID " & _
                "WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = ? AND D.COM_ID = ? AND IFNULL(D.LOB_ID, ?) = ? AND IFNULL(D.STATUS, 'A') <> 'N' AND D.ACC_ID LIKE ? " & _
                "AND D.DOC_ID LIKE ? AND L.PROD_ID = ? AND IFNULL(L.BATCH_ID, '') LIKE ? AND date(D.DOC_DATE) BETWEEN date(?) AND date(?) ORDER BY D.DOC_NO", _
                strReasonType & "", strLocId, strCompId, strLobId, strLobId, bsCDMiscelleanous.Wild(strAccId), bsCDMiscelleanous.Wild(strInvId), CStr(If(strProdId, "")), _
                bsCDMiscelleanous.Wild(strBatchId), dtFrom.Date, dtTo.Date)
            ' Lines already fully covered (QTY of 0 or less) are removed, walking the Select array
            ' rather than Rows itself.
            For Each dr As DataRow In ds.Tables("Invoice").Select("QTY <= 0")
                ds.Tables("Invoice").Rows.Remove(dr)
            Next
            ' The batch row at this location is preferred, then any other location's, and only one
            ' row is taken. Null dates become ''. When no batch row exists at all, the table is
            ' empty.
            Dim dtBatch As DataTable = Db.GetDataSet("Batch", "SELECT IFNULL(strftime('%d/%m/%Y', MFG_DATE), '') AS MFG_DATE, IFNULL(strftime('%d/%m/%Y', EXP_DATE), '') AS EXP_DATE " & _
                "FROM SndBatch WHERE PROD_ID = ? AND BATCH_ID = ? ORDER BY CASE WHEN LOC_ID = ? THEN 0 ELSE 1 END LIMIT 1", CStr(If(strProdId, "")), CStr(If(strBatchId, "")), strLocId).Tables(0)
            ' A DataTable can belong to only one DataSet, so the Batch table is copied out of the
            ' DataSet that GetDataSet returned.
            ds.Tables.Add(dtBatch.Copy())
            Return ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when a pending request of the reason covers the invoice line (see bsCDMiscelleanous).</summary>
    Public Function CheckRequestExists(ByVal strInvId As Object, ByVal strProdId As Object, ByVal strBatchId As Object, ByRef strOutput As String, ByVal strReasonType As String) As Boolean
        ' This delegates to a new bsCDMiscelleanous, so requests of both note classes are checked
        ' in the same SndCNDN tables.
        Return New bsCDMiscelleanous().CheckRequestExists(strInvId, strProdId, strBatchId, strOutput, strReasonType)
    End Function

    ''' <summary>
    ''' This builds the empty shape that BillingElements fills and that DisplayRecords reproduces
    ''' column for column in SQL. SEQ_ID is held as text.
    ''' </summary>
    Private Shared Function NewTaxTable(ByVal strName As String) As DataTable
        Dim dt As New DataTable(strName)
        For Each strCol As String In New String() {"PROD_ID", "BATCH_ID", "INV_ID"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("SEQ_ID", GetType(String))
        For Each strCol As String In New String() {"ELE_ID", "ELE_NAME"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("ELE_POSITION", GetType(Integer))
        dt.Columns.Add("EFFECT", GetType(String))
        dt.Columns.Add("ELE_TYPE", GetType(String))
        dt.Columns.Add("ELE_RATE", GetType(Double))
        dt.Columns.Add("BASED_ON", GetType(Double))
        dt.Columns.Add("ELE_VALUE", GetType(Double))
        dt.Columns.Add("FORMULA", GetType(String))
        dt.Columns.Add("ACC_ID", GetType(String))
        Return dt
    End Function

    ''' <summary>
    ''' The price difference elements of the lines (first table of dsLines: DOC_ID the invoice,
    ''' PROD_ID, BATCH_ID, QTY, RATE the difference a unit, SEQ_ID, IS_ZERO_TAX): per line the value
    ''' (element 01) and its GST at the invoice line's rate (21 CGST and 22 SGST within the state,
    ''' 23 IGST otherwise; none when IS_ZERO_TAX). Tables TaxDataProductWise and Elements.
    ''' </summary>
    Public Function BillingElements(ByVal dsLines As DataSet, ByVal strDocId As String, ByVal strLocId As String, ByVal strCustId As String, ByVal strLobId As String, _
                                    ByVal strCompId As String, ByVal strYear As String, ByVal strAccId As String, ByVal strReasonType As String) As DataSet
        Try
            ' The element master is read once for every line, and the Elements table stays in the
            ' result beside the product-wise rows.
            Dim dsResult As DataSet = Db.GetDataSet("Elements", "SELECT ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, IFNULL(ACC_ID, '') AS ACC_ID FROM SndHoElement ORDER BY ELE_POSITION")
            Dim dtElements As DataTable = dsResult.Tables("Elements")
            Dim strLocState As String = CStr(If(Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strLocId), ""))
            Dim objState As Object = Db.Scalar("SELECT STATE_ID FROM SndAccounts WHERE ACC_ID = ?", strAccId & "")
            ' The customer counts as local when it has no state, an empty state or the location's
            ' state. Local customers get CGST and SGST, others IGST.
            Dim blnLocal As Boolean = (objState Is Nothing OrElse IsDBNull(objState) OrElse CStr(objState) = "" OrElse CStr(objState) = strLocState)
            Dim dtProd As DataTable = NewTaxTable("TaxDataProductWise")
            ' Only the first table of dsLines is read.
            For Each drLine As DataRow In dsLines.Tables(0).Rows
                Dim strInv As String = Txt(drLine, "DOC_ID"), strProd As String = Txt(drLine, "PROD_ID"), strBatch As String = Txt(drLine, "BATCH_ID")
                Dim strSeq As String = Txt(drLine, "SEQ_ID")
                ' The value is QTY times the unit difference, rounded. For example, 10 units at
                ' 2.50 gives 25.00.
                Dim dblValue As Double = Math.Round(Num(drLine, "QTY") * Num(drLine, "RATE"), 2)
                ' The tax rate comes from the first invoice line with the same product and batch.
                ' When there is no such line, the line's own TAX_RATE is used.
                Dim objTax As Object = Db.Scalar("SELECT TAX_PER FROM SndDocDetail WHERE DOC_ID = ? AND PROD_ID = ? AND IFNULL(BATCH_ID, '') = ? LIMIT 1", strInv, strProd, strBatch)
                Dim dblTaxRate As Double = If(objTax Is Nothing OrElse IsDBNull(objTax), Num(drLine, "TAX_RATE"), CDbl(objTax))
                ' IS_ZERO_TAX is compared as upper-cased text, so a boolean True, whose text is
                ' "True", also counts.
                If Txt(drLine, "IS_ZERO_TAX").ToUpper = "TRUE" Then dblTaxRate = 0
                ' Element 01 is always added, at rate 0, with both its base and its value set to
                ' the line value.
                AddElement(dtProd, dtElements, strInv, strProd, strBatch, strSeq, "01", 0, dblValue, dblValue)
                If dblTaxRate <> 0 Then
                    If blnLocal Then
                        ' Each half is value*rate/200. For example, 25.00 at 12 gives 1.50 CGST
                        ' and 1.50 SGST, where IGST would be 3.00.
                        AddElement(dtProd, dtElements, strInv, strProd, strBatch, strSeq, "21", dblTaxRate / 2, dblValue, dblValue * dblTaxRate / 200)
                        AddElement(dtProd, dtElements, strInv, strProd, strBatch, strSeq, "22", dblTaxRate / 2, dblValue, dblValue * dblTaxRate / 200)
                    Else
                        AddElement(dtProd, dtElements, strInv, strProd, strBatch, strSeq, "23", dblTaxRate, dblValue, dblValue * dblTaxRate / 100)
                    End If
                End If
            Next
            dsResult.Tables.Add(dtProd)
            Return dsResult
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Each detail is taken from the master row when the element id is found. Otherwise the name
    ''' falls back to the id, the position to the id's number ("21" gives 21), the effect to "A",
    ''' the type to "V" and the account to "".
    ''' </summary>
    Private Shared Sub AddElement(ByVal dt As DataTable, ByVal dtElements As DataTable, ByVal strInv As String, ByVal strProd As String, ByVal strBatch As String, ByVal strSeq As String, _
                                  ByVal strEleId As String, ByVal dblRate As Double, ByVal dblBasedOn As Double, ByVal dblValue As Double)
        Dim drEle() As DataRow = dtElements.Select("ELE_ID = '" & strEleId & "'")
        Dim dr As DataRow = dt.NewRow
        dr("INV_ID") = strInv
        dr("PROD_ID") = strProd
        dr("BATCH_ID") = strBatch
        dr("SEQ_ID") = strSeq
        dr("ELE_ID") = strEleId
        dr("ELE_NAME") = If(drEle.Length > 0, drEle(0)("ELE_NAME"), strEleId)
        dr("ELE_POSITION") = If(drEle.Length > 0 AndAlso Not IsDBNull(drEle(0)("ELE_POSITION")), drEle(0)("ELE_POSITION"), CInt(Val(strEleId)))
        dr("EFFECT") = If(drEle.Length > 0 AndAlso Not IsDBNull(drEle(0)("EFFECT")), drEle(0)("EFFECT"), "A")
        dr("ELE_TYPE") = If(drEle.Length > 0 AndAlso Not IsDBNull(drEle(0)("BASIS4CAL")), drEle(0)("BASIS4CAL"), "V")
        dr("ELE_RATE") = dblRate
        ' Base and value are rounded to 2 places here, so the totals that SaveNote later sums are
        ' sums of rounded figures.
        dr("BASED_ON") = Math.Round(dblBasedOn, 2)
        dr("ELE_VALUE") = Math.Round(dblValue, 2)
        dr("FORMULA") = ""
        dr("ACC_ID") = If(drEle.Length > 0, drEle(0)("ACC_ID"), "")
        dt.Rows.Add(dr)
    End Sub

    ''' <summary>Saves the price difference note(s): see SaveNote.</summary>
    Public Function InsertCNDN(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strSubDocType As String, _
                               ByVal strCDDocType As String, ByVal strYear As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, ByVal strReasonType As String, _
                               ByVal strMiscReason As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, ByVal objRefDate As Object, ByVal strGlAcc As String, _
                               ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strAccId As String, ByVal dsForm As DataSet) As String
        ' The note's amount and main invoice are worked out from the lines in SaveNote, so
        ' strMiscReason, strAmount and strMainId are not passed on.
        Return SaveNote(False, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, strYear, objDocDate, strRemarks, strUserId, strReasonType, strRefNo, objRefDate, _
                        strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, dsForm)
    End Function

    ''' <summary>Saves a request of a price difference note, sent for HO approval.</summary>
    Public Function InsertCNDNRequest(ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, ByVal strSubDocType As String, _
                               ByVal strCDDocType As String, ByVal strYear As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, ByVal strReasonType As String, _
                               ByVal strMiscReason As String, ByVal strAmount As String, ByVal strMainId As String, ByVal strRefNo As String, ByVal objRefDate As Object, ByVal strGlAcc As String, _
                               ByVal strStatus As String, ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strAccId As String, ByVal dsForm As DataSet) As String
        ' This is the same path as InsertCNDN except that blnRequest is True, so
        ' bsCDMiscelleanous.InsertCNDNRequest saves it.
        Return SaveNote(True, blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, strYear, objDocDate, strRemarks, strUserId, strReasonType, strRefNo, objRefDate, _
                        strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, dsForm)
    End Function

    ''' <summary>
    ''' One note for the customer of the form's tables: InvDetails (the lines: INV_ID, INV_NO, INV_DATE,
    ''' PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, SP_RATE, PRICE_DIFF or PREV_RATE, TAX_RATE, PARTY_NO,
    ''' PARTY_NAME, PARTY_DATE, INST_ID) and TaxDataProductWise (their elements; the note's value is
    ''' their sum, its GST the 21/22/23 elements), saved as bsCDMiscelleanous saves notes.
    ''' </summary>
    Private Function SaveNote(ByVal blnRequest As Boolean, ByVal blnCN As Boolean, ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strDocType As String, _
                              ByVal strSubDocType As String, ByVal strCDDocType As String, ByVal strYear As String, ByVal objDocDate As Object, ByVal strRemarks As String, ByVal strUserId As String, _
                              ByVal strReasonType As String, ByVal strRefNo As String, ByVal objRefDate As Object, ByVal strGlAcc As String, ByVal strStatus As String, _
                              ByVal strCurrency As String, ByVal strExchangeRate As String, ByVal strAccId As String, ByVal dsForm As DataSet) As String
        Try
            ' Missing lines come back as a message string rather than an exception. Callers
            ' therefore get either such a message or whatever bsCDMiscelleanous returns.
            If dsForm Is Nothing OrElse Not dsForm.Tables.Contains("InvDetails") OrElse dsForm.Tables("InvDetails").Rows.Count = 0 Then Return "No product lines to save."
            Dim dtTax As DataTable = If(dsForm.Tables.Contains("TaxDataProductWise"), dsForm.Tables("TaxDataProductWise"), Nothing)
            ' A single CustomerDetails for strAccId collects every line, so the whole form becomes
            ' one note.
            Dim objCust As New WSCDMiscelleanous.CustomerDetails
            objCust.CustNo = strAccId
            ' The lines as bsCDMiscelleanous keeps them, each with its value from its elements.
            Dim dtLines As New DataTable("Lines")
            For Each strCol As String In New String() {"CustNo", "InvId", "InvNo", "ProdId", "Batch", "Qty", "FreeQty", "Price", "PriceDiff", "SPPrice", "DiscRate", "STax", _
                                                        "CGST", "SGST", "IGST", "CGSTAMT", "SGSTAMT", "IGSTAMT", "DocValue", "UED", "StckMargin", "PartyNo", "PartyName", "PartyDate", "InstId"}
                dtLines.Columns.Add(strCol, GetType(String))
            Next
            ' InvDate is typed Date so that SaveLines gets a real date. It stays null when the
            ' form's INV_DATE is missing or is not a date.
            dtLines.Columns.Add("InvDate", GetType(Date))
            For Each dr As DataRow In dsForm.Tables("InvDetails").Rows
                ' RowState is tested before any value is read, because reading a deleted row's
                ' values throws. OrElse stops before Txt runs.
                If dr.RowState = DataRowState.Deleted OrElse Txt(dr, "PROD_ID") = "" Then Continue For
                Dim drLine As DataRow = dtLines.NewRow
                drLine("CustNo") = strAccId
                drLine("InvId") = Txt(dr, "INV_ID") : drLine("InvNo") = If(Txt(dr, "INV_NO") <> "", Txt(dr, "INV_NO"), Txt(dr, "USER_DOC_NO"))
                If dr.Table.Columns.Contains("INV_DATE") AndAlso Not IsDBNull(dr("INV_DATE")) AndAlso IsDate(dr("INV_DATE")) Then drLine("InvDate") = CDate(dr("INV_DATE"))
                drLine("ProdId") = Txt(dr, "PROD_ID") : drLine("Batch") = Txt(dr, "BATCH_ID")
                drLine("Qty") = Num(dr, "QTY") : drLine("FreeQty") = Num(dr, "FREE_QTY")
                ' FrmCRDENew: RATE the invoice's rate and PRICE_DIFF; FrmCRDE_InstNew: RATE the difference itself.
                Dim blnDiffCol As Boolean = dr.Table.Columns.Contains("PRICE_DIFF")
                Dim dblDiff As Double = If(blnDiffCol, Num(dr, "PRICE_DIFF"), Num(dr, "RATE"))
                ' Without a PRICE_DIFF column, the price is PREV_RATE when it is positive,
                ' otherwise SP_RATE plus the difference. For example, RATE 5 with SP_RATE 95 and
                ' no PREV_RATE gives a price of 100.
                Dim dblPrice As Double = If(blnDiffCol, Num(dr, "RATE"), If(Num(dr, "PREV_RATE") > 0, Num(dr, "PREV_RATE"), Num(dr, "SP_RATE") + dblDiff))
                drLine("Price") = dblPrice : drLine("PriceDiff") = dblDiff : drLine("SPPrice") = Num(dr, "SP_RATE")
                drLine("DiscRate") = Num(dr, "DISC_RATE") : drLine("STax") = Num(dr, "TAX_RATE")
                drLine("UED") = Num(dr, "UED") : drLine("StckMargin") = Num(dr, "STCK_MARGIN")
                drLine("PartyNo") = Txt(dr, "PARTY_NO") : drLine("PartyName") = Txt(dr, "PARTY_NAME") : drLine("PartyDate") = Txt(dr, "PARTY_DATE")
                drLine("InstId") = Txt(dr, "INST_ID")
                Dim dblValue As Double = 0, dblC As Double = 0, dblS As Double = 0, dblI As Double = 0
                If dtTax IsNot Nothing Then
                    For Each drTax As DataRow In dtTax.Rows
                        ' Element rows match by product and batch. Invoice ids are compared only
                        ' when both are non-empty, so an element without INV_ID, such as one
                        ' reloaded by DisplayRecords, joins every line of that product and batch.
                        If Txt(drTax, "PROD_ID") <> Txt(dr, "PROD_ID") OrElse Txt(drTax, "BATCH_ID") <> Txt(dr, "BATCH_ID") Then Continue For
                        If dtTax.Columns.Contains("INV_ID") AndAlso Txt(drTax, "INV_ID") <> "" AndAlso Txt(dr, "INV_ID") <> "" AndAlso Txt(drTax, "INV_ID") <> Txt(dr, "INV_ID") Then Continue For
                        ' Effect "D" subtracts. For example, element 01 at 25 with 21 and 22 at
                        ' 1.50 each gives a line value of 28.00.
                        Dim dblEle As Double = Num(drTax, "ELE_VALUE") * If(Txt(drTax, "EFFECT") = "D", -1, 1)
                        dblValue += dblEle
                        Select Case Txt(drTax, "ELE_ID")
                            ' The CGST, SGST and IGST rates kept are those of the last matching
                            ' element row of each kind.
                            Case "21" : dblC += dblEle : drLine("CGST") = Num(drTax, "ELE_RATE")
                            Case "22" : dblS += dblEle : drLine("SGST") = Num(drTax, "ELE_RATE")
                            Case "23" : dblI += dblEle : drLine("IGST") = Num(drTax, "ELE_RATE")
                        End Select
                    Next
                End If
                ' With no matching elements, the value is QTY times the difference and carries no
                ' GST. For example, 10 × 2.5 gives 25.
                If dblValue = 0 Then dblValue = Math.Round(Num(dr, "QTY") * dblDiff, 2)
                drLine("CGSTAMT") = dblC : drLine("SGSTAMT") = dblS : drLine("IGSTAMT") = dblI : drLine("DocValue") = Math.Round(dblValue, 2)
                ' Header totals add the unrounded line values, while each line's DocValue is
                ' rounded.
                objCust.DocValue += dblValue : objCust.CGSTAMT += dblC : objCust.SGSTAMT += dblS : objCust.IGSTAMT += dblI
                ' The first kept line's invoice becomes the note's InvoiceId, which is passed on
                ' as its main id.
                If objCust.InvoiceId Is Nothing Then objCust.InvoiceId = Txt(dr, "INV_ID")
                dtLines.Rows.Add(drLine)
            Next
            ' A zero or negative total stops the save with a message.
            If objCust.DocValue <= 0 Then Return "No document value to save."
            ' The elements: product-wise rows (SndDocTax) and the note's rows (SndDocElement).
            If dtTax IsNot Nothing Then
                Dim dtProd As New DataTable
                For Each strCol As String In New String() {"ProdId", "BatchId", "ElId", "BaseVal", "PC", "ElVal", "ElType"}
                    dtProd.Columns.Add(strCol, GetType(String))
                Next
                Dim dtDoc As New DataTable
                For Each strCol As String In New String() {"ElId", "ElDesc", "ElPos", "Basis4Cal", "ElPC", "ElVal", "Effect", "NetVal"}
                    dtDoc.Columns.Add(strCol, GetType(String))
                Next
                For Each drTax As DataRow In dtTax.Rows
                    ' Every product-wise element row is copied one for one, under the column names
                    ' SaveElements reads.
                    dtProd.Rows.Add(Txt(drTax, "PROD_ID"), Txt(drTax, "BATCH_ID"), Txt(drTax, "ELE_ID"), Num(drTax, "BASED_ON"), Num(drTax, "ELE_RATE"), Num(drTax, "ELE_VALUE"), Txt(drTax, "ELE_TYPE"))
                    ' Note-level rows merge by element id and rate, so the same element at another
                    ' rate gets its own row. For example, two CGST 6 rows of 1.50 and 0.90 become
                    ' one row of 2.40, and NetVal sums their BASED_ON. The rate is matched as
                    ' invariant text because ElPC is stored as that text.
                    Dim drFound() As DataRow = dtDoc.Select("ElId = '" & Txt(drTax, "ELE_ID") & "' AND ElPC = '" & Num(drTax, "ELE_RATE").ToString(Globalization.CultureInfo.InvariantCulture) & "'")
                    If drFound.Length = 0 Then
                        dtDoc.Rows.Add(Txt(drTax, "ELE_ID"), Txt(drTax, "ELE_NAME"), Txt(drTax, "ELE_POSITION"), Txt(drTax, "ELE_TYPE"), Num(drTax, "ELE_RATE").ToString(Globalization.CultureInfo.InvariantCulture), _
                                       Num(drTax, "ELE_VALUE"), Txt(drTax, "EFFECT"), Num(drTax, "BASED_ON"))
                    Else
                        drFound(0)("ElVal") = Val(drFound(0)("ElVal")) + Num(drTax, "ELE_VALUE")
                        drFound(0)("NetVal") = Val(drFound(0)("NetVal")) + Num(drTax, "BASED_ON")
                    End If
                Next
                ' dstTax and dstProductTax are set only here. dstSalesTax is not set, so
                ' SaveElements gets no note-level sales tax rows from this path.
                objCust.dstTax = New DataSet : objCust.dstTax.Tables.Add(dtDoc)
                objCust.dstProductTax = New DataSet : objCust.dstProductTax.Tables.Add(dtProd)
            End If
            Dim dsLines As New DataSet
            dsLines.Tables.Add(dtLines)
            Dim objNotes As New bsCDMiscelleanous
            Dim arrCust() As WSCDMiscelleanous.CustomerDetails = {objCust}
            ' The misc reason goes on empty, and the amount as the text of DocValue.
            ' bsCDMiscelleanous then saves arrCust with the lines in dsLines.
            If blnRequest Then
                Return objNotes.InsertCNDNRequest(blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, strYear, objDocDate, strRemarks, strUserId, strReasonType, "", _
                    CStr(objCust.DocValue), objCust.InvoiceId, strRefNo, objRefDate, strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, arrCust, dsLines, Nothing)
            End If
            Return objNotes.InsertCNDN(blnCN, strCompId, strLobId, strLocId, strDocType, strSubDocType, strCDDocType, strYear, objDocDate, strRemarks, strUserId, strReasonType, "", _
                CStr(objCust.DocValue), objCust.InvoiceId, strRefNo, objRefDate, strGlAcc, strStatus, strCurrency, strExchangeRate, strAccId, arrCust, dsLines, Nothing)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The price difference notes (table OpenCD), as bsCDMiscelleanous.OpenCNDN finds them.</summary>
    Public Function OpenCNDN(ByVal strCD As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal strCDReasonType As String, _
                             ByVal blnRequest As Boolean, ByVal strDocNo As String, ByVal strAccId As String, ByVal strWhere As String) As DataSet
        ' This delegates to a new bsCDMiscelleanous, so both note classes search the same tables
        ' the same way.
        Return New bsCDMiscelleanous().OpenCNDN(strCD, strLobId, strCompId, strLocId, strCDReasonType, blnRequest, strDocNo, strAccId, strWhere)
    End Function

    ''' <summary>The lines of a note (table DocSource), as bsCDMiscelleanous.DocSource gives them, with the special price party.</summary>
    Public Function DocSource(ByVal strDocId As String, ByVal strReasonType As String, ByVal blnRequest As Boolean) As DataSet
        ' This delegates to bsCDMiscelleanous.DocSource, passing the reason and blnRequest through
        ' unchanged.
        Return New bsCDMiscelleanous().DocSource(strDocId, strReasonType, blnRequest)
    End Function

    ''' <summary>The saved product-wise elements of a note (table TaxDataProductWise, the columns BillingElements gives).</summary>
    Public Function DisplayRecords(ByVal strDocId As String, ByVal strLocId As String) As DataSet
        Try
            ' Only product rows are returned, because note-level rows stored with an empty PROD_ID
            ' are filtered out. INV_ID and SEQ_ID come back empty since SndDocTax does not hold
            ' them. Missing master data falls back as in AddElement, except that the type becomes
            ' '' rather than "V". The join on SndDocument returns nothing for a document of
            ' another location.
            Return Db.GetDataSet("TaxDataProductWise", "SELECT T.PROD_ID, T.BATCH_ID, '' AS INV_ID, '' AS SEQ_ID, T.EL_ID AS ELE_ID, IFNULL(E.ELE_NAME, T.EL_ID) AS ELE_NAME, " & _
                "IFNULL(E.ELE_POSITION, CAST(T.EL_ID AS INTEGER)) AS ELE_POSITION, IFNULL(E.EFFECT, 'A') AS EFFECT, IFNULL(T.EL_TYPE, '') AS ELE_TYPE, IFNULL(T.PC, 0) AS ELE_RATE, " & _
                "IFNULL(T.BASE_VAL, 0) AS BASED_ON, IFNULL(T.EL_VAL, 0) AS ELE_VALUE, '' AS FORMULA, IFNULL(E.ACC_ID, '') AS ACC_ID " & _
                "FROM SndDocTax T JOIN SndDocument D ON D.DOC_ID = T.DOC_ID LEFT JOIN SndHoElement E ON E.ELE_ID = T.EL_ID " & _
                "WHERE T.DOC_ID = ? AND D.LOC_ID = ? AND IFNULL(T.PROD_ID, '') <> '' ORDER BY T.PROD_ID, T.BATCH_ID, T.EL_ID", strDocId & "", strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
