''' <summary>
''' The product master (SndHoProduct) with its attribute picks (SndHoProductAttb) and the contents
''' of combination packs (SndHoProductCombi). FrmProductMaster calls it as bsProduct and BSProduct,
''' one class to VB.
''' </summary>
Partial Public Class bsProduct

    ''' <summary>
    ''' Products of the team (and product id, both LIKE patterns) that also meet strCondition, a
    ''' condition the form builds (e.g. "Prod_name Like 'AB%'"); blnBatches adds a table "Batch"
    ''' with the batch numbers (column Name).
    ''' </summary>
    Public Function OpenProduct(ByVal strLobId As String, ByVal strProdId As String, ByVal strCondition As String, ByVal blnAll As Boolean, ByVal blnBatches As Boolean) As DataSet
        ' Both filters are LIKE patterns, so "%" for strLobId or strProdId matches every team or
        ' product; the values bind to the question marks in order.
        Dim dsProduct As DataSet
        Dim strSql As String
        Try
            strSql = "SELECT * FROM SndHoProduct WHERE LOB_ID LIKE ? AND PROD_ID LIKE ?"
            ' strCondition is appended verbatim inside parentheses, so an OR within it stays bound
            ' to the team and id filters; blank or spaces-only adds nothing.
            If Trim(strCondition) <> "" Then strSql &= " AND (" & strCondition & ")"
            ' Without blnAll only rows whose ISACTIVE is exactly 'Y' come back; a NULL ISACTIVE
            ' fails the test too.
            If Not blnAll Then strSql &= " AND ISACTIVE = 'Y'"
            ' The order clause goes last, after every optional condition; the result table is
            ' named Product.
            dsProduct = Db.GetDataSet("Product", strSql & " ORDER BY PROD_NAME", strLobId, strProdId)
            If blnBatches Then
                ' The batch list holds every distinct batch id in SndBatch, not only those of the
                ' products returned.
                Db.Fill(dsProduct, "Batch", "SELECT DISTINCT BATCH_ID AS Name FROM SndBatch ORDER BY BATCH_ID")
            End If
            Return dsProduct
        Catch ex As Exception
            ' Only the message survives the rewrap; the original exception type and stack trace
            ' are not kept.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>1 when another product (an id other than strProdId) already has the name, else 0.</summary>
    Public Function OpenProductDet(ByVal strProdId As String, ByVal strProdName As String) As Integer
        Try
            ' Both sides are trimmed and the comparison ignores case, so "  abc " clashes with a
            ' stored "ABC"; excluding strProdId lets a product keep its own name on update.
            If CInt(Db.Scalar("SELECT COUNT(*) FROM SndHoProduct WHERE UPPER(TRIM(PROD_NAME)) = UPPER(?) AND PROD_ID <> ?", Trim(strProdName), Trim(strProdId))) > 0 Then Return 1
            Return 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Products with the given code (and id, when one is given).</summary>
    Public Function OpenProductCheck(ByVal strProdCode As String, ByVal strProdId As String) As DataSet
        Try
            ' A blank id becomes "%", so any product with the code is returned; a given id limits
            ' the check to that product.
            If Trim(strProdId) = "" Then strProdId = "%"
            ' The code is trimmed and matched with equality, not LIKE.
            Return Db.GetDataSet("Product", "SELECT * FROM SndHoProduct WHERE PROD_CODE = ? AND PROD_ID LIKE ?", Trim(strProdCode), strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' True when any row in SndBatch carries the product id; the id is matched exactly and is not
    ''' trimmed.
    ''' </summary>
    Public Function IsProductInbatch(ByVal strProdId As String) As Boolean
        Try
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndBatch WHERE PROD_ID = ?", strProdId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True once stock of the product has moved (a row in the stock ledger).</summary>
    Public Function IsProductInTransact(ByVal strProdId As String) As Boolean
        Try
            ' Any ledger row counts, whatever its quantity or direction.
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndStockLedger WHERE PROD_ID = ?", strProdId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The sales rates (batch rates) of the product.</summary>
    Public Function GetRate(ByVal strProdId As String) As DataSet
        Try
            ' Every rate row of the product, in table BatchRate; no order is imposed.
            Return Db.GetDataSet("BatchRate", "SELECT * FROM SndBatchRate WHERE PROD_ID = ?", strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Every product attribute (Prod_Attb_ID, Prod_Attb_Name).</summary>
    Public Function OpenProdAtrb() As DataSet
        Try
            ' The aliases match the column names that GetAttributes returns.
            Return Db.GetDataSet("Attributes", "SELECT PROD_ATTB_ID AS Prod_Attb_ID, PROD_ATTB_NAME AS Prod_Attb_Name FROM SndHoProdAttribute ORDER BY PROD_ATTB_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The analysis values of one attribute.</summary>
    Public Function OpenProductAnalysis(ByVal strAttbId As String) As DataSet
        Try
            ' Rows come sorted by name; an unknown attribute id gives an empty Analysis table.
            Return Db.GetDataSet("Analysis", "SELECT PROD_ANAL_NAME AS Prod_Anal_Name, PROD_ANAL_ID AS Prod_Anal_ID, PROD_ATTB_ID AS Prod_Attb_ID FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", strAttbId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The attribute picks of a product, with the attribute and analysis names.</summary>
    Public Function GetAttributes(ByVal strProdId As String) As DataSet
        Try
            ' The LEFT JOINs keep a pick whose attribute or analysis row is gone; its name then
            ' comes back DBNull and, in SQLite, sorts before every name.
            Return Db.GetDataSet("Attributes", "SELECT A.PROD_ATTB_ID AS Prod_Attb_ID, T.PROD_ATTB_NAME AS Prod_Attb_Name, A.PROD_ANAL_ID AS Prod_Anal_ID, N.PROD_ANAL_NAME AS Prod_Anal_Name " &
                "FROM SndHoProductAttb A LEFT JOIN SndHoProdAttribute T ON T.PROD_ATTB_ID = A.PROD_ATTB_ID LEFT JOIN SndHoProdAnalysis N ON N.PROD_ANAL_ID = A.PROD_ANAL_ID " &
                "WHERE A.PROD_ID = ? ORDER BY T.PROD_ATTB_NAME", strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the same DataSet as GetAttributes, with table Attributes.
    ''' </summary>
    Public Function OpenAttributes(ByVal strProdId As String) As DataSet
        Return GetAttributes(strProdId)
    End Function

    ''' <summary>The products of a combination pack: PROD_ID, PROD_CODE, PROD_NAME (of the part), Batch_ID, QTY, FREE_QTY.</summary>
    Public Function GetProdCombination(ByVal strProdId As String) As DataSet
        Try
            ' The part's id is aliased PROD_ID here, while SaveProduct reads it from a
            ' COMBI_PROD_ID column of CombiProducts. A part missing from SndHoProduct still
            ' appears, with a null code and name. Ordering by ROWID follows the order in which
            ' SaveProduct inserted the rows.
            Return Db.GetDataSet("CombiProducts", "SELECT C.COMBI_PROD_ID AS PROD_ID, P.PROD_CODE, P.PROD_NAME, C.BATCH_ID AS Batch_ID, C.QTY, C.FREE_QTY " &
                "FROM SndHoProductCombi C LEFT JOIN SndHoProduct P ON P.PROD_ID = C.COMBI_PROD_ID WHERE C.PROD_ID = ? ORDER BY C.ROWID", strProdId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds the product of dsProduct (tables Product, ProductDetails, CombiProducts) under a new id.</summary>
    Public Function InsertProduct(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal dsProduct As DataSet, ByVal strSystemIp As String) As String
        Try
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The next number is one above the largest numeric suffix of ids starting with
                    ' P, padded to five digits: with P00041 the highest, the id is P00042; with
                    ' none it is P00001. It is read on the same connection inside the transaction,
                    ' before the insert.
                    Dim strProdId As String = "P" & Format(CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(SUBSTR(PROD_ID, 2) AS INTEGER)), 0) + 1 FROM SndHoProduct WHERE PROD_ID LIKE 'P%'")), "00000")
                    ' Only the keys and creation fields are inserted; SaveProduct's UPDATE then
                    ' writes every other column, so adding and editing share one path.
                    Db.Execute(cn, "INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?)", strCompId, strLobId, strProdId, strUserId, Date.Now)
                    SaveProduct(cn, strProdId, strUserId, dsProduct)
                    ' Leaving the Using without this commit, as when SaveProduct throws, disposes
                    ' the transaction uncommitted, so no part of the product is kept.
                    tx.Commit()
                    Return "Product saved. Product ID : " & strProdId
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites an existing product, whose id is read from the first row of table Product, and
    ''' replaces its attribute picks and pack contents in one transaction.
    ''' </summary>
    Public Function UpdateProduct(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal dsProduct As DataSet, ByVal strSystemIp As String) As String
        Try
            ' The id is trimmed; an empty Product table throws here, before any connection opens.
            Dim strProdId As String = Trim(dsProduct.Tables("Product").Rows(0)("PROD_ID").ToString)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    SaveProduct(cn, strProdId, strUserId, dsProduct)
                    tx.Commit()
                    Return "Product " & strProdId & " updated."
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes the first Product row over the row with strProdId, then replaces the product's
    ''' attribute and pack rows with those of ProductDetails and CombiProducts. It runs on the
    ''' caller's connection inside the caller's open transaction, so the three steps commit or roll
    ''' back together.
    ''' </summary>
    Private Sub SaveProduct(ByVal cn As Mono.Data.Sqlite.SqliteConnection, ByVal strProdId As String, ByVal strUserId As String, ByVal dsProduct As DataSet)
        ' Only the first row is read; each value goes through Value, because the row holds the
        ' form's SQL-literal text.
        Dim dr As DataRow = dsProduct.Tables("Product").Rows(0)
        ' Several source columns carry names different from the table columns (RgaUOM, RgaUnits,
        ' COMBIPACK, LICENSE, HSNCode); a missing column throws and the whole save rolls back.
        ' MODIFIED_BY and MODIFIED_DATE are set on every save, including a new product.
        Db.Execute(cn, "UPDATE SndHoProduct SET PROD_CODE = ?, PROD_NAME = ?, PROD_SHORT_NAME = ?, COMPOSITE = ?, BATCH_ITEM = ?, SCHEDULED = ?, UCP = ?, PROD_EXP_MONTH = ?, " &
            "PROD_IDENTITY = ?, UOM = ?, BATCH_MASK = ?, SO_UOM = ?, SO_UNITS = ?, GRA_UOM = ?, GRA_UNITS = ?, WEIGHT = ?, VOLUME = ?, PROD_NEAR_EXP_MONTH = ?, SHIPPER_ID = ?, " &
            "SHIPPER_UNITS = ?, RGA_UOM = ?, RGA_UNITS = ?, ISACTIVE = ?, PACKS_PER_CARTON = ?, CARTON_PER_SHIPPER = ?, STCK_MARGIN = ?, ISCOMBI_PACK = ?, LICENSE_NO = ?, " &
            "HSNCODE = ?, RETAIL_CONV_FACTOR = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE PROD_ID = ?",
            Value(dr("PROD_CODE")), Value(dr("PROD_NAME")), Value(dr("PROD_SHORT_NAME")), Value(dr("COMPOSITE")), Value(dr("BATCH_ITEM")), Value(dr("SCHEDULED")),
            Value(dr("UCP")), Value(dr("PROD_EXP_MONTH")), Value(dr("PROD_IDENTITY")), Value(dr("UOM")), Value(dr("BATCH_MASK")), Value(dr("SO_UOM")),
            Value(dr("SO_UNITS")), Value(dr("GRA_UOM")), Value(dr("GRA_UNITS")), Value(dr("WEIGHT")), Value(dr("VOLUME")), Value(dr("PROD_NEAR_EXP_MONTH")),
            Value(dr("SHIPPER_ID")), Value(dr("SHIPPER_UNITS")), Value(dr("RgaUOM")), Value(dr("RgaUnits")), Value(dr("ISACTIVE")), Value(dr("PACKS_PER_CARTON")),
            Value(dr("CARTON_PER_SHIPPER")), Value(dr("STCK_MARGIN")), Value(dr("COMBIPACK")), Value(dr("LICENSE")), Value(dr("HSNCode")),
            Value(dr("RETAIL_CONV_FACTOR")), strUserId, Date.Now, strProdId)
        ' Delete then insert replaces the whole set, so an empty ProductDetails table clears every
        ' pick of the product.
        Db.Execute(cn, "DELETE FROM SndHoProductAttb WHERE PROD_ID = ?", strProdId)
        For Each drAttb As DataRow In dsProduct.Tables("ProductDetails").Rows
            Db.Execute(cn, "INSERT INTO SndHoProductAttb (PROD_ID, PROD_ATTB_ID, PROD_ANAL_ID) VALUES (?, ?, ?)", strProdId, Value(drAttb("PROD_ATTB_ID")), Value(drAttb("Prod_Anal_ID")))
        Next
        ' The pack contents follow the same replace-all rule; rows are inserted in table order.
        Db.Execute(cn, "DELETE FROM SndHoProductCombi WHERE PROD_ID = ?", strProdId)
        For Each drCombi As DataRow In dsProduct.Tables("CombiProducts").Rows
            Db.Execute(cn, "INSERT INTO SndHoProductCombi (PROD_ID, COMBI_PROD_ID, BATCH_ID, QTY, FREE_QTY) VALUES (?, ?, ?, ?, ?)", strProdId,
                Value(drCombi("COMBI_PROD_ID")), Value(drCombi("BATCH_ID")), Value(drCombi("QTY")), Value(drCombi("FREE_QTY")))
        Next
    End Sub

    ''' <summary>
    ''' The form hands values over as SQL literals ('ABC', Null, 0.00): the value itself, without
    ''' the quotes, or DBNull for Null.
    ''' </summary>
    Private Function Value(ByVal objValue As Object) As Object
        ' Nothing, DBNull and the text NULL in any letter case all become DBNull.
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
        Dim strValue As String = Trim(objValue.ToString)
        If UCase(strValue) = "NULL" Then Return DBNull.Value
        ' Only a value that both starts and ends with a quote is unwrapped, and doubled quotes
        ' inside it are undone: 'O''Brien' gives O'Brien. A lone quote is kept as it is.
        If strValue.Length >= 2 AndAlso strValue.StartsWith("'") AndAlso strValue.EndsWith("'") Then
            strValue = strValue.Substring(1, strValue.Length - 2).Replace("''", "'")
        End If
        ' Everything else, numbers included, comes back as trimmed text: 0.00 stays the string
        ' 0.00.
        Return strValue
    End Function

End Class
