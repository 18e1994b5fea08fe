Namespace WsDoctorFreeLimit

    ''' <summary>
    ''' Doctor free value limits (FrmDoctorFreeLimit): the free goods value a doctor may receive,
    ''' per team and location (SndDoctorFreeLimit).
    ''' </summary>
    Partial Public Class WsDoctorFreeLimit

        ''' <summary>Table Customer: the location's customers in the territories under the DM (any month).</summary>
        Public Function GetCustomers(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strDMId As String) As DataSet
            Try
                Return Db.GetDataSet("Customer", "SELECT DISTINCT c.ACC_ID, c.ACC_CODE, c.ACC_NAME FROM SndAccounts c " &
                    "JOIN SndMISCustHierarchy h ON h.ACC_CODE = c.ACC_CODE AND h.LOC_ID = c.LOC_ID AND h.LOB_ID = ? " &
                    "JOIN SndHoMkthAnalysis t ON t.MKTH_ANAL_ID = h.MKTH_ANAL_ID " &
                    "WHERE c.COM_ID = ? AND c.LOC_ID = ? AND t.MKTH_ANAL_PARENT = ? ORDER BY c.ACC_NAME", strLobId, strCompId, strLocId, strDMId)
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Table Doctor: the location's active doctors (of the customer, when one is given) with their free limit for the team.</summary>
        Public Function GetDoctors(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String, ByVal strCustId As String) As DataSet
            Try
                Return Db.GetDataSet("Doctor", "SELECT d.LOC_ID, d.COM_ID, d.ACC_ID, ? AS LOB_ID, d.ACC_CODE, d.ACC_NAME, IFNULL(f.FREE_LIMIT, 0.0) AS FREE_LIMIT " &
                    "FROM SndInstitution d LEFT JOIN SndDoctorFreeLimit f ON f.ACC_ID = d.ACC_ID AND f.LOC_ID = d.LOC_ID AND f.LOB_ID = ? " &
                    "WHERE d.COM_ID = ? AND d.LOC_ID = ? AND IFNULL(d.STATUS, 'Y') = 'Y' AND (? = '' OR d.CUST_ID = ?) ORDER BY d.ACC_NAME",
                    strLobId, strLobId, strCompId, strLocId, strCustId & "", strCustId & "")
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Saves the free limit of every doctor row (LOC_ID, COM_ID, ACC_ID, LOB_ID, FREE_LIMIT).</summary>
        Public Function InsertUpdateData(ByVal strLocId As String, ByVal dtDoctor As DataTable, ByVal strUserId As String, ByVal dtLoginDate As Date, ByVal strSystemIP As String) As String
            Try
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        For Each dtrDoctor As DataRow In dtDoctor.Rows
                            If dtrDoctor.RowState = DataRowState.Deleted Then Continue For
                            Db.Execute(cn, "DELETE FROM SndDoctorFreeLimit WHERE LOB_ID = ? AND LOC_ID = ? AND ACC_ID = ?", dtrDoctor("LOB_ID").ToString, dtrDoctor("LOC_ID").ToString, dtrDoctor("ACC_ID").ToString)
                            Db.Execute(cn, "INSERT INTO SndDoctorFreeLimit VALUES (?, ?, ?, ?, ?, ?, ?, ?)", dtrDoctor("COM_ID").ToString, dtrDoctor("LOB_ID").ToString, dtrDoctor("LOC_ID").ToString,
                                dtrDoctor("ACC_ID").ToString, Val(dtrDoctor("FREE_LIMIT").ToString), strUserId, dtLoginDate, strSystemIP)
                        Next
                        tx.Commit()
                    End Using
                End Using
                Return "Doctor Free Limit Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
