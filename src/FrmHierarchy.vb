Imports System.Data.SqlClient
Imports Utilities
Imports BusServices
Imports System.Windows.Forms
''' <summary>
''' Form that edits either the attribute (designation level) tree or the employee reporting tree,
''' depending on strType. All data flows through dsParentAttribute. The selection handlers and View
''' load it from WsHierarchy, the tree builders read it, the context-menu add and delete handlers
''' change it, and Save sends it with the rows read back from the tree. In employee mode a node Tag
''' has the form ATTB_ID/ANAL_ID-TERRITORY_ID, and the employee id is cut out as the text between
''' the first "/" and the first "-".
''' </summary>
Public Class FrmHierarchy
    ''' <summary>
    ''' Tree node that carries its own ComboBox; the getter and the setter both force DropDownList
    ''' style, so the box only offers its listed items.
    ''' </summary>
    Private Class DropDownTreeNode
        Inherits TreeNode
        ''' <summary>
        ''' Declared without a type, so the field is Object and is cast to ComboBox in the getter.
        ''' </summary>
        Private m_ComboBox = New System.Windows.Forms.ComboBox
        Public Property ComboBox() As ComboBox
            Get
                With m_ComboBox
                    .DropDownStyle = ComboBoxStyle.DropDownList

                End With
                Return CType(m_ComboBox, ComboBox)
            End Get
            Set(ByVal value As ComboBox)
                m_ComboBox = value
                m_ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Node last right-clicked in tvwHierarchy; mnuAdd_Click reselects it after the dialog, and
    ''' HideComboBox writes into it.
    ''' </summary>
    Dim tvwSelectedNode As TreeNode
    ''' <summary>
    ''' Menu key passed to Main.SetRightsAndlabels1 on load.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' "ATTB" for the attribute tree or "EMP" for the employee tree; it must be set before the form
    ''' loads, because Load, View, Save, add and delete all branch on it.
    ''' </summary>
    Public strType As String
    ''' <summary>
    ''' Permission flags handed to Main.SetRightsAndlabels1 in Load; the shown code reads
    ''' mblnCanFind to enable View and mblnCanAdd to enable Save after a view.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    Dim dsParent As New DataSet
    ''' <summary>
    ''' Working copy of the "Attributes" table for the chosen team, year and month. It is replaced
    ''' on every team, year or month load, on View and on Save. AddChildRow adds vacant rows to it,
    ''' mnuDelete removes rows from it, and it is sent to the service alongside the tree rows on
    ''' save.
    ''' </summary>
    Dim dsParentAttribute As New DataSet
    ''' <summary>
    ''' Drop-down node whose ComboBox HideComboBox removes; it is set back to Nothing once hidden.
    ''' </summary>
    Dim tn1 As DropDownTreeNode
    ''' <summary>
    ''' Node whose employee id CheckEmployeeExists is currently looking for elsewhere in the tree.
    ''' </summary>
    Dim tvwCheckedNode As TreeNode


    ''' <summary>
    ''' A right-click first selects the node so the menu handlers act on it, then attaches the
    ''' shared context menu. It also remembers the node in tvwSelectedNode so mnuAdd_Click can
    ''' reselect it afterwards.
    ''' </summary>
    Private Sub tvwHierarchy_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwHierarchy.NodeMouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then

            tvwHierarchy.SelectedNode = e.Node
            e.Node.ContextMenuStrip = mnuFile
            tvwSelectedNode = tvwHierarchy.SelectedNode
        End If
    End Sub
    ''' <summary>
    ''' Same as the hierarchy handler but without remembering the node; mnuDelete_Click uses
    ''' tvwAttributes.SelectedNode directly.
    ''' </summary>
    Private Sub tvwAttributes_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwAttributes.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tvwAttributes.SelectedNode = e.Node
            e.Node.ContextMenuStrip = mnuFile
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmMarketingHierarchy on the right-clicked employee and writes the dialog's values
    ''' back into its Attributes row. It then grows the node with vacant posts until it has
    ''' No_Of_Person children. Only employee mode does anything; the Add item is hidden in attribute
    ''' mode.
    ''' </summary>
    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        If strType = "EMP" Then
            Dim selectedNode As TreeNode
            Dim frmobj As New FrmMarketingHierarchy
            Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy

            Dim dtTemp As DataRowView
            ' A tag with "/" already names an employee, so the view is narrowed to that employee
            ' and its current child count is stored for the dialog to show. For a root that holds
            ' only an attribute id (no "/"), the view keeps whatever RowFilter was set on it last,
            ' such as the root filter from FillAttributes.
            If tvwHierarchy.SelectedNode.Tag.IndexOf("/") >= 0 Then
                dsParentAttribute.Tables("Attributes").DefaultView.RowFilter = ""
                ' Worked example of the id cut: for Tag "A1/E23-T9", IndexOf("/") is 2 and
                ' IndexOf("-") is 6. Mid starts at 1-based position 4 with length 6 - 3 = 3,
                ' giving "E23".
                dsParentAttribute.Tables("Attributes").DefaultView.RowFilter = "MKTH_ANAL_ID='" & Mid(tvwHierarchy.SelectedNode.Tag, tvwHierarchy.SelectedNode.Tag.IndexOf("/") + 2, Val(tvwHierarchy.SelectedNode.Tag.IndexOf("-")) - Val(tvwHierarchy.SelectedNode.Tag.IndexOf("/") + 1)) & "'"
                dsParentAttribute.Tables("Attributes").DefaultView.Item(0).Item("No_Of_Person") = tvwHierarchy.SelectedNode.Nodes.Count
            End If
            ' The dialog gets a detached copy of the filtered rows; its edits come back through
            ' frmobj.dsEmpDetails after ShowDialog returns.
            frmobj.dsEmpDetails = dsParentAttribute.Tables("Attributes").DefaultView.ToTable
            frmobj.objFrmHierarchy = Me
            frmobj.ShowDialog()
            dtTemp = dsParentAttribute.Tables("Attributes").DefaultView.Item(0)
            dtTemp("MKTH_ATTB_NAME") = frmobj.dsEmpDetails.Rows(0).Item("MKTH_ATTB_NAME")
            dtTemp("MKTH_ANAL_ID") = frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_ID")
            dtTemp("MKTH_ANAL_NAME") = frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_NAME")
            dtTemp("MKTH_ANAL_CODE") = frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_CODE")
            dtTemp("No_Of_Person") = frmobj.dsEmpDetails.Rows(0).Item("No_Of_Person")
            dtTemp("TERRITORY_ID") = frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_ID")
            dtTemp("TERRITORY_NAME") = frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_NAME")
            dtTemp("ReportingDesignationID") = frmobj.dsEmpDetails.Rows(0).Item("ReportingDesignationID")
            dtTemp("ReportingDesignationName") = frmobj.dsEmpDetails.Rows(0).Item("ReportingDesignationName")

            dtTemp = Nothing
            If frmobj.dsEmpDetails.Rows.Count > 0 Then
                ' Only the shortfall is created. With No_Of_Person 5 and 2 existing children,
                ' intChild becomes 3 and three vacant nodes numbered 3 to 5 are added. An empty
                ' MKTH_ANAL_ID, or a count not above the existing children, adds none.
                Dim intChild As Integer = Val(frmobj.dsEmpDetails.Rows(0).Item("No_Of_Person"))
                Dim intVacantPost As Integer = tvwHierarchy.SelectedNode.Nodes.Count
                intChild = intChild - intVacantPost
                If frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_ID") <> "" And intChild > 0 Then

                    For intIndex As Integer = 1 To intChild
                        selectedNode = New TreeNode
                        ' Vacant numbering continues after the existing children. The tag puts that number
                        ' before the parent's id, e.g. "D5/V2E23-T9", whose cut-out employee id
                        ' "V2E23" equals the MKTH_ANAL_ID that AddChildRow gives the matching row.
                        selectedNode.Text = "VACANT " & frmobj.dsEmpDetails.Rows(0).Item("ReportingDesignationName") & (intVacantPost + intIndex) & " / " & frmobj.dsEmpDetails.Rows(0).Item("ReportingDesignationName") & " - " & frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_NAME")
                        selectedNode.Tag = frmobj.dsEmpDetails.Rows(0).Item("ReportingDesignationID") & "/" & "V" & CStr(intVacantPost + intIndex) & frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_ID") & "-" & frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_ID")

                        tvwHierarchy.SelectedNode.Nodes.Add(selectedNode)
                        tvwHierarchy.SelectedNode.Expand()
                        AddChildRow(frmobj.dsEmpDetails, intVacantPost + intIndex)
                    Next
                End If

                ' Relabels the node with the chosen employee. This label omits the code and DOJ
                ' parts that FillAttributes shows, but it still contains "/", so ValidateNodes
                ' accepts it and AddGridToDataset takes the name from before the first "/".
                tvwHierarchy.SelectedNode.Text = frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_NAME") & " / (" & frmobj.dsEmpDetails.Rows(0).Item("MKTH_ATTB_NAME") & ") / " & frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_NAME")
                ' Keeps the attribute id before "/" and replaces the employee and territory parts.
                ' A bare attribute-id tag from the fallback root gets "/ANAL-TERRITORY" appended,
                ' which turns it into an employee node.
                If tvwHierarchy.SelectedNode.Tag.IndexOf("/") >= 0 Then
                    tvwHierarchy.SelectedNode.Tag = Mid(tvwHierarchy.SelectedNode.Tag, 1, tvwHierarchy.SelectedNode.Tag.IndexOf("/")) & "/" & frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_ID") & "-" & frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_ID")
                Else
                    tvwHierarchy.SelectedNode.Tag = Mid(tvwHierarchy.SelectedNode.Tag, 1, Len(tvwHierarchy.SelectedNode.Tag)) & "/" & frmobj.dsEmpDetails.Rows(0).Item("MKTH_ANAL_ID") & "-" & frmobj.dsEmpDetails.Rows(0).Item("TERRITORY_ID")

                End If
            End If
            ' Restores the selection to the node remembered on right-click.
            tvwHierarchy.SelectedNode = tvwSelectedNode
            tvwHierarchy.LabelEdit = False
            ' Commits the write-back and the new vacant rows, so they sit in the table as
            ' Unchanged rather than Added when dsParentAttribute is sent on save.
            dsParentAttribute.AcceptChanges()

        Else

        End If

    End Sub
    ''' <summary>
    ''' Copies the drop-down's text into tvwSelectedNode, closes the ComboBox, detaches it from the
    ''' tree and forgets tn1. It does nothing when no drop-down is showing.
    ''' </summary>
    Private Function HideComboBox() As Object
        If tn1 IsNot Nothing Then
            tvwSelectedNode.Text = tn1.ComboBox.Text
            tn1.ComboBox.Hide()
            tn1.ComboBox.DroppedDown = False
            tvwHierarchy.Controls.Remove(tn1.ComboBox)
            tn1 = Nothing
        End If

    End Function
    ''' <summary>
    ''' Adds one Attributes row for vacant post number intChild under the employee in dtEmpDetails
    ''' row 0, using the current team, year and month. The row's parent is that employee and its
    ''' attribute is the reporting designation. Its id, "V" &amp; number &amp; parent id, matches
    ''' the Tag built for the vacant node, so the delete and duplicate checks find it by the same
    ''' id.
    ''' </summary>
    Private Sub AddChildRow(ByVal dtEmpDetails As DataTable, ByVal intChild As Integer)

        Dim rowAttb As DataRow = dsParentAttribute.Tables("Attributes").NewRow

        rowAttb("COM_ID") = gStrCompCode
        rowAttb("LOB_ID") = cmbLOB.SelectedValue
        rowAttb("YEAR_ID") = cmbYear.SelectedValue
        rowAttb("PERIOD_ID") = cmbMonth.SelectedValue

        With dtEmpDetails.Rows(0)
            rowAttb("MKTH_ATTB_NAME") = .Item("ReportingDesignationName")
            rowAttb("TERRITORY_NAME") = .Item("TERRITORY_NAME")
            rowAttb("MKTH_ATTB_ID") = .Item("ReportingDesignationID")
            rowAttb("MKTH_ANAL_NAME") = "VACANT" & .Item("ReportingDesignationName") & CStr(intChild)
            rowAttb("MKTH_ANAL_ID") = "V" & CStr(intChild) & .Item("MKTH_ANAL_ID")
            rowAttb("MKTH_ANAL_CODE") = "V" & CStr(intChild) & .Item("MKTH_ANAL_ID")
            rowAttb("TERRITORY_ID") = .Item("TERRITORY_ID")
            rowAttb("USERROLE") = .Item("ReportingUserRole")
            ' A new vacant post starts with no reports.
            rowAttb("No_Of_Person") = 0
            rowAttb("MKTH_ANAL_PARENT") = .Item("MKTH_ANAL_ID")
        End With

        dsParentAttribute.Tables("Attributes").Rows.Add(rowAttb)

    End Sub


    ''' <summary>
    ''' Calls Main.EnableMenus with this form when it closes.
    ''' </summary>
    Private Sub FrmHierarchy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)

    End Sub


    ''' <summary>
    ''' Applies rights, binds the team and year lists, then shapes the form for strType. Any service
    ''' error is shown, and the form stays open partly filled.
    ''' </summary>
    Private Sub FrmHierarchy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Main.SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            Dim objWsLoginData As New BusServices.WsLoginData.WsLoginData
            Dim objWsTarget As New BusServices.WsTarget.WsTarget
            Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
            Dim objUtilities As New Utilities.Utilities
            Dim dsLOB, dsYear As DataSet
            ' "%" is passed as the filter argument to GetLOBInfo.
            dsLOB = objWsLoginData.GetLOBInfo(gStrCompCode, "%")
            dsYear = objWsTarget.GetYear(gStrCompCode)
            cmbLOB.DataSource = dsLOB.Tables("LOB")
            cmbLOB.DisplayMember = "LOB_NAME"
            cmbLOB.ValueMember = "LOB_ID"
            ' DataSource is set before ValueMember, so cmbYear_SelectedIndexChanged can run while
            ' ValueMember is still empty; its ValueMember test skips the service calls in that
            ' window.
            cmbYear.DataSource = dsYear.Tables("Year")
            cmbYear.DisplayMember = "YEAR_NAME"
            cmbYear.ValueMember = "YEAR_ID"
            ' Leaves no year chosen so the user must pick one; this change runs the year handler
            ' again.
            cmbYear.SelectedIndex = -1

            ' Attribute mode hides the period pickers and the Add menu item. It loads attributes
            ' at once with no year or month chosen and fills cmbParent with the existing levels.
            If strType = "ATTB" Then
                tbcAttributes.Visible = True
                tbcEmployee.Visible = False
                lblMonth.Visible = False
                lblYear.Visible = False
                cmbYear.Visible = False
                cmbMonth.Visible = False
                mnuAdd.Visible = False
                dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)
                If dsParentAttribute.Tables("Attributes").Rows.Count > 0 Then
                    cmbParent.DataSource = dsParentAttribute.Tables("Attributes")
                    cmbParent.DisplayMember = "MKTH_ATTB_NAME"
                    cmbParent.ValueMember = "MKTH_ATTB_ID"
                    cmbParent.SelectedIndex = -1
                End If
            ElseIf strType = "EMP" Then
                tbcAttributes.Visible = False
                tbcEmployee.Visible = True
            End If
            ' Save stays disabled until View has loaded a tree.
            cmdView.Enabled = mblnCanFind
            cmdSave.Enabled = False
            dsLOB = Nothing
            objWsTarget = Nothing
            objWsLoginData = Nothing
            objUtilities = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Changing the year drops the month list and both trees. Once a team and a bound year exist,
    ''' it loads that year's months and reloads dsParentAttribute and the parent list for the new
    ''' period.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged
        Try
            Dim objWsPerformance As New BusServices.WsPerformance.WsPerformance
            Dim objUtilities As New Utilities.Utilities
            Dim dsMonth As DataSet
            cmbMonth.DataSource = Nothing
            tvwHierarchy.Nodes.Clear()
            tvwAttributes.Nodes.Clear()


            If cmbLOB.SelectedItem IsNot Nothing And cmbYear.ValueMember <> "" Then
                ' "HDOF" is passed as-is to GetMonth.
                dsMonth = objWsPerformance.GetMonth(gStrCompCode, cmbLOB.SelectedValue, "HDOF", cmbYear.SelectedValue)
                If dsMonth.Tables(0).Rows.Count > 0 Then
                    cmbMonth.DataSource = dsMonth.Tables(0)
                    cmbMonth.DisplayMember = "PERIOD_NAME"
                    cmbMonth.ValueMember = "PERIOD_ID"
                End If
                Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
                ' Uses the month selected after rebinding, so the loaded data matches the month
                ' shown.
                dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)
                If dsParentAttribute.Tables("Attributes").Rows.Count > 0 Then
                    cmbParent.DataSource = dsParentAttribute.Tables("Attributes")
                    cmbParent.DisplayMember = "MKTH_ATTB_NAME"
                    cmbParent.ValueMember = "MKTH_ATTB_ID"
                    cmbParent.SelectedIndex = -1
                End If
            End If

            dsMonth = Nothing
            objWsPerformance = Nothing
            objUtilities = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' View requires a team; year and month are not checked here, so FillAttributes queries with
    ''' whatever they hold.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try

            If cmbLOB.SelectedValue Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbLOB.Focus()
            Else


                Dim blnLoaded As Boolean = FillAttributes()

                ' Save is enabled only after a successful view, and only with add rights.
                cmdSave.Enabled = mblnCanAdd And blnLoaded
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the visible tree for strType from the service. When the period has no data, the
    ''' user chooses the source: Yes copies from CMS and No copies the previous month. The result
    ''' replaces dsParentAttribute.
    ''' </summary>
    Private Function FillAttributes()
        Try
            Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
            Dim dsHierarchy As New DataSet
            lblInformation.Visible = False
            dsParentAttribute.Tables.Clear()
            dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)

            If dsParentAttribute.Tables("Attributes").Rows.Count = 0 Then
                dsParentAttribute.Tables.Clear()
                If MsgBox("Hiearchy not defined for selected Period" & vbCrLf & " Click ""Yes"" to copy from CMS and ""No"" to Copy from Previous Month", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    dsParentAttribute = objWsHierarchy.GetEmployeeHierarchy(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType, True)
                Else
                    dsParentAttribute = objWsHierarchy.GetEmployeeHierarchy(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType, False)
                End If
            End If
            tvwAttributes.Nodes.Clear()
            tvwHierarchy.Nodes.Clear()
            ' The tree loop filters dsParentAttribute's view to roots and walks its row indexes,
            ' so child lookups run against this separate copy. Filtering the same view inside the
            ' loop would shift the rows being iterated.
            dsHierarchy = dsParentAttribute.Copy
            If dsParentAttribute.Tables("Attributes").Rows.Count > 0 Then

                If strType = "ATTB" Then
                    ' Attribute roots are rows with no parent attribute; each becomes a node
                    ' tagged with its MKTH_ATTB_ID.
                    dsParentAttribute.Tables("Attributes").DefaultView.RowFilter = "MKTH_ATTB_PARENT IS NULL"

                    If dsParentAttribute.Tables("Attributes").DefaultView.Count > 0 Then
                        Dim intIndex As Integer
                        Dim selectedNode As TreeNode
                        Dim childNode As TreeNode
                        For intIndex = 0 To dsParentAttribute.Tables("Attributes").DefaultView.Count - 1
                            selectedNode = New TreeNode
                            childNode = New TreeNode
                            tvwAttributes.LabelEdit = True
                            childNode.Text = dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ATTB_NAME")
                            childNode.Tag = dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ATTB_ID")
                            childNode.BeginEdit()
                            tvwAttributes.Nodes.Add(childNode)
                            FillChildNodes(dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ATTB_ID"), dsHierarchy)
                        Next
                    End If
                ElseIf strType = "EMP" Then

                    ' Employee roots are rows with no parent employee.
                    dsParentAttribute.Tables("Attributes").DefaultView.RowFilter = "MKTH_ANAL_PARENT IS NULL"

                    If dsParentAttribute.Tables("Attributes").DefaultView.Count > 0 Then

                        Dim intIndex As Integer
                        Dim selectedNode As TreeNode
                        Dim childNode As TreeNode
                        For intIndex = 0 To dsParentAttribute.Tables("Attributes").DefaultView.Count - 1

                            selectedNode = New TreeNode
                            childNode = New TreeNode
                            tvwHierarchy.LabelEdit = True

                            ' The label is name / code / DOJ / (attribute) / territory; later code
                            ' relies only on the "/" separators and the name before the first one.
                            childNode.Text = dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ANAL_NAME") & " / " & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ANAL_CODE") & " / " & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("DOJ") & " / (" & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ATTB_NAME") & ") / " & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("TERRITORY_NAME")
                            ' Tag "ATTB_ID/ANAL_ID-TERRITORY_ID", e.g. "A1/E23-T9"; every id
                            ' extraction in this class depends on this layout.
                            childNode.Tag = dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ATTB_ID") & "/" & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ANAL_ID") & "-" & dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("TERRITORY_ID")
                            childNode.BeginEdit()
                            tvwHierarchy.Nodes.Add(childNode)
                            childNode.Expand()
                            FillChildNodes(dsParentAttribute.Tables("Attributes").DefaultView.Item(intIndex).Item("MKTH_ANAL_ID"), dsHierarchy)
                        Next
                    Else
                        ' With no employee roots, the attribute tree is fetched instead. Only its
                        ' first root attribute is shown, tagged with the bare attribute id, as a
                        ' starting node that mnuAdd_Click turns into an employee.
                        dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, "ATTB")

                        tvwAttributes.Nodes.Clear()
                        tvwHierarchy.Nodes.Clear()
                        dsParentAttribute.Tables("Attributes").DefaultView.RowFilter = "MKTH_ATTB_PARENT IS NULL"
                        If dsParentAttribute.Tables("Attributes").DefaultView.Count > 0 Then
                            Dim childNode As New TreeNode
                            tvwHierarchy.LabelEdit = True
                            childNode.Text = dsParentAttribute.Tables("Attributes").DefaultView.Item(0).Item("MKTH_ATTB_NAME")
                            childNode.Tag = dsParentAttribute.Tables("Attributes").DefaultView.Item(0).Item("MKTH_ATTB_ID")
                            childNode.BeginEdit()
                            childNode.Collapse()
                            tvwHierarchy.Nodes.Add(childNode)
                        End If
                    End If
                    ' Reads STATUS from the first row of the currently filtered view. "LASTMONTH"
                    ' shows the banner telling the user that last month's hierarchy is displayed
                    ' and must be saved for this month.
                    If dsParentAttribute.Tables("Attributes").DefaultView.Item(0).Item("STATUS") = "LASTMONTH" Then
                        lblInformation.Visible = True
                        lblInformation.Text = "Displaying Hierarchy of Last Month,Please Save it for Selected Month"
                    End If
                End If

            End If
            dsHierarchy = Nothing
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Validates, writes, then reloads, in a fixed order. First come the team and period checks,
    ''' then every tree node must have an employee, then no employee may appear twice, then the
    ''' attribute-mode parent rules. Only after these are rows built and sent; any failed check
    ''' shows a message and stops without saving.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Try
            Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
            Dim strResult As String
            Dim dsHierarchy As New DataSet
            If cmbLOB.SelectedValue Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbLOB.Focus()
                Exit Sub
            End If
            If strType = "EMP" Then
                If cmbYear.SelectedValue Is Nothing Then
                    MsgBox("Select Year", MsgBoxStyle.Information, "Message")
                    cmbYear.Focus()
                    Exit Sub
                End If
                If cmbMonth.SelectedValue Is Nothing Then
                    MsgBox("Select Month", MsgBoxStyle.Information, "Message")
                    cmbMonth.Focus()
                    Exit Sub
                End If
            End If
            ' ValidateNodes checks descendants only, so a root without "/" in its text passes this
            ' step.
            For Each tvwNode As TreeNode In tvwHierarchy.Nodes
                'Validate the Employee assignment

                If ValidateNodes(tvwNode) = False Then Exit Sub
            Next

            ' Roots without "/" in the tag get an empty id, which equals the id of any other tag
            ' without "/".
            For Each tvwNode As TreeNode In tvwHierarchy.Nodes
                Dim strEmployeeID As String
                If tvwNode.Tag.IndexOf("/") < 0 Then
                    strEmployeeID = ""
                Else
                    strEmployeeID = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("/") + 2, Val(tvwNode.Tag.IndexOf("-")) - Val(tvwNode.Tag.IndexOf("/") + 1))
                End If
                ' The root's own id is checked against the whole tree; CheckChildNodes then checks
                ' the root's descendants the same way.
                If CheckEmployeeExists(tvwNode, strEmployeeID, tvwNode.Index) = True Then 'Check whether employee already exist on other node
                    Exit Sub
                End If
                If CheckChildNodes(tvwNode) = True Then 'Check whether employee already exist in Child nodes
                    Exit Sub
                End If
            Next
            If strType = "ATTB" Then
                If txtAttbName.Text = "" Then
                    MsgBox("Enter Attribute Name", MsgBoxStyle.Information, "Message")
                    txtAttbName.Focus()
                    Exit Sub
                End If
                dsHierarchy = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)
                If dsHierarchy.Tables(0).Rows.Count > 0 Then
                    ' Roots are rows whose parent is null or empty.
                    dsHierarchy.Tables(0).DefaultView.RowFilter = "MKTH_ATTB_PARENT IS NULL OR MKTH_ATTB_PARENT=''"

                    ' With no selection, cmbParent.SelectedValue is Nothing, and VB compares
                    ' Nothing equal to "". So this blocks a second root level when no parent is
                    ' chosen.
                    If dsHierarchy.Tables(0).DefaultView.Count > 0 And cmbParent.SelectedValue = "" Then
                        MsgBox("Root Parent Attribute is already defined,Please select Parent Attribute", MsgBoxStyle.Information, "Message")
                        cmbParent.Focus()
                        Exit Sub
                    Else
                        dsHierarchy.Tables(0).DefaultView.RowFilter = ""
                        ' The second check, that a parent level has no other child level, fires
                        ' only when a parent is selected.
                        dsHierarchy.Tables(0).DefaultView.RowFilter = "MKTH_ATTB_PARENT=" & "'" & cmbParent.SelectedValue & "'"
                        If dsHierarchy.Tables(0).DefaultView.Count > 0 And cmbParent.SelectedValue <> "" Then
                            MsgBox("Selected Parent Level is already assigned to another level of Attribute", MsgBoxStyle.Information, "Message")
                            cmbParent.Focus()
                            Exit Sub
                        End If

                    End If
                End If

            End If
            Dim dsHierarchy1 As New DataSet
            Dim dsHierarchy2 As New DataSet
            ' In employee mode this builds one row per tree node; in attribute mode, one row for
            ' the new level.
            dsHierarchy1 = AddGridToDataset()
            If dsHierarchy1 Is Nothing Then Exit Sub
            ' Both the tree rows and the working Attributes set go to the service; the returned
            ' text is shown as-is.
            strResult = objWsHierarchy.CmdSave_Click(dsHierarchy1, dsParentAttribute, strType)

            MsgBox(strResult, MsgBoxStyle.Information, "Message")

            ' Reloads from the service so the parent list and the rebuilt tree reflect what was
            ' saved.
            dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)

            If dsParentAttribute.Tables("Attributes").Rows.Count > 0 Then
                cmbParent.DataSource = dsParentAttribute.Tables("Attributes")
                cmbParent.DisplayMember = "MKTH_ATTB_NAME"
                cmbParent.ValueMember = "MKTH_ATTB_ID"
                cmbParent.SelectedIndex = -1
            End If
            ClearForm()
            FillAttributes()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Walks the subtree depth-first and fails on the first descendant whose label has no "/";
    ''' vacant labels contain " / " and pass. The node passed in is not checked itself.
    ''' </summary>
    Private Function ValidateNodes(ByVal Node As TreeNode) As Boolean

        Dim chldNode As TreeNode
        For Each chldNode In Node.Nodes
            If chldNode.Text.IndexOf("/") < 0 Then
                MsgBox("Employee Not Assigned to one of the Node", MsgBoxStyle.Critical, "Message")
                Return False
            End If
            If ValidateNodes(chldNode) = False Then Return False
        Next
        Return True

    End Function
    ''' <summary>
    ''' Runs CheckEmployeeExists for each descendant of Node, depth-first. It returns
    ''' True on the first duplicate; otherwise it ends without Return, which gives False.
    ''' </summary>
    Private Function CheckChildNodes(ByVal Node As TreeNode) As Boolean

        Dim chldNode As TreeNode
        For Each chldNode In Node.Nodes
            Dim strEmployeeID As String
            If chldNode.Tag.IndexOf("/") < 0 Then
                strEmployeeID = ""
            Else
                strEmployeeID = Mid(chldNode.Tag, chldNode.Tag.IndexOf("/") + 2, Val(chldNode.Tag.IndexOf("-")) - Val(chldNode.Tag.IndexOf("/") + 1))
            End If

            If CheckEmployeeExists(chldNode, strEmployeeID, chldNode.Index) = True Then 'Check whether employee already exist on other node
                Return True
            End If
            If CheckChildNodes(chldNode) = True Then
                Return True
            End If

        Next
    End Function
    ''' <summary>
    ''' Looks for strEmployeeID in every node of tvwHierarchy: the roots first, then each root's
    ''' subtree via CheckEmployeeExistsInchildNode. Every node other than Node itself is compared,
    ''' whatever its sibling position. It
    ''' shows the first clash and returns True, and returns False if none is found or an error is
    ''' caught.
    ''' </summary>
    Private Function CheckEmployeeExists(ByVal Node As TreeNode, ByVal strEmployeeID As String, ByVal intNodeIndex As Integer) As Boolean
        Try
            tvwCheckedNode = Node

            For Each tvwNode As TreeNode In tvwHierarchy.Nodes
                Dim strEmployee As String
                If tvwNode.Tag.IndexOf("/") < 0 Then
                    strEmployee = ""
                Else
                    strEmployee = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("/") + 2, Val(tvwNode.Tag.IndexOf("-")) - Val(tvwNode.Tag.IndexOf("/") + 1))
                End If

                ' Example: checking a root at index 0 with id "E23" against another root at index
                ' 1 tagged "A1/E23-T9" finds equal ids on a different node, so the message names
                ' the second node.
                If strEmployeeID = strEmployee And Not tvwNode Is Node Then
                    MsgBox("Selected Employee " & tvwNode.Text & " already exist in Hierarchy ", MsgBoxStyle.Critical, "Message")
                    Return True
                Else
                    Dim blnIsExists As Boolean = CheckEmployeeExistsInchildNode(tvwNode, strEmployeeID, intNodeIndex)
                    If blnIsExists = True Then
                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Function
    ''' <summary>
    ''' Applies the same test as CheckEmployeeExists recursively to all descendants of Node,
    ''' depth-first; a True result stops the whole search.
    ''' </summary>
    Private Function CheckEmployeeExistsInchildNode(ByVal Node As TreeNode, ByVal strEmployeeID As String, ByVal intNodeIndex As Integer) As Boolean
        Try

            For Each tvwNode As TreeNode In Node.Nodes

                Dim strEmployee As String
                If tvwNode.Tag.IndexOf("/") < 0 Then
                    strEmployee = ""
                Else
                    strEmployee = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("/") + 2, Val(tvwNode.Tag.IndexOf("-")) - Val(tvwNode.Tag.IndexOf("/") + 1))
                End If
                If strEmployeeID = strEmployee And Not tvwNode Is tvwCheckedNode Then
                    MsgBox("Selected Employee " & tvwNode.Text & " already exist in Hierarchy ", MsgBoxStyle.Critical, "Message")
                    Return True
                Else
                    Dim BlnHaschildNodes As Boolean
                    BlnHaschildNodes = CheckEmployeeExistsInchildNode(tvwNode, strEmployeeID, intNodeIndex)
                    If BlnHaschildNodes = True Then
                        Return True
                    End If
                End If

            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Function
    ''' <summary>
    ''' Adds the children of the row whose id is strATTB_ID under that row's node, then recurses for
    ''' each child, so the tree is built depth-first from the rows. strATTB_ID is an attribute id in
    ''' attribute mode and an employee id in employee mode.
    ''' </summary>
    Private Sub FillChildNodes(ByVal strATTB_ID As String, ByVal dsHierarchy As DataSet)

        Try
            Dim dsTempHierarchy As New DataSet
            Dim intChildIndex As Integer
            Dim selChildNode As TreeNode
            Dim selectedNode As TreeNode
            Dim childNode As TreeNode

            ' Recursive calls get this copy, so their RowFilter changes leave this level's
            ' filtered view, and the indexes the loop walks, untouched.
            dsTempHierarchy = dsHierarchy.Copy
            If strType = "ATTB" Then
                dsHierarchy.Tables("Attributes").DefaultView.RowFilter = "MKTH_ATTB_PARENT=" & "'" & strATTB_ID & "'"
            Else
                dsHierarchy.Tables("Attributes").DefaultView.RowFilter = "MKTH_ANAL_PARENT=" & "'" & strATTB_ID & "'"
            End If

            If dsHierarchy.Tables("Attributes").DefaultView.Count > 0 Then

                For intChildIndex = 0 To dsHierarchy.Tables("Attributes").DefaultView.Count - 1
                    selChildNode = New TreeNode
                    If strType = "ATTB" Then

                        ' Each root's search result overwrites selChildNode, so the value kept is
                        ' the one found from the last root in the collection.
                        For Each selectedNode In tvwAttributes.Nodes
                            If selectedNode.Tag = strATTB_ID Then
                                selChildNode = selectedNode
                            Else
                                selChildNode = getChildNodes(selectedNode, strATTB_ID)
                            End If
                        Next
                    Else
                        For Each selectedNode In tvwHierarchy.Nodes
                            ' InStr is 1-based, so this cut gives the same text as the IndexOf
                            ' form. For "A1/E23-T9", InStr gives 3 and 7, so the start is 4 and
                            ' the length is 7 - 4 = 3, giving "E23".
                            If Mid(CType(selectedNode.Tag, String), InStr(selectedNode.Tag, "/") + 1, Val(InStr(selectedNode.Tag, "-")) - Val(InStr(selectedNode.Tag, "/") + 1)) = strATTB_ID Then
                                selChildNode = selectedNode
                            Else
                                selChildNode = getChildNodes(selectedNode, strATTB_ID)
                            End If
                        Next
                    End If

                    childNode = New TreeNode
                    If strType = "ATTB" Then
                        childNode.Text = dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ATTB_NAME")
                        childNode.Tag = dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ATTB_ID")
                    Else
                        childNode.Text = dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ANAL_NAME") & " / " & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ANAL_CODE") & " / " & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("DOJ") & " / (" & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ATTB_NAME") & ") / " & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("TERRITORY_NAME")
                        childNode.Tag = dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ATTB_ID") & "/" & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ANAL_ID") & "-" & dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("TERRITORY_ID")
                    End If

                    childNode.BeginEdit()
                    ' When no parent node was found, the child is not shown, but its own children
                    ' are still processed below.
                    If Not selChildNode Is Nothing Then
                        selChildNode.Nodes.Add(childNode)
                    End If
                    If strType = "ATTB" Then
                        FillChildNodes(dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ATTB_ID"), dsTempHierarchy)
                    Else
                        FillChildNodes(dsHierarchy.Tables("Attributes").DefaultView.Item(intChildIndex).Item("MKTH_ANAL_ID"), dsTempHierarchy)
                    End If
                Next

            End If


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Searches ChildNode's descendants for the node whose attribute id (attribute mode) or cut-out
    ''' employee id (employee mode) equals strATTB_ID. The result is assigned once per child inside
    ''' the loop, so a later sibling's search overwrites an earlier match. A node with no children
    ''' returns Nothing.
    ''' </summary>
    Private Function getChildNodes(ByVal ChildNode As TreeNode, ByVal strATTB_ID As String) As TreeNode
        Dim selectedNode As TreeNode
        If strType = "ATTB" Then
            For Each selectedNode In ChildNode.Nodes
                If selectedNode.Tag = strATTB_ID Then
                    getChildNodes = selectedNode
                Else
                    getChildNodes = getChildNodes(selectedNode, strATTB_ID)
                End If
            Next
        Else
            For Each selectedNode In ChildNode.Nodes
                If Mid(CType(selectedNode.Tag, String), InStr(selectedNode.Tag, "/") + 1, Val(InStr(selectedNode.Tag, "-")) - Val(InStr(selectedNode.Tag, "/") + 1)) = strATTB_ID Then
                    getChildNodes = selectedNode
                Else
                    getChildNodes = getChildNodes(selectedNode, strATTB_ID)
                End If
            Next
        End If


    End Function

    ''' <summary>
    ''' Builds the table the service saves, and every row carries the current team, year and month.
    ''' In attribute mode it is one row for the new level, taken from txtAttbName and cmbParent. In
    ''' employee mode it is one row per tree node in pre-order, each root followed by its whole
    ''' subtree. Any error is rethrown as ApplicationException with this class and method name
    ''' added, for CmdSave_Click to show.
    ''' </summary>
    Private Function AddGridToDataset() As DataSet
        Try
            Dim dsComplaint As New DataSet
            Dim dtComplaint As New DataTable
            Dim row As DataRow

            If strType = "ATTB" Then
                dtComplaint.Columns.Add("COM_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("LOB_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("YEAR_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("PERIOD_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ATTB_NAME", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ATTB_PARENT", Type.GetType("System.String"))
                ' New levels start with zero persons.
                dtComplaint.Columns.Add("NO_OF_PERSON", Type.GetType("System.String"))

                dsComplaint.Tables.Add(dtComplaint)
                row = dsComplaint.Tables(0).NewRow

                row("COM_ID") = gStrCompCode
                row("LOB_ID") = cmbLOB.SelectedValue
                row("YEAR_ID") = cmbYear.SelectedValue
                row("PERIOD_ID") = cmbMonth.SelectedValue
                row("MKTH_ATTB_NAME") = txtAttbName.Text
                row("MKTH_ATTB_PARENT") = cmbParent.SelectedValue
                row("NO_OF_PERSON") = 0
                dsComplaint.Tables(0).Rows.Add(row)
            ElseIf strType = "EMP" Then

                dtComplaint.Columns.Add("COM_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("LOB_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("YEAR_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("PERIOD_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ANAL_NAME", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ANAL_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ANAL_CODE", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ANAL_PARENT", Type.GetType("System.String"))
                dtComplaint.Columns.Add("MKTH_ATTB_ID", Type.GetType("System.String"))
                dtComplaint.Columns.Add("TERRITORY_ID", Type.GetType("System.String"))
                ' MKTH_ANAL_CODE is declared, but no row below fills it.
                dtComplaint.Columns.Add("NO_OF_PERSON", Type.GetType("System.String"))

                dsComplaint.Tables.Add(dtComplaint)

                Dim tvwNode As TreeNode
                tvwNode = New TreeNode
                For Each tvwNode In tvwHierarchy.Nodes
                    Dim tvwParentNode As TreeNode
                    tvwParentNode = New TreeNode
                    tvwParentNode = tvwNode.Parent
                    row = dsComplaint.Tables(0).NewRow

                    row("COM_ID") = gStrCompCode
                    row("LOB_ID") = cmbLOB.SelectedValue
                    row("YEAR_ID") = cmbYear.SelectedValue
                    row("PERIOD_ID") = cmbMonth.SelectedValue
                    ' The name is the label text before the first "/", trimmed: "VACANT Manager1 /
                    ' Manager - North" gives "VACANT Manager1".
                    row("MKTH_ANAL_NAME") = LTrim(RTrim(Mid(tvwNode.Text, 1, tvwNode.Text.IndexOf("/"))))
                    row("MKTH_ANAL_ID") = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("/") + 2, Val(tvwNode.Tag.IndexOf("-")) - Val(tvwNode.Tag.IndexOf("/") + 1))

                    ' Roots have no parent and are saved with an empty parent id.
                    If tvwParentNode Is Nothing Then
                        row("MKTH_ANAL_PARENT") = ""
                    Else
                        row("MKTH_ANAL_PARENT") = Mid(tvwParentNode.Tag, tvwParentNode.Tag.IndexOf("/") + 2, Val(tvwParentNode.Tag.IndexOf("-")) - Val(tvwParentNode.Tag.IndexOf("/") + 1))
                    End If
                    ' The attribute id is the tag text before "/", and the territory id is the
                    ' text after the first "-": "A1/E23-T9" gives "A1" and "T9".
                    row("MKTH_ATTB_ID") = Mid(tvwNode.Tag, 1, tvwNode.Tag.IndexOf("/"))
                    row("TERRITORY_ID") = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("-") + 2, Len(tvwNode.Tag))

                    ' The person count is the number of direct children in the tree, not the value
                    ' entered in the dialog.
                    row("NO_OF_PERSON") = tvwNode.Nodes.Count
                    dsComplaint.Tables(0).Rows.Add(row)
                    If tvwNode.Nodes.Count > 0 Then
                        GetChildRowData(tvwNode, dsComplaint.Tables(0))

                    End If

                Next


            End If

            Return dsComplaint

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Appends a row for each child of ParentNode, then recurses into that child before moving to
    ''' the next sibling, so rows follow tree order. The parent id is cut from ParentNode's tag.
    ''' Rows go straight into dtTbl, and the function returns no row.
    ''' </summary>
    Private Function GetChildRowData(ByVal ParentNode As TreeNode, ByRef dtTbl As DataTable) As DataRow
        Try

            Dim tvwNode As New TreeNode
            For Each tvwNode In ParentNode.Nodes
                Dim rowChild As DataRow = dtTbl.NewRow
                rowChild("COM_ID") = gStrCompCode
                rowChild("LOB_ID") = cmbLOB.SelectedValue
                rowChild("YEAR_ID") = cmbYear.SelectedValue
                rowChild("PERIOD_ID") = cmbMonth.SelectedValue
                rowChild("MKTH_ANAL_NAME") = LTrim(RTrim(Mid(tvwNode.Text, 1, tvwNode.Text.IndexOf("/"))))
                rowChild("MKTH_ANAL_ID") = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("/") + 2, Val(tvwNode.Tag.IndexOf("-")) - Val(tvwNode.Tag.IndexOf("/") + 1))

                If ParentNode Is Nothing Then
                    rowChild("MKTH_ANAL_PARENT") = ""
                Else
                    rowChild("MKTH_ANAL_PARENT") = Mid(ParentNode.Tag, ParentNode.Tag.IndexOf("/") + 2, Val(ParentNode.Tag.IndexOf("-")) - Val(ParentNode.Tag.IndexOf("/") + 1))
                End If
                rowChild("MKTH_ATTB_ID") = Mid(tvwNode.Tag, 1, tvwNode.Tag.IndexOf("/"))
                rowChild("TERRITORY_ID") = Mid(tvwNode.Tag, tvwNode.Tag.IndexOf("-") + 2, Len(tvwNode.Tag))
                rowChild("NO_OF_PERSON") = tvwNode.Nodes.Count
                dtTbl.Rows.Add(rowChild)

                If tvwNode.Nodes.Count > 0 Then
                    GetChildRowData(tvwNode, dtTbl)
                End If

            Next

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Clears the form and enables Save for entering a new attribute level.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ClearForm()
            txtAttbName.Focus()
            cmdSave.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Clears the attribute inputs, the banner and both trees; dsParentAttribute and the team, year
    ''' and month choices are kept.
    ''' </summary>
    Private Sub ClearForm()
        txtAttbName.Text = ""
        lblInformation.Visible = False
        cmbParent.Text = ""
        cmbParent.SelectedIndex = -1
        tvwHierarchy.Nodes.Clear()
        tvwAttributes.Nodes.Clear()

    End Sub
    ''' <summary>
    ''' Full reset: clears the form and the team, year and month selections, and disables Save.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ClearForm()
            cmbLOB.SelectedIndex = -1
            cmbYear.SelectedIndex = -1
            cmbMonth.SelectedIndex = -1
            cmdSave.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' A new month drops both trees and reloads dsParentAttribute and the parent list for that
    ''' period. The ValueMember test skips this while cmbMonth is being bound.
    ''' </summary>
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged
        Dim objWsHierarchy As New BusServices.WsHierarchy.WsHierarchy
        tvwHierarchy.Nodes.Clear()
        tvwAttributes.Nodes.Clear()

        If cmbMonth.ValueMember <> "" Then
            dsParentAttribute = objWsHierarchy.cmdView_Click(gStrCompCode, cmbLOB.SelectedValue, cmbYear.SelectedValue, cmbMonth.SelectedValue, strType)

            If dsParentAttribute.Tables("Attributes").Rows.Count > 0 Then
                cmbParent.DataSource = dsParentAttribute.Tables("Attributes")
                cmbParent.DisplayMember = "MKTH_ATTB_NAME"
                cmbParent.ValueMember = "MKTH_ATTB_ID"
                cmbParent.SelectedIndex = -1
            End If

        End If


    End Sub


    ''' <summary>
    ''' The Clear button only empties the form; the selections stay, so View reloads the same
    ''' period.
    ''' </summary>
    Private Sub cmdCancel_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ClearForm()

    End Sub

    ''' <summary>
    ''' Both modes ask for confirmation first. Employee mode removes the selected employee's row and
    ''' node; attribute mode removes only the tree node and leaves the data unchanged.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            Dim drTemp() As DataRow
            If strType = "EMP" Then
                If MsgBox("Current Employee will be Deleted,Wish to continue", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    ' The id is cut from the tag as elsewhere. The lookup by "attributes" finds
                    ' "Attributes" because DataTable names match case-insensitively when only one
                    ' table fits.
                    drTemp = dsParentAttribute.Tables("attributes").Select("MKTH_ANAL_ID='" & Mid(tvwHierarchy.SelectedNode.Tag, tvwHierarchy.SelectedNode.Tag.IndexOf("/") + 2, Val(tvwHierarchy.SelectedNode.Tag.IndexOf("-")) - Val(tvwHierarchy.SelectedNode.Tag.IndexOf("/") + 1)) & "'")
                    ' Only the first matching row is removed; the node's descendants leave the
                    ' tree with it, but their rows stay in the table. If no row matches, the error
                    ' is shown before the node is touched.
                    dsParentAttribute.Tables("attributes").Rows.Remove(drTemp(0))
                    tvwHierarchy.SelectedNode.Remove()
                    ' Rows.Remove drops the row outright, so after AcceptChanges the set sent on
                    ' save has no pending change for it.
                    dsParentAttribute.AcceptChanges()
                Else
                    Exit Sub
                End If
            Else
                If MsgBox("Current Level will be Deleted,Wish to continue", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    tvwAttributes.SelectedNode.Remove()
                Else
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub


    ''' <summary>
    ''' A new team makes the shown tree stale, so both trees are cleared; data is reloaded only by
    ''' View or by a year or month change.
    ''' </summary>
    Private Sub cmbLOB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLOB.SelectedIndexChanged
        tvwHierarchy.Nodes.Clear()
        tvwAttributes.Nodes.Clear()
    End Sub


End Class
