Imports System.Text.RegularExpressions

''' <summary>
''' Goods receipt notes (purchase P, inter-depot T, factory F, non-saleable purchase N). A GRN is a
''' SndDocument row (DOC_TYPE the screen's document type, DOC_SUB_TYPE GR) with its header in
''' SndFGRN, its lines in SndFGRNDetail and its tax elements in SndGrnTaxData; saving creates the
''' batches that are new, adds the received quantity to the batch and posts it to SndStockLedger.
''' </summary>
Partial Public Class bsPurchaseGrn

    Private Const CONST_RATES As String = "MRP, UED, NRP, TRF, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9"

    ''' <summary>
    ''' The sources a receipt of the mode comes from (first table, Source: ACC_NAME, ACC_ID):
    ''' suppliers for P and N, manufacturers for F, the other locations (by their account) for T;
    ''' and table Loc (IS_RETAIL) of the receiving location.
    ''' </summary>
    Public Function FillSource(ByVal strLocId As String, ByVal strCompId As String, ByVal strTransferMode As String, ByVal strFlag As String) As DataSet
        Try
            Dim dsSource As DataSet
            If strTransferMode = "T" Then
                dsSource = Db.GetDataSet("Source", "SELECT LOC_NAME AS ACC_NAME, IFNULL(LOC_ACC_ID, LOC_ID) AS ACC_ID, LOC_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID <> ? ORDER BY LOC_NAME", strCompId, strLocId)
            Else
                Dim strType As String = If(strTransferMode = "F", "M", "C")
                dsSource = Db.GetDataSet("Source", "SELECT ACC_NAME, ACC_ID, LOC_ID FROM SndAccounts WHERE COM_ID = ? AND ACC_TYPE = ? AND IFNULL(ACTIVE, 'Y') = 'Y' ORDER BY ACC_NAME", strCompId, strType)
            End If
            Return Db.Fill(dsSource, "Loc", "SELECT IFNULL(IS_RETAIL, 'N') AS IS_RETAIL, LOC_STATE FROM SndHoLocation WHERE LOC_ID = ? AND COM_ID = ?", strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>One column of the location's row (LOC_ACC_ID, LOC_STATE, GRNRATE_PER, UNLOADING_RATE …); Nothing when it is empty.</summary>
    Public Function GetLocationColumn(ByVal strCompId As String, ByVal strLocId As String, ByVal strColumn As String) As Object
        Try
            If Not Regex.IsMatch(strColumn, "^[A-Za-z_][A-Za-z0-9_]*$") Then Throw New ArgumentException("Invalid column " & strColumn)
            Dim objValue As Object = Db.Scalar("SELECT " & strColumn & " FROM SndHoLocation WHERE LOC_ID = ? AND COM_ID = ?", strLocId, strCompId)
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return Nothing
            Return objValue
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Const CONST_PRODUCTS As String = "SELECT P.PROD_NAME AS PROD_Name, P.PROD_CODE, P.PROD_ID, P.LOB_ID AS Lob_ID, IFNULL(L.LOB_NAME, '') AS LOB_NAME, " & _
        "IFNULL(P.RETAIL_CONV_FACTOR, 1) AS CONV_FACTOR, IFNULL(P.UCP, 'N') AS UCP, IFNULL(P.UOM, '') AS UOM, IFNULL(P.BATCH_ITEM, 'Y') AS BATCH_ITEM, " & _
        "IFNULL(P.SCHEDULED, 'N') AS SCHEDULED, T.LTAX_RATE, T.CST_RATE FROM SndHoProduct P LEFT JOIN SndHoLob L ON L.LOB_ID = P.LOB_ID " & _
        "LEFT JOIN SndHoProductTax T ON T.PROD_ID = P.PROD_ID AND T.LOC_ID = ? AND T.COM_ID = P.COM_ID " & _
        "WHERE P.COM_ID = ? AND P.LOB_ID LIKE ? AND P.PROD_ID LIKE ? AND IFNULL(P.ISACTIVE, 'Y') <> 'N'"

    ''' <summary>
    ''' The active products of the team (table HO_PROD_MAST: PROD_Name, PROD_CODE, PROD_ID, Lob_ID,
    ''' LOB_NAME, CONV_FACTOR, UCP, UOM, BATCH_ITEM, SCHEDULED and the location's LTAX_RATE).
    ''' </summary>
    Public Function GetGRNProducts(ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String, ByVal strProdId As String) As DataSet
        Try
            Return Db.GetDataSet("HO_PROD_MAST", CONST_PRODUCTS & " ORDER BY P.PROD_NAME", strLocId, strCompId, strLobId, strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The open purchase orders of a supplier (documents of type PO): PurchaseOrderID, BalanceQty, DocumentNumber, ACC_ID.</summary>
    Public Function GetPONo(ByVal strAccId As String, ByVal strLocId As String) As DataSet
        Try
            Return Db.GetDataSet("PO", "SELECT DOC_ID AS PurchaseOrderID, 0 AS BalanceQty, USER_DOC_NO AS DocumentNumber, ACC_ID FROM SndDocument WHERE DOC_TYPE = 'PO' AND ACC_ID = ? AND LOC_ID = ? AND IFNULL(STATUS, '') <> 'C' ORDER BY DOC_NO", strAccId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The products a purchase order may bring (the team's products, with BalanceQty and BATCH_ID columns).</summary>
    Public Function GetPOProducts(ByVal strPONo As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("HO_PROD_MAST", "SELECT X.*, 0 AS BalanceQty, '' AS BATCH_ID, '' AS StandardId FROM (" & CONST_PRODUCTS & ") X ORDER BY X.PROD_Name", strLocId, strCompId, strLobId, "%")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when the database is a head office's: it holds no depot.</summary>
    Public Function IsHodatabase() As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoLocation WHERE IFNULL(LOC_TYPE_ID, '') <> 'H'")) = 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Rates of the batch (or, for a new batch, of the product's latest batch) with the state names.</summary>
    Private Function BatchRates(ByVal strLocId As String, ByVal strProdId As String, ByVal strBatchId As String) As DataTable
        Dim ds As DataSet = Db.GetDataSet("BatchRate", "SELECT R.STATE_ID, IFNULL(S.STATE_NAME, R.STATE_ID) AS STATE_NAME, R.PROD_ID, R.BATCH_ID, " & _
            "IFNULL(R.MRP, 0) AS MRP, IFNULL(R.UED, 0) AS UED, IFNULL(R.NRP, 0) AS NRP, IFNULL(R.TRF, 0) AS TRF, IFNULL(R.RATE1, 0) AS RATE1, IFNULL(R.RATE2, 0) AS RATE2, " & _
            "IFNULL(R.RATE3, 0) AS RATE3, IFNULL(R.RATE4, 0) AS RATE4, IFNULL(R.RATE5, 0) AS RATE5, IFNULL(R.RATE6, 0) AS RATE6, IFNULL(R.RATE7, 0) AS RATE7, " & _
            "IFNULL(R.RATE8, 0) AS RATE8, IFNULL(R.RATE9, 0) AS RATE9 FROM SndBatchRate R LEFT JOIN SndHoState S ON S.STATE_ID = R.STATE_ID " & _
            "WHERE R.LOC_ID = ? AND R.PROD_ID = ? AND R.BATCH_ID = ? ORDER BY STATE_NAME", strLocId, strProdId, strBatchId)
        Return ds.Tables("BatchRate")
    End Function

    ''' <summary>The batch of the product's most recent receipt or creation at the location; "" when it has none.</summary>
    Friend Shared Function LatestBatch(ByVal strLocId As String, ByVal strProdId As String, ByVal strExceptBatch As String) As String
        Return CStr(bsBatchMaster.Nz(Db.Scalar("SELECT B.BATCH_ID FROM SndBatch B WHERE B.LOC_ID = ? AND B.PROD_ID = ? AND B.BATCH_ID <> ? " & _
            "AND EXISTS (SELECT 1 FROM SndBatchRate R WHERE R.LOC_ID = B.LOC_ID AND R.PROD_ID = B.PROD_ID AND R.BATCH_ID = B.BATCH_ID) " & _
            "ORDER BY IFNULL(B.LOG_DATE, '') DESC, IFNULL(B.MFG_DATE, '') DESC LIMIT 1", strLocId, strProdId, strExceptBatch), ""))
    End Function

    ''' <summary>
    ''' Looks a batch of a product up at the location. True when it exists (tables Batch and
    ''' BatchRate; blnHaveExpDate when it carries its dates; strMessage set when it is held).
    ''' False when it does not: with blnExists and strMessage asking to create it, and BatchRate
    ''' holding the prices of the product's latest batch, which the new batch takes; or with
    ''' blnExists False when the product is unknown. A line checked with its dates passes when another
    ''' location holds the batch.
    ''' </summary>
    Public Function Check_Batch(ByVal strCompId As String, ByVal strLobId As String, ByVal strLocId As String, ByVal strProdId As String, ByVal objLoginDate As Object, ByRef dsBatch As DataSet, ByVal strStateId As String, ByVal strBatchId As String, ByVal strMfgName As String, ByVal strMfgType As String, ByRef blnExists As Boolean, ByVal objExpDate As Object, ByVal objMfgDate As Object, ByRef blnHaveExpDate As Boolean, ByRef strMessage As String) As Boolean
        Try
            strMessage = ""
            dsBatch = Db.GetDataSet("Batch", "SELECT * FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProdId, strBatchId)
            If dsBatch.Tables("Batch").Rows.Count > 0 Then
                Dim drBatch As DataRow = dsBatch.Tables("Batch").Rows(0)
                blnExists = True
                blnHaveExpDate = Not IsDBNull(drBatch("EXP_DATE"))
                dsBatch.Tables.Add(BatchRates(strLocId, strProdId, strBatchId).Copy())
                If CStr(bsBatchMaster.Nz(drBatch("BATCH_HOLD"), "N")) = "Y" Then strMessage = "Batch " & strBatchId & " is on hold"
                Return True
            End If
            blnHaveExpDate = False
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoProduct WHERE PROD_ID = ? AND COM_ID = ?", strProdId, strCompId)) = 0 Then
                blnExists = False
                dsBatch.Tables.Add(BatchRates(strLocId, strProdId, "").Copy())
                Return False
            End If
            blnExists = True
            ' The inter-depot GRN's save checks each line with its dates (a lookup passes #1/1/1899#): a batch that the sender holds passes, the save creates it here.
            If CStr(objExpDate) <> "#1/1/1899#" AndAlso CInt(Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE PROD_ID = ? AND BATCH_ID = ?", strProdId, strBatchId)) > 0 Then Return True
            dsBatch.Tables.Add(BatchRates(strLocId, strProdId, LatestBatch(strLocId, strProdId, strBatchId)).Copy())
            strMessage = "Batch " & strBatchId & " does not exist." & vbCrLf & "Create New Batch ?"
            Return False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Checks the batches of several lines (first table: PROD_ID, BATCH_ID …): False with the
    ''' first missing or held batch named in strError; dsBatch gets table Batch of those found.
    ''' </summary>
    Public Function Check_Batch1(ByVal strCompId As String, ByVal strLocId As String, ByVal dsLines As DataSet, ByVal objLoginDate As Object, ByRef dsBatch As DataSet, ByVal strStateId As String, ByVal strMfgName As String, ByVal strMfgType As String, ByVal blnFlag As Boolean, ByRef strError As String) As Boolean
        Try
            strError = ""
            dsBatch = New DataSet
            Db.Fill(dsBatch, "Batch", "SELECT * FROM SndBatch WHERE 1 = 0")
            For Each drLine As DataRow In dsLines.Tables(0).Rows
                Dim strProd As String = CStr(bsBatchMaster.Nz(drLine("PROD_ID"), ""))
                Dim strBatch As String = CStr(bsBatchMaster.Nz(drLine("BATCH_ID"), ""))
                Dim dsOne As DataSet = Db.GetDataSet("Batch", "SELECT * FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)
                If dsOne.Tables(0).Rows.Count = 0 Then
                    strError = "Batch " & strBatch & " of product " & strProd & " does not exist"
                    Return False
                End If
                If CStr(bsBatchMaster.Nz(dsOne.Tables(0).Rows(0)("BATCH_HOLD"), "N")) = "Y" Then
                    strError = "Batch " & strBatch & " of product " & strProd & " is on hold"
                    Return False
                End If
                dsBatch.Tables("Batch").ImportRow(dsOne.Tables(0).Rows(0))
            Next
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' True (with the reason in strError) when the location already holds a receipt of the mode
    ''' for this reference (STN / invoice) number from the same source.
    ''' </summary>
    Public Function IsUniqueStnNo(ByVal strLocId As String, ByVal strCompId As String, ByVal strRefNo As String, ByVal strTransferMode As String, ByVal strAccId As String, ByVal objRefDate As Object, ByRef strError As String) As Boolean
        Try
            strError = ""
            Dim objDocNo As Object = Db.Scalar("SELECT D.USER_DOC_NO FROM SndFGRN G JOIN SndDocument D ON D.DOC_ID = G.DOC_ID WHERE G.LOC_ID = ? AND G.COM_ID = ? AND UPPER(G.REF_NO) = UPPER(?) AND G.TRF_MODE = ? AND G.ACC_ID = ? AND IFNULL(D.STATUS, '') <> 'R'", strLocId, strCompId, Trim(strRefNo), strTransferMode, strAccId)
            If objDocNo Is Nothing OrElse IsDBNull(objDocNo) Then Return False
            strError = "Reference No. " & strRefNo & " is already entered in GRN No. " & CStr(objDocNo)
            Return True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Shared Function Num(ByVal objValue As Object) As Double
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return 0
        Return Val(CStr(objValue))
    End Function

    Private Shared Function Txt(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        Return CStr(objValue)
    End Function

    ''' <summary>
    ''' Saves a receipt in one transaction: the document, its header and lines, new batches with
    ''' the line's prices, the received quantity on the batch and in the stock ledger, and the tax
    ''' elements. Returns "GRN No. n Saved Successfully", or the reason it was not saved.
    ''' </summary>
    Public Function InsertGrn(ByVal strTransferMode As String, ByVal objLocalsap As Object, ByVal strDocType As String, ByVal strDocSubType As String, ByVal blnFlag As Boolean, ByVal strLocId As String, ByVal objSource As Object, ByVal strCompId As String, ByVal strLobId As String, ByVal strYear As String, ByVal objLoginDate As Object, ByVal strUserId As String, ByVal objDocDate As Object, _
            ByVal objRemark As Object, ByVal objRefNo As Object, ByVal objRefDate As Object, ByVal objGpNo As Object, ByVal objGpDate As Object, ByVal objGrnValue As Object, ByVal objLrNo As Object, ByVal objLrDate As Object, ByVal objStnValue As Object, ByVal objShippers As Object, ByVal objTransporter As Object, ByVal dsDetail As DataSet, _
            ByVal objTaxableCharges As Object, ByVal objUnloadingRate As Object, ByVal objOtherCharges As Object, ByVal dsTax As DataSet, ByVal objAccId As Object, ByVal objLocAccId As Object, ByVal objStnId As Object, ByVal strCurrency As String, ByVal objExchangeRate As Object, ByVal objReasonId As Object) As String
        Try
            If dsDetail Is Nothing OrElse dsDetail.Tables.Count = 0 OrElse dsDetail.Tables(0).Rows.Count = 0 Then Return "No product lines to save"
            If Txt(objAccId) = "" Then Return "Select the source of the goods"
            Dim dtDoc As Date = CDate(bsBatchMaster.ToDate(objDocDate))
            Dim strState As String = CStr(bsBatchMaster.Nz(Db.Scalar("SELECT LOC_STATE FROM SndHoLocation WHERE LOC_ID = ?", strLocId), ""))

            ' The tax summary is the table that carries the running net (the dialog's grid).
            Dim dtTaxSummary As DataTable = Nothing
            Dim dtTaxProduct As DataTable = Nothing
            If Not dsTax Is Nothing Then
                For Each dt As DataTable In dsTax.Tables
                    If dt.Columns.Contains("NetValue") Then dtTaxSummary = dt
                Next
                If dsTax.Tables.Contains("TaxDataProductWise") Then dtTaxProduct = dsTax.Tables("TaxDataProductWise")
            End If
            Dim dblDocAmt As Double = Num(objGrnValue)
            If Not dtTaxSummary Is Nothing AndAlso dtTaxSummary.Rows.Count > 0 Then
                dblDocAmt = 0
                For Each drTax As DataRow In dtTaxSummary.Rows
                    If Txt(drTax("ELE_ID")) = "10" Then Continue For
                    dblDocAmt += If(Txt(drTax("EFFECT")).Contains("-") OrElse Txt(drTax("EFFECT")) = "D", -Num(drTax("ELE_VALUE")), Num(drTax("ELE_VALUE")))
                Next
            End If

            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    Dim intDocNo As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(DOC_NO), 0) + 1 FROM SndDocument WHERE COM_ID = ? AND LOC_ID = ? AND DOC_TYPE = ?", strCompId, strLocId, strDocType))
                    Dim strDocId As String = strLocId & strDocType & strYear & Format(intDocNo, "000000")
                    Db.Execute(cn, "INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, ORDER_REF_NO, ORDER_REF_DATE, REMARKS, STATUS, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'A', ?, ?)", _
                        strDocId, strCompId, strLocId, strLobId, strDocType, strDocSubType, intDocNo, CStr(intDocNo), dtDoc, Txt(objAccId), Math.Round(dblDocAmt, 2), Txt(objRefNo), bsBatchMaster.ToDate(objRefDate), Txt(objRemark), strUserId, Now)
                    ' The reference box's tag names its field (REF_NO) until a note is viewed (then the note's id):
                    ' a receipt without a note keeps the reference number the form passes there.
                    Db.Execute(cn, "INSERT INTO SndFGRN (DOC_ID, COM_ID, LOC_ID, LOB_ID, TRF_MODE, ACC_ID, SOURCE_NAME, REF_NO, REF_DATE, GP_NO, GP_DATE, LR_NO, LR_DATE, CARRIER, STN_VALUE, NO_OF_SHIPPERS, TAXABLE_CHARGES, TAX_AMOUNT, OTHER_CHARGES, REASON_ID, STN_ID, LOC_ACC_ID, CURRENCY_ID, EXCHANGE_RATE, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                        strDocId, strCompId, strLocId, strLobId, strTransferMode, Txt(objAccId), Txt(objSource), Trim(Txt(objRefNo)), bsBatchMaster.ToDate(objRefDate), Txt(objGpNo), bsBatchMaster.ToDate(objGpDate), Txt(objLrNo), bsBatchMaster.ToDate(objLrDate), Txt(objTransporter), _
                        Num(objStnValue), Num(objShippers), Num(objTaxableCharges), Num(objUnloadingRate), Num(objOtherCharges), Txt(objReasonId), If(Txt(objStnId) = "REF_NO", Trim(Txt(objRefNo)), Txt(objStnId)), Txt(objLocAccId), strCurrency, If(Num(objExchangeRate) = 0, 1, Num(objExchangeRate)), strUserId, Now)

                    Dim intSeq As Integer = 0
                    For Each drLine As DataRow In dsDetail.Tables(0).Rows
                        intSeq += 1
                        Dim strProd As String = Txt(drLine("PROD_ID"))
                        Dim strBatch As String = Txt(drLine("BATCH_ID"))
                        Dim strLineLob As String = If(Txt(drLine("LOB_ID")) = "", strLobId, Txt(drLine("LOB_ID")))
                        Dim dblRecQty As Double = Num(drLine("REF_QTY"))
                        Dim objMfg As Object = bsBatchMaster.ToDate(drLine("MFG_DATE"))
                        Dim objExp As Object = bsBatchMaster.ToDate(drLine("EXP_DATE"))
                        Dim dblProdVal As Double = If(Txt(drLine("PROD_VAL")) = "", (Num(drLine("IN_QTY")) - Num(drLine("FREE_QTY"))) * Num(drLine("Rate")), Num(drLine("PROD_VAL")))
                        Db.Execute(cn, "INSERT INTO SndFGRNDetail (DOC_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, PROD_ID, BATCH_ID, UOM, INDENT_ID, IN_QTY, REF_QTY, FREE_QTY, DISC_RATE, NRP, MRP, UED, TRF, RATE, RATE1, RATE2, RATE3, RATE4, RATE5, RATE6, RATE7, RATE8, RATE9, MFG_DATE, EXP_DATE, BATCH_ITEM, PROD_VAL, GRA_UNITS, MFG_NAME, UCP, IS_BARCODE, CARTONS, LOOSES, PO_ID, PO_NO, STANDARD_ID) " & _
                            "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                            strDocId, intSeq, strCompId, strLocId, strLineLob, strProd, strBatch, Txt(drLine("UOM")), Txt(drLine("INDENT_ID")), Num(drLine("IN_QTY")), dblRecQty, Num(drLine("FREE_QTY")), Num(drLine("DISC_RATE")), _
                            Num(drLine("NRP")), Num(drLine("MRP")), Num(drLine("UED")), Num(drLine("TRF")), Num(drLine("Rate")), Num(drLine("RATE1")), Num(drLine("RATE2")), Num(drLine("RATE3")), Num(drLine("RATE4")), Num(drLine("RATE5")), Num(drLine("RATE6")), Num(drLine("RATE7")), Num(drLine("RATE8")), Num(drLine("RATE9")), _
                            objMfg, objExp, Txt(drLine("BATCH_ITEM")), dblProdVal, If(Num(drLine("GRA_UNITS")) = 0, 1, Num(drLine("GRA_UNITS"))), Txt(drLine("MFG_NAME")), Txt(drLine("UCP")), Txt(drLine("IS_BARCODE")), Num(drLine("CARTONS")), Num(drLine("LOOSES")), Txt(drLine("PO_ID")), Txt(drLine("PO_NO")), Txt(drLine("StandardID")))

                        ' A batch first received here is created with the line's dates and prices.
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatch WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)) = 0 Then
                            Db.Execute(cn, "INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, MFG_NAME, REF_NO, REF_DATE, QTY, USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0, ?, ?)", _
                                strCompId, strLineLob, strLocId, strProd, strBatch, objMfg, objExp, Txt(drLine("MFG_NAME")), strDocId, dtDoc, strUserId, Now)
                        End If
                        If strState <> "" AndAlso CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndBatchRate WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", strLocId, strProd, strBatch)) = 0 Then
                            Db.Execute(cn, "INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, " & CONST_RATES & ", USER_ID, LOG_DATE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                                strCompId, strLineLob, strLocId, strProd, strBatch, strState, Num(drLine("MRP")), Num(drLine("UED")), Num(drLine("NRP")), Num(drLine("TRF")), Num(drLine("RATE1")), Num(drLine("RATE2")), Num(drLine("RATE3")), Num(drLine("RATE4")), Num(drLine("RATE5")), Num(drLine("RATE6")), Num(drLine("RATE7")), Num(drLine("RATE8")), Num(drLine("RATE9")), strUserId, Now)
                        End If
                        ' Non-saleable goods are posted to the ledger but not added to the saleable batch stock.
                        If strTransferMode <> "N" Then
                            Db.Execute(cn, "UPDATE SndBatch SET QTY = IFNULL(QTY, 0) + ? WHERE LOC_ID = ? AND PROD_ID = ? AND BATCH_ID = ?", dblRecQty, strLocId, strProd, strBatch)
                        End If
                        Db.Execute(cn, "INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", strCompId, strLineLob, strLocId, strDocId, dtDoc, strProd, strBatch, dblRecQty)
                    Next

                    If Not dtTaxSummary Is Nothing Then SaveTaxRows(cn, strDocId, dtTaxSummary, True)
                    If Not dtTaxProduct Is Nothing Then SaveTaxRows(cn, strDocId, dtTaxProduct, False)
                    tx.Commit()
                    Return "GRN No. " & intDocNo & " Saved Successfully"
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Private Sub SaveTaxRows(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strDocId As String, ByVal dtTax As DataTable, ByVal blnSummary As Boolean)
        Dim intSeq As Integer = 0
        For Each drTax As DataRow In dtTax.Rows
            intSeq += 1
            Dim strEffect As String = Txt(drTax("EFFECT"))
            strEffect = If(strEffect.Contains("-") OrElse strEffect = "D", "D", "A")
            Db.Execute(cn, "INSERT INTO SndGrnTaxData (DOC_ID, PROD_ID, BATCH_ID, SEQ_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, ELE_TYPE, ELE_RATE, BASED_ON, ELE_VALUE, FORMULA, ACC_ID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
                strDocId, If(blnSummary, "", Txt(drTax("PROD_ID"))), If(blnSummary, "", Txt(drTax("BATCH_ID"))), intSeq, Txt(drTax("ELE_ID")), Txt(drTax("ELE_NAME")), Num(drTax("ELE_POSITION")), strEffect, Txt(drTax("ELE_TYPE")), _
                Num(drTax("ELE_RATE")), Num(drTax("BASED_ON")), Num(drTax("ELE_VALUE")), Txt(drTax("FORMULA")), Txt(drTax("ACC_ID")))
        Next
    End Sub

    ''' <summary>
    ''' The receipts of the document type at the location (table OpenGrn), narrowed by the
    ''' screen's own conditions on SndDocument and SndFGRN, newest first.
    ''' </summary>
    Public Function OpenGrn(ByVal strDocType As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strYear As String, ByVal objLocalsap As Object, ByVal strTransferMode As String, ByVal strCondition As String) As DataSet
        Try
            Return Db.GetDataSet("OpenGrn", "SELECT SndDocument.DOC_ID AS Doc_ID, SndDocument.USER_DOC_NO AS Doc_No, SndDocument.USER_DOC_NO AS User_Doc_No, SndDocument.DOC_DATE AS Doc_Date, " & _
                "IFNULL(SndDocument.DOC_AMT, 0) AS DOC_VALUE, IFNULL(SndDocument.REMARKS, '') AS Remarks, SndFGRN.ACC_ID, " & _
                "IFNULL(A.ACC_NAME, IFNULL(L.LOC_NAME, IFNULL(SndFGRN.SOURCE_NAME, ''))) AS Acc_Name, IFNULL(SndFGRN.REF_NO, '') AS REF_NO, SndFGRN.REF_DATE, " & _
                "IFNULL(SndFGRN.GP_NO, '') AS GP_NO, SndFGRN.GP_DATE, IFNULL(SndFGRN.LR_NO, '') AS LR_NO, SndFGRN.LR_DATE, IFNULL(SndFGRN.CARRIER, '') AS CARRIER, " & _
                "IFNULL(SndFGRN.NO_OF_SHIPPERS, 0) AS NO_OF_SHIPPERS, IFNULL(SndFGRN.STN_VALUE, 0) AS STN_VALUE, IFNULL(SndFGRN.TAX_AMOUNT, 0) AS TAX_AMOUNT, " & _
                "IFNULL(SndFGRN.OTHER_CHARGES, 0) AS OTHER_CHARGES, IFNULL(SndFGRN.TAXABLE_CHARGES, 0) AS TAXABLE_CHARGES, IFNULL(SndFGRN.REASON_ID, '') AS REASON_ID, " & _
                "IFNULL(R.REASON_NAME, '') AS Reason_Name, SndDocument.LOB_ID " & _
                "FROM SndDocument JOIN SndFGRN ON SndFGRN.DOC_ID = SndDocument.DOC_ID LEFT JOIN SndAccounts A ON A.ACC_ID = SndFGRN.ACC_ID " & _
                "LEFT JOIN SndHoLocation L ON L.LOC_ACC_ID = SndFGRN.ACC_ID LEFT JOIN SndHoReason R ON R.REASON_ID = SndFGRN.REASON_ID " & _
                "WHERE SndDocument.DOC_TYPE = ? AND SndDocument.LOC_ID = ? AND SndDocument.COM_ID = ? " & strCondition & " ORDER BY SndDocument.DOC_NO DESC", strDocType, strLocId, strCompId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    Friend Shared Function TaxDetailsSql() As String
        Return "SELECT DOC_ID, PROD_ID, BATCH_ID, SEQ_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, ELE_TYPE, ELE_RATE, BASED_ON, ELE_VALUE, FORMULA, ACC_ID FROM SndGrnTaxData "
    End Function

    ''' <summary>The lines of a receipt (table StockLedger) and its tax elements (table TaxDetails).</summary>
    Public Function OpenStockLedger(ByVal strDocType As String, ByVal strLocId As String, ByVal strCompId As String, ByVal strDocId As String) As DataSet
        Try
            Dim ds As DataSet = Db.GetDataSet("StockLedger", "SELECT D.DOC_ID, D.PROD_ID, P.PROD_CODE, P.PROD_NAME, P.GRA_UOM, D.BATCH_ID, D.GRA_UNITS, " & _
                "CASE WHEN D.MFG_DATE IS NULL THEN NULL ELSE strftime('%m/%Y', D.MFG_DATE) END AS MFG_DATE, CASE WHEN D.EXP_DATE IS NULL THEN NULL ELSE strftime('%m/%Y', D.EXP_DATE) END AS EXP_DATE, " & _
                "D.IN_QTY, D.REF_QTY, D.FREE_QTY AS Free_Qty, IFNULL(P.RETAIL_CONV_FACTOR, 1) AS RETAIL_CONV_FACTOR, D.DISC_RATE, D.RATE AS Rate, D.MRP, D.NRP, D.TRF, " & _
                "D.RATE1, D.RATE2, D.RATE3, D.RATE4, D.RATE5, D.RATE6, D.RATE7, D.RATE8, D.RATE9, IFNULL(L.LOB_NAME, '') AS LOB_NAME, D.LOB_ID, IFNULL(D.BATCH_ITEM, 'Y') AS BATCH_ITEM, " & _
                "IFNULL(D.UCP, 'N') AS UCP, D.CARTONS, D.LOOSES, IFNULL(D.PO_NO, '') AS PO_NO, IFNULL(D.PO_ID, '') AS PO_ID, D.PROD_VAL " & _
                "FROM SndFGRNDetail D JOIN SndDocument X ON X.DOC_ID = D.DOC_ID LEFT JOIN SndHoProduct P ON P.PROD_ID = D.PROD_ID LEFT JOIN SndHoLob L ON L.LOB_ID = D.LOB_ID " & _
                "WHERE D.DOC_ID = ? AND X.DOC_TYPE = ? AND X.LOC_ID = ? AND X.COM_ID = ? ORDER BY D.SEQ_ID", strDocId, strDocType, strLocId, strCompId)
            Return Db.Fill(ds, "TaxDetails", TaxDetailsSql() & "WHERE DOC_ID = ? AND PROD_ID = '' ORDER BY ELE_POSITION, ELE_ID", strDocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
