Imports BusServices


Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form
#Region "Declarations"
#End Region


#Region "Methods"
    ''' <summary>
    ''' Builds the payment object the posting service consumes from the form controls, the two
    ''' public fields and per-company parameter values. cmbAccount must have a selection, or reading
    ''' col2 fails and surfaces as an ApplicationException.
    ''' </summary>
    Private Function setBsProperties() As BusServices.WsBankReceipt.BankReceipt
        Dim objbsProp As BusServices.WsBankReceipt.BankReceipt
        Dim objBsmisc As BusServices.bsMiscelleanous

        Try
            objbsProp = New BusServices.WsBankReceipt.BankReceipt
            objBsmisc = New BusServices.bsMiscelleanous
            With objbsProp
                .BC_PC_DD = gstrBC_PC_DD
                .ACCID = CStr(cmbAccount.SelectedItem.col2)
                .ChequeDate = DtpChequeDate.Value
                .ChequeNo = CStr(txtChequeNo.Text)
                .ChequeNoTag = CStr(txtChequeNo.Tag)
                .CallArapTrasaction = gstrCallArapTrasaction
                ' Fixed document and sub-document type codes, sent with every call alongside the
                ' user's data.
                .CONST_DOCTYPE_BANK_RECEIPT = "BKRT"
                .CONST_DOCTYPE_CHEQUES = "CQDD"
                .CONST_SUBDOCTYPE_DD = "DD"
                .CONST_SUBDOCTYPE_PROPERCHEQUES = "PC"
                .CONST_DOCTYPE_CHEQUE_REVERSAL = "CQRV"
                .CONST_GL_CHQRV = "GG00000012"
                .CONST_SUBDOCTYPE_DEBIT_NOTE = "DN"
                .CONST_DOCTYPE_DN_Miscellaneous = "DBNT"
                .CONST_DOCTYPE_BANK_PAYMENT = "BKPY"
                ' Commas are removed before Val, so "1,250.50" becomes 1250.5. Without the
                ' Replace, Val would stop at the comma and yield 1.
                .DocumentAmount = CDbl(Val(Replace(txtDocumentAmount.Text, ",", "")))
                .DocumentDate = DtpDocumentDate.Value
                .DocumentNumber = CStr(txtDocumentNumber.Text)
                ' Each flag is looked up by company, LOB and location in IbisParameters.xml. A flag
                ' is True only when its text is TRUE in any case, and a missing value gives False or 0.
                .gblnDirectClearance = UCase(objBsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDirectClearance", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gBlnSystemDocDate = UCase(objBsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gBlnSystemDocDate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gblnPayinSlipSyatemGenerated = UCase(objBsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPayinslipSyatemGenerated", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gblnReversalDBNote = UCase(objBsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnReversalDBNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gdblReversalValue = Val(objBsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gdblReversalValue", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))
                ' The payee is filled only when an item is selected and its col1 is non-empty.
                ' Otherwise both code and name are sent as empty strings, never null.
                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                        .ReceivedFrom = CStr(cmbReceivedFrom.SelectedItem.col2)
                        .ReceivedFromName = CStr(cmbReceivedFrom.SelectedItem.col1)
                    Else
                        .ReceivedFrom = ""
                        .ReceivedFromName = ""
                    End If
                Else
                    .ReceivedFrom = ""
                    .ReceivedFromName = ""
                End If
                .Remarks = Trim(txtRemarks.Text)
                ' The tax base is read from the account combo's col3 but is gated on the payee
                ' selection. With no payee, it is an empty string even if an account is chosen.
                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                        .TaxBase = CStr(cmbAccount.SelectedItem.col3)
                    Else
                        .TaxBase = ""
                    End If
                Else
                    .TaxBase = ""
                End If
            End With
            setBsProperties = objbsProp
            objbsProp = Nothing
        Catch ex As Exception
            ' Shared error pattern: show the message in txtInformation, then rethrow as an
            ' ApplicationException. The rethrown message adds the form type name and the failing
            ' method name.
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Packs the session globals (company, LOB, location, login date, year, user) into the
    ''' service's LogData. No control values are involved.
    ''' </summary>
    Private Function setLoginProperties() As BusServices.WsBankReceipt.LogData

        Try
            Dim objLogData As New BusServices.WsBankReceipt.LogData
            With objLogData
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With
            Return objLogData
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Adds an empty "Arap" table to the DataSet passed in, so the caller's DataSet gains the table
    ''' in place. String columns default to "" and the two numeric columns to 0, so rows never carry
    ''' DBNull for unset fields. If the DataSet already has a table named "Arap", Tables.Add throws
    ''' and goes through the Catch.
    ''' </summary>
    Private Function GetGridDataSet(ByVal gridDS As DataSet) As DataSet
        Try
            Dim tbl As DataTable
            With gridDS
                tbl = .Tables.Add("Arap")
                tbl.Columns.Add("lobcode", Type.GetType("System.String"))
                tbl.Columns("lobcode").DefaultValue = ""
                tbl.Columns.Add("LOBID", Type.GetType("System.String"))
                tbl.Columns("LOBID").DefaultValue = ""
                tbl.Columns.Add("AccountShortName", Type.GetType("System.String"))
                tbl.Columns("AccountShortName").DefaultValue = ""
                tbl.Columns.Add("AccountCode", Type.GetType("System.String"))
                tbl.Columns("AccountCode").DefaultValue = ""
                tbl.Columns.Add("accountname", Type.GetType("System.String"))
                tbl.Columns("accountname").DefaultValue = ""
                tbl.Columns.Add("AccountId", Type.GetType("System.String"))
                tbl.Columns("AccountId").DefaultValue = ""
                tbl.Columns.Add("Description", Type.GetType("System.String"))
                tbl.Columns("Description").DefaultValue = ""
                tbl.Columns.Add("Amount", Type.GetType("System.Double"))
                tbl.Columns("Amount").DefaultValue = 0
                tbl.Columns.Add("Deductions", Type.GetType("System.Double"))
                tbl.Columns("Deductions").DefaultValue = 0
                tbl.Columns.Add("FCurrencyAmount", Type.GetType("System.String"))
                tbl.Columns("FCurrencyAmount").DefaultValue = ""
                tbl.Columns.Add("FCurrencyDeductions", Type.GetType("System.String"))
                tbl.Columns("FCurrencyDeductions").DefaultValue = ""
                tbl.Columns.Add("InvNo", Type.GetType("System.String"))
                tbl.Columns("InvNo").DefaultValue = ""
                tbl.Columns.Add("Arap", Type.GetType("System.String"))
                tbl.Columns("Arap").DefaultValue = ""
                tbl.Columns.Add("TranTransactID", Type.GetType("System.String"))
                tbl.Columns("TranTransactID").DefaultValue = ""
                tbl.Columns.Add("TranSeqID", Type.GetType("System.String"))
                tbl.Columns("TranSeqID").DefaultValue = ""

            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Copies grid rows into Tables(0) of DSGrd, so the Arap table from GetGridDataSet must be the
    ''' DataSet's first table. Returns an empty string when every row is copied.
    ''' </summary>
    Private Function AddGrdToDataSet(ByVal DSGrd As DataSet) As String
        Try
            AddGrdToDataSet = ""
            Dim NewRow As DataRow
            Dim NewRow1 As DataRow
            ' Starts at 1, so grid row 0 is never copied.
            For IntRowNo = 1 To FlxBRBP.Rows - 1
                ' A row is considered only when LOBID (column 2) is filled. This first block adds
                ' a row when the deduction is non-zero.
                If FlxBRBP.get_TextMatrix(IntRowNo, 2) <> "" And Val(FlxBRBP.get_TextMatrix(IntRowNo, 9)) <> 0 Then
                    NewRow = DSGrd.Tables(0).NewRow()
                    NewRow("lobcode") = FlxBRBP.get_TextMatrix(IntRowNo, 1)
                    NewRow("LOBID") = FlxBRBP.get_TextMatrix(IntRowNo, 2)
                    NewRow("AccountShortName") = FlxBRBP.get_TextMatrix(IntRowNo, 3)
                    NewRow("AccountCode") = FlxBRBP.get_TextMatrix(IntRowNo, 4)
                    NewRow("accountname") = FlxBRBP.get_TextMatrix(IntRowNo, 5)
                    NewRow("AccountId") = FlxBRBP.get_TextMatrix(IntRowNo, 6)
                    NewRow("Description") = FlxBRBP.get_TextMatrix(IntRowNo, 7)
                    ' Val reads leading digits only, so grid text such as "1,200" becomes 1. Empty
                    ' text becomes 0.
                    NewRow("Amount") = Val(FlxBRBP.get_TextMatrix(IntRowNo, 8))
                    NewRow("Deductions") = Val(FlxBRBP.get_TextMatrix(IntRowNo, 9))
                    NewRow("FCurrencyAmount") = FlxBRBP.get_TextMatrix(IntRowNo, 10)
                    NewRow("FCurrencyDeductions") = FlxBRBP.get_TextMatrix(IntRowNo, 11)
                    NewRow("InvNo") = FlxBRBP.get_TextMatrix(IntRowNo, 12)
                    NewRow("Arap") = FlxBRBP.get_TextMatrix(IntRowNo, 13)
                    NewRow("TranTransactID") = FlxBRBP.get_TextMatrix(IntRowNo, 15)
                    NewRow("TranSeqID") = FlxBRBP.get_TextMatrix(IntRowNo, 16)
                    DSGrd.Tables(0).Rows.Add(NewRow)
                End If
                ' This second block adds a row when the amount is non-zero and the deduction is
                ' zero. A grid line with amount 100 and deduction 5 therefore produces one
                ' table row, from the first block, carrying Amount 100 and Deductions 5. A line with
                ' both values at 0 produces no row.
                If FlxBRBP.get_TextMatrix(IntRowNo, 2) <> "" And Val(FlxBRBP.get_TextMatrix(IntRowNo, 8)) <> 0 And Val(FlxBRBP.get_TextMatrix(IntRowNo, 9)) = 0 Then
                    NewRow1 = DSGrd.Tables(0).NewRow()
                    NewRow1("lobcode") = FlxBRBP.get_TextMatrix(IntRowNo, 1)
                    NewRow1("LOBID") = FlxBRBP.get_TextMatrix(IntRowNo, 2)
                    NewRow1("AccountShortName") = FlxBRBP.get_TextMatrix(IntRowNo, 3)
                    NewRow1("AccountCode") = FlxBRBP.get_TextMatrix(IntRowNo, 4)
                    NewRow1("accountname") = FlxBRBP.get_TextMatrix(IntRowNo, 5)
                    NewRow1("AccountId") = FlxBRBP.get_TextMatrix(IntRowNo, 6)
                    NewRow1("Description") = FlxBRBP.get_TextMatrix(IntRowNo, 7)
                    NewRow1("Amount") = Val(FlxBRBP.get_TextMatrix(IntRowNo, 8))
                    NewRow1("Deductions") = Val(FlxBRBP.get_TextMatrix(IntRowNo, 9))
                    NewRow1("FCurrencyAmount") = FlxBRBP.get_TextMatrix(IntRowNo, 10)
                    NewRow1("FCurrencyDeductions") = FlxBRBP.get_TextMatrix(IntRowNo, 11)
                    NewRow1("InvNo") = FlxBRBP.get_TextMatrix(IntRowNo, 12)
                    NewRow1("Arap") = FlxBRBP.get_TextMatrix(IntRowNo, 13)
                    NewRow1("TranTransactID") = FlxBRBP.get_TextMatrix(IntRowNo, 15)
                    NewRow1("TranSeqID") = FlxBRBP.get_TextMatrix(IntRowNo, 16)
                    DSGrd.Tables(0).Rows.Add(NewRow1)
                End If
            Next
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            ' The message is stored as the return value but the exception is still rethrown, so
            ' callers see the exception.
            AddGrdToDataSet = ex.Message
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

#End Region


End Class
