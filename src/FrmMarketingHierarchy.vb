''' <summary>
''' Edits row 0 of the caller's dsEmpDetails table in place. On load it fetches lookup tables
''' (Employee, Designation, HQ, USerRole) from the hierarchy web service into dsEmployee, binds them
''' to the combo boxes, clears every selection and then fills the fields from the row. Ok checks the
''' entries, copies the chosen values and the matching employee's details back into the row, accepts
''' the changes and closes. The caller must set dsEmpDetails with at least one row before showing
''' the form, because Load reads Rows(0) before any null or count check.
''' </summary>
Public Class FrmMarketingHierarchy
    ''' <summary>
    ''' The caller's table; only row 0 is read or written, and it is edited in place, so the caller
    ''' sees the new values after the form closes.
    ''' </summary>
    Public dsEmpDetails As New DataTable
    ''' <summary>
    ''' Lookup tables returned by GetEmployee; cmdOk_Click reads employee code, name, DOJ1 and
    ''' UserRole from its Employee table.
    ''' </summary>
    Dim dsEmployee As New DataSet
    Public objFrmHierarchy As FrmHierarchy
    Private Sub FrmMarketingHierarchy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim ObjMarket As New BusServices.WsHierarchy.WsHierarchy  ''21.03.2012
            ' COM_ID and LOB_ID from row 0 choose which lookup data the service returns.
            dsEmployee = ObjMarket.GetEmployee(dsEmpDetails.Rows(0)("COM_ID"), dsEmpDetails.Rows(0)("LOB_ID"))
            If dsEmployee.Tables("Employee").Rows.Count > 0 Then
                Me.cmbEmployee.DataSource = dsEmployee.Tables("Employee")
                Me.cmbEmployee.ValueMember = "EmployeeID"
                Me.cmbEmployee.DisplayMember = "EmployeeName"
            End If
        
            If dsEmployee.Tables("Designation").Rows.Count > 0 Then
                Me.cmbDesignation.DataSource = dsEmployee.Tables("Designation")
                Me.cmbDesignation.ValueMember = "CodeID"
                Me.cmbDesignation.DisplayMember = "Code"

                ' Both designation combos are bound to the same DataTable; the reporting combo has
                ' its own binding context, so a selection in one does not move the other.
                Me.cmbReportingDesign.BindingContext = New BindingContext()
                Me.cmbReportingDesign.DataSource = dsEmployee.Tables("Designation")
                Me.cmbReportingDesign.ValueMember = "CodeID"
                Me.cmbReportingDesign.DisplayMember = "Code"
            End If

            If dsEmployee.Tables("HQ").Rows.Count > 0 Then
                Me.cmbHQ.DataSource = dsEmployee.Tables("HQ")
                Me.cmbHQ.ValueMember = "MKTH_ANAL_ID"
                Me.cmbHQ.DisplayMember = "MKTH_ANAL_NAME"
            End If

            If dsEmployee.Tables("USerRole").Rows.Count > 0 Then
                Me.cmbReportingUserRole.DataSource = dsEmployee.Tables("USerRole")
                Me.cmbReportingUserRole.ValueMember = "CodeID"
                Me.cmbReportingUserRole.DisplayMember = "Code"
            End If

            ' Binding selects the first item of each list; resetting to -1 leaves every combo
            ' empty until the row's values are applied below.
            cmbDesignation.SelectedIndex = -1
            cmbEmployee.SelectedIndex = -1
            cmbHQ.SelectedIndex = -1
            cmbReportingDesign.SelectedIndex = -1
            cmbReportingUserRole.SelectedIndex = -1
            If Not IsNothing(dsEmpDetails) Then
                If dsEmpDetails.Rows.Count > 0 Then
                    With dsEmpDetails.Rows(0)
                        txtDesignation.Text = .Item("MKTH_ATTB_NAME")
                        txtNoofPersons.Text = .Item("No_Of_Person")
                        cmbEmployee.SelectedText = .Item("MKTH_ATTB_NAME")
                        ' SelectedValue overrides the text set above by matching MKTH_ANAL_ID
                        ' against EmployeeID.
                        cmbEmployee.SelectedValue = .Item("MKTH_ANAL_ID")
                        cmbHQ.SelectedValue = .Item("TERRITORY_ID")
                    End With
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If txtDesignation.Text = "" Then
                MsgBox("Please Enter Designation", MsgBoxStyle.Critical, "Message")
                txtDesignation.Focus()
                Exit Sub
            End If
            ' A blank HQ list or no pick leaves SelectedValue as Nothing, which stops the save
            ' here.
            If cmbHQ.SelectedValue Is Nothing Then
                MsgBox("Please Select HQ", MsgBoxStyle.Information, "Message")
                cmbHQ.Focus()
                Exit Sub
            End If
            ' Reporting details are required only when the head count goes up: stored 2 and
            ' entered 3 needs both; entered 2 or less skips them. Val turns non-numeric text into
            ' 0.
            If Val(dsEmpDetails.Rows(0)("No_Of_Person")) < Val(txtNoofPersons.Text) Then
                If cmbReportingDesign.SelectedValue Is Nothing Then
                    MsgBox("Please Select Designation Of Reporting Person", MsgBoxStyle.Information, "Message")
                    cmbReportingDesign.Focus()
                    Exit Sub
                End If
                If cmbReportingUserRole.SelectedValue Is Nothing Then
                    MsgBox("Please Select User Role Of Reporting Person", MsgBoxStyle.Information, "Message")
                    cmbReportingUserRole.Focus()
                    Exit Sub
                End If
            End If
            If Not IsNothing(dsEmpDetails) Then
                If dsEmpDetails.Rows.Count > 0 Then
                    With dsEmpDetails.Rows(0)

                        ' With no employee selected the filter becomes EMPLOYEEID='' and finds no
                        ' row, so DefaultView(0) raises before the row is written; the Catch below
                        ' shows the message, the form stays open and the row keeps its values.
                        dsEmployee.Tables("Employee").DefaultView.RowFilter = "EMPLOYEEID='" & cmbEmployee.SelectedValue & "'"
                        Dim drvEmployee As DataRowView = dsEmployee.Tables("Employee").DefaultView(0)
                        .Item("MKTH_ATTB_NAME") = txtDesignation.Text
                        If Not cmbEmployee.SelectedValue Is Nothing Then
                            .Item("MKTH_ANAL_ID") = cmbEmployee.SelectedValue
                        End If
                        .Item("MKTH_ANAL_CODE") = dsEmployee.Tables("Employee").DefaultView(0)("EMPLOYEECODE")
                        .Item("MKTH_ANAL_NAME") = dsEmployee.Tables("Employee").DefaultView(0)("EMPLOYEENAME")
                        .Item("No_Of_Person") = Val(txtNoofPersons.Text)
                        .Item("TERRITORY_ID") = cmbHQ.SelectedValue
                        .Item("TERRITORY_NAME") = cmbHQ.Text
                        .Item("DOJ1") = dsEmployee.Tables("Employee").DefaultView(0)("DOJ1")
                        ' All three reporting fields are written only when a reporting designation
                        ' is picked; otherwise the row keeps its earlier values.
                        If Not cmbReportingDesign.SelectedItem Is Nothing Then
                            .Item("ReportingDesignationID") = cmbReportingDesign.SelectedValue
                            .Item("ReportingDesignationName") = cmbReportingDesign.Text
                            .Item("ReportingUserRole") = cmbReportingUserRole.SelectedValue

                        End If
                        .Item("UserRole") = dsEmployee.Tables("Employee").DefaultView(0)("UserRole")

                    End With
                End If
            End If
            ' Marks the edited row unchanged, so its new values become its original values.
            dsEmpDetails.AcceptChanges()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Walks a node and all its descendants and returns True at the first tag whose employee part
    ''' equals the selected EmployeeID; the employee part is the text between "/" and "-", e.g.
    ''' "A/123-X" gives Mid start 3, length 5 - 2 = 3, so "123". A tag without "/" yields "". It
    ''' returns False when nothing matches or when an error is caught.
    ''' </summary>
    Private Function CheckEmployeeExists(ByVal Node As TreeNode) As Boolean
        Try
            Dim strTag As String
            If Node.Tag.IndexOf("/") < 0 Then
                strTag = ""
            Else
                strTag = Mid(CStr(Node.Tag), Node.Tag.IndexOf("/") + 2, Val(Node.Tag.IndexOf("-")) - (Val(Node.Tag.IndexOf("/") + 1)))
            End If
            If strTag = cmbEmployee.SelectedValue Then
                MsgBox("Selected Employee already exist in Hierarchy", MsgBoxStyle.Critical, "Message")
                Return True
            End If

            For Each Ncd As TreeNode In Node.Nodes
                If Ncd.Tag.IndexOf("/") < 0 Then
                    strTag = ""
                Else
                    strTag = Mid(CStr(Ncd.Tag), Ncd.Tag.IndexOf("/") + 2, Val(Ncd.Tag.IndexOf("-")) - (Val(Ncd.Tag.IndexOf("/") + 1)))
                End If


                If strTag = cmbEmployee.SelectedValue Then
                    MsgBox("Selected Employee already exist in Hierarchy", MsgBoxStyle.Critical, "Message")
                    Return True
                End If
                If CheckEmployeeExists(Ncd) Then
                    Return True
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")

        End Try
    End Function
    ''' <summary>
    ''' Closes without touching dsEmpDetails, so the caller's row keeps its values.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Narrows the employee list to the designation chosen in the filter combo.
    ''' </summary>
    Private Sub cmdGetEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetEmployee.Click
        Try
            ' With no designation chosen, the view keeps whatever filter it already had.
            If cmbDesignation.SelectedValue IsNot Nothing Then
                dsEmployee.Tables(0).DefaultView.RowFilter = "DesignationID='" & cmbDesignation.SelectedValue & "'"
            End If

            ' ToTable binds a copy, so later filters on the view do not change the list; a filter
            ' that matches nothing leaves the earlier list in place.
            If dsEmployee.Tables(0).DefaultView.Count > 0 Then
                Me.cmbEmployee.DataSource = dsEmployee.Tables(0).DefaultView.ToTable
                Me.cmbEmployee.ValueMember = "EmployeeID"
                Me.cmbEmployee.DisplayMember = "EmployeeName"
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
End Class
