' Serves the designation levels and the monthly employee tree in one row shape, so the form can
' edit either kind in the same grid. Every read passes through ToAttributes, which copies the rows
' into an Attributes table built from mstrColumns: text columns, except for an integer
' No_Of_Person. CONST_ATTB_SQL and CONST_EMP_SQL both return all of those columns, and the
' employee query takes STATUS as a parameter: "" when a month is viewed, LASTMONTH when an earlier
' month is offered as a start. CmdSave_Click writes back either one new level or the whole month's
' tree. GetEmployee supplies the lookup tables for the dialog that adds a node.
Namespace WsHierarchy

    ''' <summary>
    ''' The MIS hierarchies (FrmHierarchy): the designation levels (ATTB, SndMISAttribute) and the
    ''' employee reporting tree of a month (EMP, SndMISEmpHierarchy); and the lookups of the
    ''' employee dialog (FrmMarketingHierarchy). Both kinds come back as one "Attributes" table with
    ''' the same columns, since the form turns a level row into an employee row in place.
    ''' </summary>
    Partial Public Class WsHierarchy

        ''' <summary>
        ''' ToAttributes reads each of these names from the source row, so every query passed to it
        ''' must return all of them, and adding a name here means adding it to every query.
        ''' </summary>
        Private Shared ReadOnly mstrColumns() As String = {"COM_ID", "LOB_ID", "YEAR_ID", "PERIOD_ID", "MKTH_ATTB_ID", "MKTH_ATTB_NAME", "MKTH_ATTB_PARENT",
            "MKTH_ANAL_ID", "MKTH_ANAL_NAME", "MKTH_ANAL_CODE", "MKTH_ANAL_PARENT", "DOJ", "DOJ1", "TERRITORY_ID", "TERRITORY_NAME", "No_Of_Person",
            "ReportingDesignationID", "ReportingDesignationName", "ReportingUserRole", "USERROLE", "STATUS"}

        ''' <summary>
        ''' Picks the first child level of the row's level, by MKTH_ATTB_ID compared as text, so E10
        ''' comes before E2. It is correlated on alias a, so any query that embeds it must alias
        ''' SndMISAttribute as a. Its text ends in a comma, so the next select column follows
        ''' directly.
        ''' </summary>
        Private Const CONST_CHILD_ATTB As String = "(SELECT c.MKTH_ATTB_ID FROM SndMISAttribute c WHERE c.MKTH_ATTB_PARENT = a.MKTH_ATTB_ID ORDER BY c.MKTH_ATTB_ID LIMIT 1) AS ReportingDesignationID, " &
            "(SELECT c.MKTH_ATTB_NAME FROM SndMISAttribute c WHERE c.MKTH_ATTB_PARENT = a.MKTH_ATTB_ID ORDER BY c.MKTH_ATTB_ID LIMIT 1) AS ReportingDesignationName, '' AS ReportingUserRole, "

        ''' <summary>
        ''' The parameters are year, period, company and team. The year and period are echoed back
        ''' so that level rows carry the month being edited. NULLIF reads an empty parent as NULL,
        ''' so root levels come back NULL however they were stored, and the employee-only columns
        ''' are blank placeholders.
        ''' </summary>
        Private Const CONST_ATTB_SQL As String = "SELECT a.COM_ID, a.LOB_ID, ? AS YEAR_ID, ? AS PERIOD_ID, a.MKTH_ATTB_ID, a.MKTH_ATTB_NAME, NULLIF(a.MKTH_ATTB_PARENT, '') AS MKTH_ATTB_PARENT, " &
            "'' AS MKTH_ANAL_ID, '' AS MKTH_ANAL_NAME, '' AS MKTH_ANAL_CODE, '' AS MKTH_ANAL_PARENT, '' AS DOJ, '' AS DOJ1, '' AS TERRITORY_ID, '' AS TERRITORY_NAME, " &
            "IFNULL(a.NO_OF_PERSON, 0) AS No_Of_Person, " & CONST_CHILD_ATTB & "'' AS USERROLE, '' AS STATUS FROM SndMISAttribute a WHERE a.COM_ID = ? AND a.LOB_ID = ? ORDER BY a.MKTH_ATTB_ID"

        ''' <summary>
        ''' The parameters are year, period, status, company, team and period again. The first
        ''' period is the month echoed back, while the last one picks the rows to read;
        ''' GetEmployeeHierarchy uses this split to show an earlier month's tree under the new
        ''' month. The code comes from the employee master when the node is linked to one, else from
        ''' the stored value. Rows come back in ROWID order, which is the order CmdSave_Click
        ''' inserted them.
        ''' </summary>
        Private Const CONST_EMP_SQL As String = "SELECT h.COM_ID, h.LOB_ID, ? AS YEAR_ID, ? AS PERIOD_ID, h.MKTH_ATTB_ID, a.MKTH_ATTB_NAME, NULLIF(a.MKTH_ATTB_PARENT, '') AS MKTH_ATTB_PARENT, " &
            "h.MKTH_ANAL_ID, h.MKTH_ANAL_NAME, IFNULL(e.EMP_CODE, h.MKTH_ANAL_CODE) AS MKTH_ANAL_CODE, NULLIF(h.MKTH_ANAL_PARENT, '') AS MKTH_ANAL_PARENT, " &
            "IFNULL(strftime('%d/%m/%Y', e.DOJ), '') AS DOJ, IFNULL(strftime('%d/%m/%Y', e.DOJ), '') AS DOJ1, h.TERRITORY_ID, IFNULL(t.MKTH_ANAL_NAME, '') AS TERRITORY_NAME, " &
            "IFNULL(h.NO_OF_PERSON, 0) AS No_Of_Person, " & CONST_CHILD_ATTB & "IFNULL(h.USERROLE, e.USER_ROLE) AS USERROLE, ? AS STATUS " &
            "FROM SndMISEmpHierarchy h LEFT JOIN SndMISAttribute a ON a.MKTH_ATTB_ID = h.MKTH_ATTB_ID LEFT JOIN SndHoEmployee e ON e.EMP_ID = h.MKTH_ANAL_ID " &
            "LEFT JOIN SndHoMkthAnalysis t ON t.MKTH_ANAL_ID = h.TERRITORY_ID WHERE h.COM_ID = ? AND h.LOB_ID = ? AND h.PERIOD_ID = ? ORDER BY h.ROWID"

        ''' <summary>Table Attributes: the levels (ATTB) or the month's employee tree (EMP).</summary>
        Public Function cmdView_Click(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strPeriodId As String, ByVal strType As String) As DataSet
            Try
                ' Appending "" turns a Nothing argument into empty text. Any strType other than
                ' ATTB gets the employee tree, with STATUS "".
                If strType = "ATTB" Then Return ToAttributes(Db.GetDataSet("T", CONST_ATTB_SQL, strYearId & "", strPeriodId & "", strCompId, strLobId & ""))
                Return ToAttributes(Db.GetDataSet("T", CONST_EMP_SQL, strYearId & "", strPeriodId & "", "", strCompId, strLobId & "", strPeriodId & ""))
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' A start for a month without a tree. From CMS (the employee master): the employees of the
        ''' root level as roots. Else the tree of the latest earlier month, marked LASTMONTH. When
        ''' neither has rows, the levels, so that the form offers the root level to start from.
        ''' </summary>
        Public Function GetEmployeeHierarchy(ByVal strCompId As String, ByVal strLobId As String, ByVal strYearId As String, ByVal strPeriodId As String, ByVal strType As String, ByVal blnFromCMS As Boolean) As DataSet
            Try
                Dim dsTree As DataSet
                If blnFromCMS Then
                    dsTree = ToAttributes(Db.GetDataSet("T", "SELECT e.COM_ID, e.LOB_ID, ? AS YEAR_ID, ? AS PERIOD_ID, a.MKTH_ATTB_ID, a.MKTH_ATTB_NAME, NULL AS MKTH_ATTB_PARENT, " &
                        "e.EMP_ID AS MKTH_ANAL_ID, e.EMP_NAME AS MKTH_ANAL_NAME, e.EMP_CODE AS MKTH_ANAL_CODE, NULL AS MKTH_ANAL_PARENT, IFNULL(strftime('%d/%m/%Y', e.DOJ), '') AS DOJ, " &
                        "IFNULL(strftime('%d/%m/%Y', e.DOJ), '') AS DOJ1, IFNULL(e.HQ_ID, '') AS TERRITORY_ID, IFNULL(t.MKTH_ANAL_NAME, '') AS TERRITORY_NAME, 0 AS No_Of_Person, " & CONST_CHILD_ATTB &
                        "e.USER_ROLE AS USERROLE, '' AS STATUS FROM SndHoEmployee e JOIN SndMISAttribute a ON a.MKTH_ATTB_ID = e.DESIGNATION_ID LEFT JOIN SndHoMkthAnalysis t ON t.MKTH_ANAL_ID = e.HQ_ID " &
                        "WHERE e.COM_ID = ? AND e.LOB_ID = ? AND IFNULL(e.IS_ACTIVE, 'Y') = 'Y' AND IFNULL(a.MKTH_ATTB_PARENT, '') = '' ORDER BY e.EMP_NAME", strYearId & "", strPeriodId & "", strCompId, strLobId & ""))
                Else
                    ' Takes the greatest period id below the given one, so it is the latest
                    ' earlier month only when the ids sort in date order. With no earlier month,
                    ' MAX gives NULL, Convert.ToString turns that into "", no rows match, and the
                    ' fallback below applies.
                    Dim objLast As Object = Db.Scalar("SELECT MAX(PERIOD_ID) FROM SndMISEmpHierarchy WHERE COM_ID = ? AND LOB_ID = ? AND PERIOD_ID < ?", strCompId, strLobId & "", strPeriodId & "")
                    dsTree = ToAttributes(Db.GetDataSet("T", CONST_EMP_SQL, strYearId & "", strPeriodId & "", "LASTMONTH", strCompId, strLobId & "", Convert.ToString(objLast)))
                End If
                ' Reached when there are no active root-level employees in the master, or no
                ' earlier tree; the rows then have blank employee columns and STATUS "".
                If dsTree.Tables("Attributes").Rows.Count = 0 Then dsTree = cmdView_Click(strCompId, strLobId, strYearId, strPeriodId, "ATTB")
                Return dsTree
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' ATTB: adds the new level of table 0 row 0. EMP: replaces the month's tree with the rows of
        ''' table 0 (one per node), the user role taken from the form's Attributes rows.
        ''' </summary>
        Public Function CmdSave_Click(ByVal dsHierarchy As DataSet, ByVal dsAttributes As DataSet, ByVal strType As String) As String
            Try
                ' An empty table writes nothing.
                If dsHierarchy.Tables(0).Rows.Count = 0 Then Return "No Data Found"
                Dim dtrFirst As DataRow = dsHierarchy.Tables(0).Rows(0)
                If strType = "ATTB" Then
                    ' One past the largest number after the leading E among ids starting with E,
                    ' over all companies and teams: E3 and E12 give E13. The ids have no zero
                    ' padding.
                    Dim intNext As Integer = CInt(Db.Scalar("SELECT IFNULL(MAX(CAST(SUBSTR(MKTH_ATTB_ID, 2) AS INTEGER)), 0) + 1 FROM SndMISAttribute WHERE MKTH_ATTB_ID LIKE 'E%'"))
                    Dim objParent As Object = dtrFirst("MKTH_ATTB_PARENT")
                    ' An empty parent is stored as NULL, so a new root level looks like the ones
                    ' that NULLIF reads back as roots.
                    If Not IsDBNull(objParent) AndAlso CStr(objParent) = "" Then objParent = DBNull.Value
                    Db.Execute("INSERT INTO SndMISAttribute VALUES (?, ?, ?, ?, ?, ?)", "E" & intNext, Trim(dtrFirst("MKTH_ATTB_NAME").ToString), objParent,
                        CInt(Val(dtrFirst("NO_OF_PERSON").ToString)), dtrFirst("LOB_ID").ToString, dtrFirst("COM_ID").ToString)
                    Return "Attribute Saved Successfully"
                End If
                Using cn = Db.Open()
                    Using tx = cn.BeginTransaction()
                        ' Every row of table 0 is expected to belong to the first row's company,
                        ' team and period: only that month is cleared before the rows are
                        ' inserted.
                        Db.Execute(cn, "DELETE FROM SndMISEmpHierarchy WHERE COM_ID = ? AND LOB_ID = ? AND PERIOD_ID = ?", dtrFirst("COM_ID").ToString, dtrFirst("LOB_ID").ToString, dtrFirst("PERIOD_ID").ToString)
                        For Each dtrNode As DataRow In dsHierarchy.Tables(0).Rows
                            Dim strRole As String = ""
                            If dsAttributes IsNot Nothing AndAlso dsAttributes.Tables.Contains("Attributes") Then
                                ' The role comes from the form's Attributes table, found by node
                                ' id, with quotes doubled for the filter expression. The first
                                ' match wins, and with no match or no table the role is "".
                                Dim dtrFound() As DataRow = dsAttributes.Tables("Attributes").Select("MKTH_ANAL_ID = '" & dtrNode("MKTH_ANAL_ID").ToString.Replace("'", "''") & "'")
                                If dtrFound.Length > 0 Then strRole = dtrFound(0)("USERROLE").ToString
                            End If
                            ' A NULL parent turns into "" through ToString here, and
                            ' CONST_EMP_SQL's NULLIF turns it back into NULL when the month is
                            ' read.
                            Db.Execute(cn, "INSERT INTO SndMISEmpHierarchy VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", dtrNode("COM_ID").ToString, dtrNode("LOB_ID").ToString,
                                dtrNode("YEAR_ID").ToString, dtrNode("PERIOD_ID").ToString, dtrNode("MKTH_ANAL_ID").ToString, dtrNode("MKTH_ANAL_NAME").ToString,
                                dtrNode("MKTH_ANAL_ID").ToString, dtrNode("MKTH_ANAL_PARENT").ToString, dtrNode("MKTH_ATTB_ID").ToString, dtrNode("TERRITORY_ID").ToString,
                                CInt(Val(dtrNode("NO_OF_PERSON").ToString)), strRole)
                        Next
                        ' If any insert fails, the exception leaves the Using blocks before this
                        ' line, so the transaction is disposed without a commit.
                        tx.Commit()
                    End Using
                End Using
                Return "Hierarchy Saved Successfully"
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Tables Employee (first), Designation, HQ and USerRole that the employee dialog offers.</summary>
        Public Function GetEmployee(ByVal strCompId As String, ByVal strLobId As String) As DataSet
            Try
                ' Employee is added first, so it is Tables(0) of the result.
                Dim dsEmployee As DataSet = Db.GetDataSet("Employee", "SELECT EMP_ID AS EmployeeID, EMP_CODE AS EmployeeCode, EMP_NAME AS EmployeeName, IFNULL(strftime('%d/%m/%Y', DOJ), '') AS DOJ1, " &
                    "USER_ROLE AS UserRole, DESIGNATION_ID AS DesignationID FROM SndHoEmployee WHERE COM_ID = ? AND LOB_ID = ? AND IFNULL(IS_ACTIVE, 'Y') = 'Y' ORDER BY EMP_NAME", strCompId & "", strLobId & "")
                Db.Fill(dsEmployee, "Designation", "SELECT MKTH_ATTB_ID AS CodeID, MKTH_ATTB_NAME AS Code FROM SndMISAttribute WHERE COM_ID = ? AND LOB_ID = ? ORDER BY MKTH_ATTB_ID", strCompId & "", strLobId & "")
                ' The territories offered as HQ are limited to the attribute returned by
                ' WsTarget.LastRegionAttribute for the team.
                Db.Fill(dsEmployee, "HQ", "SELECT MKTH_ANAL_ID, MKTH_ANAL_NAME, MKTH_ANAL_CODE FROM SndHoMkthAnalysis WHERE LOB_ID = ? AND MKTH_ATTB_ID = ? ORDER BY MKTH_ANAL_NAME", strLobId & "", WsTarget.WsTarget.LastRegionAttribute(strCompId, strLobId))
                ' The table name USerRole, with its capital S, is the name the dialog looks up.
                Db.Fill(dsEmployee, "USerRole", "SELECT ROLE_ID AS CodeID, ROLE_NAME AS Code FROM SndHoUserRole ORDER BY ROLE_NAME")
                Return dsEmployee
            Catch ex As Exception
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

        ''' <summary>Copies the rows into an Attributes table of text columns (No_Of_Person a number), keeping NULLs.</summary>
        Private Function ToAttributes(ByVal dsSource As DataSet) As DataSet
            Dim dsAttributes As New DataSet
            Dim dtAttributes As DataTable = dsAttributes.Tables.Add("Attributes")
            For Each strColumn As String In mstrColumns
                ' No_Of_Person is the one integer column; every other column is text, whatever
                ' type the source gave.
                dtAttributes.Columns.Add(strColumn, If(strColumn = "No_Of_Person", GetType(Integer), GetType(String)))
            Next
            For Each dtrSource As DataRow In dsSource.Tables(0).Rows
                Dim dtrNew As DataRow = dtAttributes.NewRow
                For Each strColumn As String In mstrColumns
                    Dim objValue As Object = dtrSource(strColumn)
                    If IsDBNull(objValue) Then
                        dtrNew(strColumn) = DBNull.Value
                    ElseIf strColumn = "No_Of_Person" Then
                        ' Val takes the leading number of the text, and CInt rounds half to even:
                        ' "2" gives 2 and "2.5" gives 2. Text that is not a number gives 0.
                        dtrNew(strColumn) = CInt(Val(objValue.ToString))
                    Else
                        dtrNew(strColumn) = objValue.ToString
                    End If
                Next
                dtAttributes.Rows.Add(dtrNew)
            Next
            ' Marks every copied row Unchanged, so the changes the form later makes show up
            ' against that baseline.
            dsAttributes.AcceptChanges()
            Return dsAttributes
        End Function

    End Class

End Namespace
