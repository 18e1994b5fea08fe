''' <summary>Product attributes (SndHoProdAttribute) and their analysis values (SndHoProdAnalysis).</summary>
Partial Public Class bsProductAnalysis

    ''' <summary>The attributes of the team: PROD_ATTB_NAME, PROD_ATTB_ID, PROD_ATTB_CONV.</summary>
    Public Function OpenProdAttribute(ByVal strLobId As String) As DataSet
        Try
            ' A NULL team is replaced by the pattern itself, which matches itself for a plain id
            ' or "%", so attributes with no team show for every team; this is why the parameter is
            ' passed twice.
            Return Db.GetDataSet("MyTable", "SELECT PROD_ATTB_NAME, PROD_ATTB_ID, PROD_ATTB_CONV FROM SndHoProdAttribute WHERE IFNULL(LOB_ID, ?) LIKE ? ORDER BY PROD_ATTB_NAME", strLobId, strLobId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The analysis values of one attribute.</summary>
    Public Function FillGrid(ByVal strAttbId As String) As DataSet
        Try
            ' Raw column names are returned here, unlike OpenProdAnalysis, which aliases them to
            ' mixed case.
            Return Db.GetDataSet("Analysis", "SELECT PROD_ANAL_ID, PROD_ANAL_NAME, PROD_ANAL_CONVERT, PROD_ATTB_ID FROM SndHoProdAnalysis WHERE PROD_ATTB_ID = ? ORDER BY PROD_ANAL_NAME", strAttbId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The analysis values meeting a condition that the form builds.</summary>
    Public Function OpenProdAnalysis(ByVal strCondition As String) As DataSet
        Try
            Dim strSql As String = "SELECT PROD_ANAL_ID AS Prod_Anal_ID, PROD_ANAL_NAME AS Prod_Anal_Name, PROD_ANAL_CONVERT, PROD_ATTB_ID AS Prod_Attb_ID FROM SndHoProdAnalysis"
            ' The condition becomes the whole WHERE clause; a blank one returns every analysis
            ' value, unsorted.
            If Trim(strCondition) <> "" Then strSql &= " WHERE " & strCondition
            Return Db.GetDataSet("Analysis", strSql)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The analysis values with their attributes.</summary>
    Public Function LoadPrimarySet() As DataSet
        Try
            ' The LEFT JOIN keeps values whose attribute is gone; their NULL attribute name sorts
            ' first.
            Return Db.GetDataSet("Analysis", "SELECT N.*, A.PROD_ATTB_NAME FROM SndHoProdAnalysis N LEFT JOIN SndHoProdAttribute A ON A.PROD_ATTB_ID = N.PROD_ATTB_ID ORDER BY A.PROD_ATTB_NAME, N.PROD_ANAL_NAME")
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds the value of table "Product" under a new id, which is written back into the row.</summary>
    Public Function InsertData(ByVal dsData As DataSet, ByVal strLocId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Try
            ' Reads the first row of the first table, whatever that table is named.
            Dim dr As DataRow = dsData.Tables(0).Rows(0)
            Using cn = Db.Open()
                Using tx = cn.BeginTransaction()
                    ' The id is AN plus one above the largest numeric suffix, padded to four
                    ' digits: after AN0009 comes AN0010, and the first is AN0001.
                    Dim strId As String = "AN" & Format(CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(SUBSTR(PROD_ANAL_ID, 3) AS INTEGER)), 0) + 1 FROM SndHoProdAnalysis WHERE PROD_ANAL_ID LIKE 'AN%'")), "0000")
                    Db.Execute(cn, "INSERT INTO SndHoProdAnalysis (PROD_ANAL_ID, PROD_ANAL_NAME, PROD_ANAL_CONVERT, PROD_ATTB_ID, CREATED_BY, CREATED_DATE) VALUES (?, ?, ?, ?, ?, ?)",
                        strId, dr("PROD_ANAL_NAME"), dr("PROD_ANAL_CONVERT"), dr("PROD_ATTB_ID"), strUserId, Date.Now)
                    tx.Commit()
                    ' The new id is written into the caller's row only after the commit succeeds,
                    ' so a failed save leaves the row untouched.
                    dr("PROD_ANAL_ID") = strId
                    Return "Record saved. ID : " & strId
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A single statement, run without a transaction and keyed by the row's PROD_ANAL_ID; the
    ''' message is returned whether or not a row matched.
    ''' </summary>
    Public Function UpdateData(ByVal dsData As DataSet, ByVal strLocId As String, ByVal strUserId As String, ByVal strLoginDate As String, ByVal strSystemIp As String) As String
        Try
            Dim dr As DataRow = dsData.Tables(0).Rows(0)
            Db.Execute("UPDATE SndHoProdAnalysis SET PROD_ANAL_NAME = ?, PROD_ANAL_CONVERT = ?, PROD_ATTB_ID = ?, MODIFIED_BY = ?, MODIFIED_DATE = ? WHERE PROD_ANAL_ID = ?",
                dr("PROD_ANAL_NAME"), dr("PROD_ANAL_CONVERT"), dr("PROD_ATTB_ID"), strUserId, Date.Now, dr("PROD_ANAL_ID"))
            Return "Record updated."
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
