''' <summary>
''' The bank book master: the banks of a location in SndCashBank (CASHBANK 'B'), each with the
''' ledger account (SndAccounts) that its receipts and payments post to.
''' </summary>
Partial Public Class bsBankBook

    Private Const CONST_COLUMNS As String = "BANKCODE, BANK_ACC AS Bank_Acc, BANKNAME AS BANKName, BANKADD1, BANKADD2, LOC_ID, ACC_ID AS Acc_id, BANKACCOUNT AS BankAccount, BANKACCOUNTTYPE AS BankAccountType"

    ''' <summary>Locations of the company (Loc_Name, Loc_ID); strLocId is a LIKE pattern.</summary>
    Public Function GetLocation(ByVal strUserLocId As String, ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("LOCATION", "SELECT LOC_NAME AS Loc_Name, LOC_ID AS Loc_ID FROM SndHoLocation WHERE COM_ID = ? AND LOC_ID LIKE ? ORDER BY LOC_NAME", strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The ledger accounts of a location (ACC_NAME, ACC_ID).</summary>
    Public Function OpenSND_ACC_MAST(ByVal strLocId As String, ByVal strCompId As String) As DataSet
        Try
            Return Db.GetDataSet("ACCOUNT", "SELECT ACC_NAME, ACC_ID FROM SndAccounts WHERE COM_ID = ? AND LOC_ID = ? AND ACC_TYPE = 'G' ORDER BY ACC_NAME", strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The bank books of a location; strSql holds the form's own conditions on SndCashBank ("" for all).</summary>
    Public Function GetBankBook(ByVal strLocId As String, ByVal strCompId As String, ByVal strSql As String) As DataSet
        Try
            Dim strQuery As String = "SELECT " & CONST_COLUMNS & " FROM SndCashBank WHERE CASHBANK = 'B' AND COM_ID = ? AND LOC_ID = ?"
            If Trim(strSql) <> "" Then strQuery &= " AND " & strSql
            Return Db.GetDataSet("BANKBOOK", strQuery & " ORDER BY BANK_ACC", strCompId, strLocId)
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>True when documents have posted to the ledger account.</summary>
    Public Function GlTransOccured(ByVal strAccId As String) As Boolean
        Try
            If CInt(Db.Scalar("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table' AND name = 'SndDocument'")) = 0 Then Return False
            Return CInt(Db.Scalar("SELECT COUNT(*) FROM SndDocument WHERE ACC_ID = ? OR BANK_ID = ?", strAccId, strAccId)) > 0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds a bank book; without a chosen ledger account one is opened for the bank (a G account
    ''' named as the bank). Returns the message to show; "ERR…" when it was not saved.
    ''' </summary>
    Public Function Insert(ByVal objBank As WsBankBook.ObjBankBook, ByVal strCompanyName As String) As String
        Try
            With objBank
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndCashBank WHERE CASHBANK = 'B' AND LOC_ID = ? AND (BANK_ACC = ? OR BANKNAME = ?)", .cmbLocation, .txtCode, .txtName)) > 0 Then
                            Return "ERR: Bank Code or Name already exists"
                        End If
                        Dim intNext As Integer = CInt(Db.Scalar(cn, "SELECT IFNULL(MAX(CAST(SUBSTR(BANKCODE, 3) AS INTEGER)), 0) + 1 FROM SndCashBank WHERE BANKCODE LIKE 'BB%'"))
                        Dim strBankCode As String = "BB" & Format(intNext, "0000")
                        Dim strAccId As String = .cmbAccount
                        If Trim(strAccId & "") = "" Then
                            strAccId = "BK" & .cmbLocation & Format(intNext, "0000")
                            Db.Execute(cn, "INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES (?, ?, ?, ?, ?, 'G')", strAccId, .CompCode, .cmbLocation, .txtCode, .txtName)
                        End If
                        Db.Execute(cn, "INSERT INTO SndCashBank (BANKCODE, COM_ID, LOB_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK, BANKADD1, BANKADD2, BANKACCOUNT, BANKACCOUNTTYPE, USER_ID, LOG_DATE, SYSTEM_IP) " & _
                            "VALUES (?, ?, ?, ?, ?, ?, ?, 'B', ?, ?, ?, ?, ?, ?, ?)", strBankCode, .CompCode, .LOB, .cmbLocation, strAccId, .txtName, .txtCode, .txtBANKADD1, .txtBANKADD2, .txtAccountNo, .cmbBankAccountType, .UserId, .LogDate, .SystemIp)
                        tx.Commit()
                        Return "Bank Book " & .txtCode & " saved"
                    End Using
                End Using
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>Changes the bank book strBankCode. Returns the message to show; "ERR…" when it was not saved.</summary>
    Public Function UpdateData(ByVal objBank As WsBankBook.ObjBankBook, ByVal strCompanyName As String, ByVal strBankCode As String) As String
        Try
            With objBank
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        If CInt(Db.Scalar(cn, "SELECT COUNT(*) FROM SndCashBank WHERE CASHBANK = 'B' AND LOC_ID = ? AND (BANK_ACC = ? OR BANKNAME = ?) AND BANKCODE <> ?", .cmbLocation, .txtCode, .txtName, strBankCode)) > 0 Then
                            Return "ERR: Bank Code or Name already exists"
                        End If
                        If Db.Execute(cn, "UPDATE SndCashBank SET LOC_ID = ?, BANKNAME = ?, BANK_ACC = ?, BANKADD1 = ?, BANKADD2 = ?, BANKACCOUNT = ?, BANKACCOUNTTYPE = ?, " & _
                            "ACC_ID = IFNULL(?, ACC_ID), USER_ID = ?, LOG_DATE = ?, SYSTEM_IP = ? WHERE BANKCODE = ?", .cmbLocation, .txtName, .txtCode, .txtBANKADD1, .txtBANKADD2, .txtAccountNo, .cmbBankAccountType,
                            If(Trim(.cmbAccount & "") = "", Nothing, .cmbAccount), .UserId, .LogDate, .SystemIp, strBankCode) = 0 Then
                            Return "ERR: Bank Book not found"
                        End If
                        Db.Execute(cn, "UPDATE SndAccounts SET ACC_NAME = ? WHERE ACC_ID = (SELECT ACC_ID FROM SndCashBank WHERE BANKCODE = ?) AND ACC_ID LIKE 'BK%'", .txtName, strBankCode)
                        tx.Commit()
                        Return "Bank Book " & .txtCode & " saved"
                    End Using
                End Using
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

End Class
