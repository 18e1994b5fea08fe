Imports Microsoft.Reporting.WinForms

Imports BusServices
Imports BusServices.clsPayrollBusService
Imports BusServices.clsArticles
Imports BusServices.clsBankReceipt
Imports IBISComboBox

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a table named "Exsist" to the caller's dataset and defines its columns with defaults,
    ''' so rows created with NewRow start filled in; DataSet.Tables.Add throws if the dataset
    ''' already has a table with that name, so call it once per dataset.
    ''' </summary>
    Private Sub GetArapDS(ByVal DSArapData As DataSet)
        Try
            Dim DTExsist As DataTable = DSArapData.Tables.Add("Exsist")
            DTExsist.Columns.Add("MAIN_ID", System.Type.GetType("System.String"))
            DTExsist.Columns("MAIN_ID").DefaultValue = ""
            DTExsist.Columns.Add("MAIN_SEQ", System.Type.GetType("System.String"))
            DTExsist.Columns("MAIN_SEQ").DefaultValue = ""
            DTExsist.Columns.Add("SUPP_ID", System.Type.GetType("System.String"))
            DTExsist.Columns("SUPP_ID").DefaultValue = ""
            DTExsist.Columns.Add("SUPP_SEQ", System.Type.GetType("System.String"))
            DTExsist.Columns("SUPP_SEQ").DefaultValue = ""
            DTExsist.Columns.Add("SUPP_DATE", System.Type.GetType("System.String"))
            ' The default is the literal text "DBNull" in a String column, so a new row holds that
            ' text here, not a database null; DOC_DATE below works the same way.
            DTExsist.Columns("SUPP_DATE").DefaultValue = "DBNull"
            DTExsist.Columns.Add("DAMOUNT", System.Type.GetType("System.Double"))
            DTExsist.Columns("DAMOUNT").DefaultValue = 0
            DTExsist.Columns.Add("CAMOUNT", System.Type.GetType("System.Double"))
            DTExsist.Columns("CAMOUNT").DefaultValue = 0
            DTExsist.Columns.Add("DOC_TYPE", System.Type.GetType("System.String"))
            DTExsist.Columns("DOC_TYPE").DefaultValue = ""
            ' Unlike the other document fields, DOC_SUB_TYPE is typed Double with default 0.
            DTExsist.Columns.Add("DOC_SUB_TYPE", System.Type.GetType("System.Double"))
            DTExsist.Columns("DOC_SUB_TYPE").DefaultValue = 0
            DTExsist.Columns.Add("DOC_NO", System.Type.GetType("System.String"))
            DTExsist.Columns("DOC_NO").DefaultValue = ""
            DTExsist.Columns.Add("USER_DOC_NO", System.Type.GetType("System.String"))
            DTExsist.Columns("USER_DOC_NO").DefaultValue = ""
            DTExsist.Columns.Add("DOC_DATE", System.Type.GetType("System.String"))
            DTExsist.Columns("DOC_DATE").DefaultValue = "DBNull"
            DTExsist.Columns.Add("ACC_ID", System.Type.GetType("System.String"))
            DTExsist.Columns("ACC_ID").DefaultValue = ""
            DTExsist.Columns.Add("DebitAmount", System.Type.GetType("System.Double"))
            DTExsist.Columns("DebitAmount").DefaultValue = 0
            DTExsist.Columns.Add("CreditAmount", System.Type.GetType("System.Double"))
            DTExsist.Columns("CreditAmount").DefaultValue = 0
            DTExsist.Columns.Add("DocLobID", System.Type.GetType("System.String"))
            DTExsist.Columns("DocLobID").DefaultValue = ""
        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException whose message joins the original
            ' message, this form's type name and the name of the method that raised it.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns "" on success or the exception message on failure, and writes into the dataset's
    ''' first table, which must already have every column named below; rows added before a failure
    ''' stay in the table.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As String
        Try
            AddGrdToDataSet = ""
            Dim nRow As DataRow
            Dim nRow2 As DataRow
            ' Starts at 1 to skip the grid's header row; columns 0 and 14 are never read.
            For IntRowNo = 1 To flxBRBP.Rows - 1
                ' Val reads leading numeric text, so "12.50" gives 12.5, "1,250" gives 1, and ""
                ' or "abc" give 0, which skips this block.
                If flxBRBP.TextMatrix(IntRowNo, 2) <> "" And Val(flxBRBP.TextMatrix(IntRowNo, 9)) <> 0 Then
                    nRow = DSGrd.Tables(0).NewRow
                    nRow("lobcode") = flxBRBP.TextMatrix(IntRowNo, 1)
                    nRow("LOBID") = flxBRBP.TextMatrix(IntRowNo, 2)
                    nRow("AccountShortName") = flxBRBP.TextMatrix(IntRowNo, 3)
                    nRow("AccountCode") = flxBRBP.TextMatrix(IntRowNo, 4)
                    nRow("accountname") = flxBRBP.TextMatrix(IntRowNo, 5)
                    nRow("AccountId") = flxBRBP.TextMatrix(IntRowNo, 6)
                    nRow("Description") = flxBRBP.TextMatrix(IntRowNo, 7)
                    ' Amount and Deductions are stored as numbers from Val, while the
                    ' foreign-currency columns receive the raw cell text and rely on the target
                    ' column's type for conversion.
                    nRow("Amount") = Val(flxBRBP.TextMatrix(IntRowNo, 8))
                    nRow("Deductions") = Val(flxBRBP.TextMatrix(IntRowNo, 9))
                    nRow("FCurrencyAmount") = flxBRBP.TextMatrix(IntRowNo, 10)
                    nRow("FCurrencyDeductions") = flxBRBP.TextMatrix(IntRowNo, 11)
                    nRow("InvNo") = flxBRBP.TextMatrix(IntRowNo, 12)
                    nRow("Arap") = flxBRBP.TextMatrix(IntRowNo, 13)
                    nRow("TranTransactID") = flxBRBP.TextMatrix(IntRowNo, 15)
                    nRow("TranSeqID") = flxBRBP.TextMatrix(IntRowNo, 16)
                    DSGrd.Tables(0).Rows.Add(nRow)
                End If
                ' This check applies only when the one above did not add a row: a line with amount
                ' 100 and deduction 5 adds one row carrying both values, and amount 100 with
                ' deduction 0 also adds one row.
                If flxBRBP.TextMatrix(IntRowNo, 2) <> "" And Val(flxBRBP.TextMatrix(IntRowNo, 8)) <> 0 And Val(flxBRBP.TextMatrix(IntRowNo, 9)) = 0 Then
                    nRow2 = DSGrd.Tables(0).NewRow
                    nRow2("lobcode") = flxBRBP.TextMatrix(IntRowNo, 1)
                    nRow2("LOBID") = flxBRBP.TextMatrix(IntRowNo, 2)
                    nRow2("AccountShortName") = flxBRBP.TextMatrix(IntRowNo, 3)
                    nRow2("AccountCode") = flxBRBP.TextMatrix(IntRowNo, 4)
                    nRow2("accountname") = flxBRBP.TextMatrix(IntRowNo, 5)
                    nRow2("AccountId") = flxBRBP.TextMatrix(IntRowNo, 6)
                    nRow2("Description") = flxBRBP.TextMatrix(IntRowNo, 7)
                    nRow2("Amount") = Val(flxBRBP.TextMatrix(IntRowNo, 8))
                    nRow2("Deductions") = Val(flxBRBP.TextMatrix(IntRowNo, 9))
                    nRow2("FCurrencyAmount") = flxBRBP.TextMatrix(IntRowNo, 10)
                    nRow2("FCurrencyDeductions") = flxBRBP.TextMatrix(IntRowNo, 11)
                    nRow2("InvNo") = flxBRBP.TextMatrix(IntRowNo, 12)
                    nRow2("Arap") = flxBRBP.TextMatrix(IntRowNo, 13)
                    nRow2("TranTransactID") = flxBRBP.TextMatrix(IntRowNo, 15)
                    nRow2("TranSeqID") = flxBRBP.TextMatrix(IntRowNo, 16)
                    DSGrd.Tables(0).Rows.Add(nRow2)
                End If
            Next
        Catch ex As Exception
            ' The loop stops at the first error, so later grid lines are not copied; the message
            ' is shown on the form and also returned to the caller.
            txtInformation.Text = "ERROR : " & ex.Message
            Return ex.Message
        End Try
    End Function

End Class
