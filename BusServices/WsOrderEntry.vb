Namespace WsOrderEntry

    ''' <summary>The order entry service: discount names, a customer's doctors, drug licence expiry.</summary>
    Partial Public Class WsOrderEntry

        ''' <summary>The location's discount elements (94 trade, 95 special, 96 bulk purchase) as table DISCOUNT (ELE_ID, ELE_NAME).</summary>
        Public Function GetDiscountName(ByVal strLocId As String) As DataSet
            Try
                Return Db.GetDataSet("DISCOUNT", "SELECT ELE_ID, ELE_NAME FROM SndHoElement WHERE ELE_ID IN ('94', '95', '96') AND IFNULL(LOC_ID, ?) = ? ORDER BY ELE_ID", strLocId, strLocId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>The active doctors (institutions) of the location linked to the customer, as table DoctorInfo.</summary>
        Public Function GetDoctors(ByVal strLocId As String, ByVal strCompId As String, ByVal strAccId As String) As DataSet
            Try
                Return Db.GetDataSet("DoctorInfo", "SELECT I.ACC_NAME, I.ACC_CODE, I.ACC_ID FROM SndInstitution I WHERE I.LOC_ID = ? AND I.COM_ID = ? AND IFNULL(I.STATUS, 'Y') = 'Y' " & _
                    "AND (I.CUST_ID = ? OR I.ACC_ID IN (SELECT ACC_ID FROM SndInstitutionCustomer WHERE CUST_ID = ?)) ORDER BY I.ACC_NAME", strLocId, strCompId, strAccId, strAccId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>True when the customer's drug licence (DLN_VALID_UPTO) ended before the login date.</summary>
        Public Function IsDLNoExpired(ByVal strAccId As String, ByVal strCompId As String, ByVal strLocId As String, ByVal dtLoginDate As Date) As Boolean
            Try
                Dim objUpto As Object = Db.Scalar("SELECT DLN_VALID_UPTO FROM SndAccounts WHERE ACC_ID = ? AND COM_ID = ?", strAccId, strCompId)
                If objUpto Is Nothing OrElse IsDBNull(objUpto) OrElse CStr(objUpto) = "" Then Return False
                Return CDate(objUpto).Date < dtLoginDate.Date
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
