Imports Microsoft.VisualBasic
Imports System.Data
Imports System.IO


''' <summary>
''' Drives a report-selection screen. On load it works out the install folder, builds the report
''' tree from header rows returned by bsQueryParameter, and caches those rows in
''' Data\ReportHeaderDetails.xml; nearly every later handler re-reads that file and filters it by
''' sQueryID, which is set when a tree node is double-clicked or Enter is pressed on it. Picking a
''' report selects the login company, which reloads the team and location combos into LOBDS, and
''' cmdGo_Click fills the two check lists from the report's list queries. cmdOk_Click substitutes
''' the chosen values into the report's SQL, optionally runs its stored procedure first, then shows
''' FrmQueryBuilder as an MDI child and hides its own panels until the form regains focus.
''' </summary>
Public Class frmQueryParameter
    ''' <summary>
    ''' Form-wide loop counter shared by many methods here, so its value after any call is whatever
    ''' the last loop left.
    ''' </summary>
    Dim IntRows As Integer
    ''' <summary>
    ''' query_id of the report picked in the tree, taken from the node Tag; every read of the XML
    ''' cache filters on it.
    ''' </summary>
    Dim sQueryID As String
    Dim blnIndex As Boolean
    Dim ibound As Integer
    ''' <summary>
    ''' Copied onto the viewer form in cmdOk_Click; nothing in this class assigns it.
    ''' </summary>
    Public iPageWidth As Integer
    Dim Flag As Boolean
    ''' <summary>
    ''' Install folder with a trailing backslash, set in the Load handler; the XML cache and
    ''' DosPrint.txt live under it.
    ''' </summary>
    Dim gstrDefaultFilePath As String
    ''' <summary>
    ''' Team rows for the current company, reloaded whenever the company changes and then trimmed or
    ''' extended with an "All Team" row by tvwMenu_DoubleClick.
    ''' </summary>
    Dim LOBDS As New DataSet
    ''' <summary>
    ''' Receives the MsgBox result when the team list is empty; it is not read anywhere in this
    ''' class.
    ''' </summary>
    Dim StrRights As String

    ''' <summary>
    ''' Sets up files and folders before any data loads, because FillTreeView writes its cache into
    ''' the Data folder created here.
    ''' </summary>
    Private Sub frmQueryParameter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim exePath As String
        Dim pos As Integer
        Dim gstrDefaultFilePathExact As String
        Dim bln As Boolean
        Dim dirPath As String

        Me.Cursor = Cursors.AppStarting

        '---------- get the path where the Software is installed -------------------
        exePath = Application.ExecutablePath
        ' Case-insensitive search for a whole "\bin\" folder in the full executable path; the
        ' first match decides the base folder.
        pos = InStr(exePath, "\bin\", CompareMethod.Text)
        ' No "bin" in the path: the startup folder is used instead, with a backslash appended so
        ' the file names below join directly.
        If pos = 0 Then
            gstrDefaultFilePathExact = Application.StartupPath & "\"
        Else
            ' Keeps everything before "bin\", e.g. C:\App\bin\Debug\x.exe gives C:\App\ including
            ' the trailing backslash.
            gstrDefaultFilePathExact = Mid(exePath, 1, pos)
        End If
        gstrDefaultFilePath = gstrDefaultFilePathExact
        '---------- get the path where the Software is installed -------------------

        dirPath = gstrDefaultFilePathExact & "Data"

        ' CreateDirectory is only reached when the folder is missing, so a first run on a new
        ' machine still gets a place for the XML cache.
        If Not System.IO.Directory.Exists(dirPath) Then
            System.IO.Directory.CreateDirectory(dirPath)
        End If

        'these file has been Create for the Print Configuration
        bln = System.IO.File.Exists(gstrDefaultFilePath & "DosPrint.txt")
        ' File.Create returns an open stream; Close releases the handle at once, leaving an empty
        ' file behind.
        If Not bln Then System.IO.File.Create(gstrDefaultFilePath & "DosPrint.txt").Close()


        ' Combos load before the tree, so icmbQuery already holds the report list when the first
        ' node is picked.
        FillCombo()
        FillTreeView()
        ConnectStatus()
        CmdView.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ConnectStatus()
        Dim Objbs As New BusServices.bsQueryParameter
        Me.Text = Objbs.ConnectStatus
        Objbs = Nothing
    End Sub

    ''' <summary>
    ''' Builds a root "Reports" node with up to five levels below it: rows at each level are those
    ''' whose group_by equals the query_id of the parent row, ordered by Order_By. Example: a top
    ''' group 10 lists rows with group_by 10; a row there with query_id 15 gets the rows with
    ''' group_by 15 as children.
    ''' </summary>
    Private Sub FillTreeView()
        'Purpose:Populates the Treeview for selecting Queries
        Try
            Dim LVlDs As New DataSet
            Dim dsReport As New DataSet
            Dim objdatabus As New BusServices.bsQueryParameter
            ' LVlDs.Tables(0) is read afterwards as the list of top-level group_by values, so this
            ' call must populate it as well as return the report rows.
            dsReport = objdatabus.OpenReportData(LVlDs, gStrLocCode)
            ' The schema is written with the data so later ReadXml calls get typed columns back;
            ' this file is the cache every other handler reads and the Closed handler deletes.
            dsReport.WriteXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml", XmlWriteMode.WriteSchema)

            Dim dsL1 As New DataSet
            Dim dsL2 As New DataSet
            Dim dsL3 As New DataSet
            Dim dsL4 As New DataSet
            Dim dsL5 As New DataSet
            ' Each level gets its own copy because each keeps its own RowFilter; re-filtering one
            ' shared view inside the nested loops would change the rows an outer loop is still
            ' indexing.
            dsL1 = dsReport.Copy
            dsL2 = dsReport.Copy
            dsL3 = dsReport.Copy
            dsL4 = dsReport.Copy
            dsL5 = dsReport.Copy

            Dim mainnode As New TreeNode

            mainnode.Text = "Reports"
            ' Tags of child nodes hold query_id values, which tvwMenu_DoubleClick copies into
            ' sQueryID.
            mainnode.Tag = 1
            mainnode.SelectedImageIndex = 0

            mainnode.Expand()
            tvwMenu.Nodes.Add(mainnode)

            ' The filter is built by string concatenation with no quotes, so group_by values are
            ' compared as numbers.
            For IntRows = 0 To LVlDs.Tables(0).Rows.Count - 1

                'L1
                dsL1.Tables(0).DefaultView.RowFilter = "group_by =" & LVlDs.Tables(0).Rows(IntRows)("group_by") & ""
                dsL1.Tables(0).DefaultView.Sort = "Order_By asc"
                Dim mainnodeL1 As TreeNode
                For I = 0 To dsL1.Tables(0).DefaultView.Count - 1
                    mainnodeL1 = New TreeNode
                    mainnodeL1.Text = dsL1.Tables(0).DefaultView(I)("Title")
                    mainnodeL1.SelectedImageIndex = 0
                    mainnodeL1.Tag = dsL1.Tables(0).DefaultView(I)("query_id")
                    mainnode.Nodes.Add(mainnodeL1)

                    'L2
                    dsL2.Tables(0).DefaultView.RowFilter = "group_by =" & dsL1.Tables(0).DefaultView(I)("query_id") & ""
                    dsL2.Tables(0).DefaultView.Sort = "Order_By asc"
                    Dim mainnodeL2 As TreeNode
                    For J = 0 To dsL2.Tables(0).DefaultView.Count - 1
                        mainnodeL2 = New TreeNode
                        mainnodeL2.Text = dsL2.Tables(0).DefaultView(J)("Title")
                        mainnodeL2.Tag = dsL2.Tables(0).DefaultView(J)("query_id")
                        mainnodeL2.SelectedImageIndex = 0
                        mainnodeL1.Nodes.Add(mainnodeL2)

                        'L3
                        dsL3.Tables(0).DefaultView.RowFilter = "group_by =" & dsL2.Tables(0).DefaultView(J)("query_id") & ""
                        dsL3.Tables(0).DefaultView.Sort = "Order_By asc"
                        Dim mainnodeL3 As TreeNode
                        For K = 0 To dsL3.Tables(0).DefaultView.Count - 1
                            mainnodeL3 = New TreeNode
                            mainnodeL3.Text = dsL3.Tables(0).DefaultView(K)("Title")
                            mainnodeL3.Tag = dsL3.Tables(0).DefaultView(K)("query_id")
                            mainnodeL3.SelectedImageIndex = 0
                            mainnodeL2.Nodes.Add(mainnodeL3)

                            'L4
                            dsL4.Tables(0).DefaultView.RowFilter = "group_by =" & dsL3.Tables(0).DefaultView(K)("query_id") & ""
                            dsL4.Tables(0).DefaultView.Sort = "Order_By asc"
                            Dim mainnodeL4 As TreeNode
                            For L = 0 To dsL4.Tables(0).DefaultView.Count - 1
                                mainnodeL4 = New TreeNode
                                mainnodeL4.Text = dsL4.Tables(0).DefaultView(L)("Title")
                                mainnodeL4.Tag = dsL4.Tables(0).DefaultView(L)("query_id")
                                mainnodeL4.SelectedImageIndex = 0
                                mainnodeL3.Nodes.Add(mainnodeL4)

                                'L5
                                dsL5.Tables(0).DefaultView.RowFilter = "group_by =" & dsL4.Tables(0).DefaultView(L)("query_id") & ""
                                dsL5.Tables(0).DefaultView.Sort = "Order_By asc"
                                Dim mainnodeL5 As TreeNode
                                For M = 0 To dsL5.Tables(0).DefaultView.Count - 1
                                    mainnodeL5 = New TreeNode
                                    mainnodeL5.Text = dsL5.Tables(0).DefaultView(M)("Title")
                                    mainnodeL5.Tag = dsL5.Tables(0).DefaultView(M)("query_id")
                                    mainnodeL5.SelectedImageIndex = 0
                                    mainnodeL4.Nodes.Add(mainnodeL5)
                                Next

                            Next
                        Next
                    Next
                Next
            Next
            ' Only the root is expanded; deeper levels stay collapsed until the user opens them.
            tvwMenu.Nodes(0).Expand()
            objdatabus = Nothing
            LVlDs = Nothing
            dsReport = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub FillCombo()
        Try
            'Purpose: For Loading Data in the comboboxes 
            Dim Objbs As New BusServices.bsQueryParameter
            Dim Ds As New DataSet
            Dim Utility As New Utilities.Utilities
            Ds = Objbs.GetQuery()
            ' Column order sets col1 to col4 on the combo items; col4 holds Criteria, which
            ' ControlEnableDesable reads to decide how the date pickers behave.
            Utility.Fill_IBISCombo(icmbQuery, Ds, New String() {"Title", "Query_ID", "Query", "Criteria"})
            Ds = Objbs.GetCompanyInfo()
            ' col1 carries COM_ID, which the company handler passes to the location and team
            ' lookups, and col2 carries the name shown in the report heading.
            Utility.Fill_IBISCombo(icmbCompany, Ds, New String() {"COM_ID", "COM_NAME", "", ""})
            Utility = Nothing
            Objbs = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Also fires when tvwMenu_DoubleClick sets the index, so picking a report always reloads
    ''' locations and teams for the chosen company.
    ''' </summary>
    Private Sub icmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbCompany.SelectedIndexChanged
        Try
            'Purpose:To fill the particular location and sales organisation for a comp.
            Me.Cursor = Cursors.AppStarting
            Dim Objloc As New DataSet
            Dim Objbs As New BusServices.bsQueryParameter
            If Not IsNothing(icmbCompany.SelectedItem) Then
                ' Location columns put loc_ID in col2, the value ReplaceString substitutes for
                ' @LOC_ID.
                Objloc = Objbs.GetLocationInfo(icmbCompany.SelectedItem.col1, gStrLocCode, gStrLOBCode, gstrUserId)
                LOBDS = Objbs.GetLOBInfo(icmbCompany.SelectedItem.col1, gStrLocCode, gstrUserId, gStrLOBCode)
                Dim Utility As New Utilities.Utilities
                Utility.Fill_IBISCombo(icmbLoc, Objloc, New String() {"loc_name", "loc_ID", "com_id", "loc_state"})
                Utility.Fill_IBISCombo(icmbLob, LOBDS, New String() {"Lob_name", "Lob_ID", "", ""})
                ' If either list comes back empty, both combos are cleared, so ValidateForm then
                ' stops cmdOk_Click until a team and a location exist.
                If LOBDS.Tables("Mytable").Rows.Count = 0 Or Objloc.Tables("Mytable").Rows.Count = 0 Then
                    icmbLoc.SelectedIndex = -1
                    icmbLob.SelectedIndex = -1
                Else
                    icmbLoc.SelectedIndex = 0
                    icmbLob.SelectedIndex = 0
                End If
                Utility = Nothing
                Objbs = Nothing
            End If
            Objloc = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Closes the Form
        Me.Close()
    End Sub

    Private Sub frmQueryParameter_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Removes the cache at close, so the next load always writes a fresh copy.
        System.IO.File.Delete(gstrDefaultFilePath & "\Data\ReportHeaderDetails.xml")
    End Sub

    ''' <summary>
    ''' Runs on double-click and on Enter: records the report, selects the login company (reloading
    ''' teams and locations), refreshes the lists, then reshapes the team list by the report's
    ''' IsAcrossLob flag.
    ''' </summary>
    Private Sub tvwMenu_DoubleClick(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles tvwMenu.DoubleClick
        Try
            'Purpose- To fill the combo if query is selected from the treeview.
            Dim Obj As New Utilities.Utilities
            Me.Cursor = Cursors.AppStarting
            Dim sQuery, sCompanyName, sTitle As String
            Dim bln As Boolean
            ' Image 1 marks a node that has been opened; nodes otherwise use image 0.
            tvwMenu.SelectedNode.SelectedImageIndex = 1
            icmbQuery.Text = tvwMenu.SelectedNode.Text
            sQueryID = tvwMenu.SelectedNode.Tag
            ' FindString looks for gStrCompCode in the company combo; if it is found, the index is
            ' moved to that entry below.
            icmbCompany.SelectedIndex = 0
            Dim strSearchString As String
            strSearchString = gStrCompCode
            Dim intIndex As Integer = -1
            intIndex = icmbCompany.FindString(strSearchString)
            If intIndex >= 0 Then
                ' Clearing the selection first forces a real index change, so the company handler
                ' runs and reloads LOBDS even when the match is the entry already selected.
                icmbCompany.SelectedItem = Nothing
                icmbCompany.SelectedIndex = intIndex
                icmbCompany.Text = icmbCompany.SelectedItem.col2
            End If

            ' Enables the panels and sets the date pickers before cmdGo_Click reads LOBDS and
            ' fills the lists.
            ControlEnableDesable(True)
            cmdGo_Click()


            'to filter CALDEMEX report
            For J = LOBDS.Tables("Mytable").Columns.Count - 1 To 0 Step -1
                ' Runs from the last column down, so removing a column does not shift the columns
                ' not yet visited; only LOB_NAME and LOB_ID survive.
                If LOBDS.Tables(0).Columns(J).ColumnName <> "LOB_NAME" And LOBDS.Tables(0).Columns(J).ColumnName <> "LOB_ID" Then
                    LOBDS.Tables(0).Columns.Remove(LOBDS.Tables(0).Columns(J).ColumnName)
                End If
            Next


            'to filter CALDEMEX report
            For J = LOBDS.Tables("Mytable").Rows.Count - 1 To 0 Step -1
                ' Drops any "%" row a previous report added, so the "All Team" row below is never
                ' duplicated.
                If LOBDS.Tables(0).Rows(J).Item("LOB_ID") = "%" Then
                    LOBDS.Tables(0).Rows.RemoveAt(J)
                End If

            Next


            Dim lstDsDet As New DataSet
            ' The cache is re-read and filtered to the picked report; if the report is not there,
            ' the method leaves without reshaping the team list.
            lstDsDet.ReadXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml")

            If lstDsDet.Tables(0).Rows.Count = 0 Then Exit Sub
            lstDsDet.Tables(0).DefaultView.RowFilter = "query_id=" & sQueryID & ""
            If lstDsDet.Tables(0).DefaultView.Count = 0 Then Exit Sub

            ' A null flag leaves the team combo as the company handler filled it; "A" or "Y" adds
            ' "All Team", and any other value refills the combo with the plain team rows.
            If (Not IsDBNull(lstDsDet.Tables(0).DefaultView(0)("IsAcrossLob"))) Then
                If (lstDsDet.Tables(0).DefaultView(0)("IsAcrossLob") = "A" Or lstDsDet.Tables(0).DefaultView(0)("IsAcrossLob") = "Y") Then


                    ' The "All Team" row is only added when at least one real team exists, so an
                    ' empty list stays empty and is caught below.
                    If LOBDS.Tables("Mytable").Rows.Count > 0 Then
                        Dim NewRow As DataRow
                        NewRow = LOBDS.Tables("Mytable").NewRow
                        NewRow.Item("LOB_ID") = "%"
                        NewRow.Item("LOB_NAME") = "All Team"
                        ' Inserted at position 0, so the SelectedIndex = 0 below makes "All Team"
                        ' the default and @LOB_ID becomes "%".
                        LOBDS.Tables("Mytable").Rows.InsertAt(NewRow, 0)


                        Obj.Fill_IBISCombo(icmbLob, LOBDS, New String() {"Lob_name", "Lob_ID", "", ""})
                    End If

                Else
                    Obj.Fill_IBISCombo(icmbLob, LOBDS, New String() {"Lob_name", "Lob_ID", "", ""})

                End If
            End If


            ' With no team rows the user gets a message and the method returns before the cursor
            ' is reset.
            If LOBDS.Tables("Mytable").Rows.Count = 0 Then
                icmbLob.SelectedIndex = -1
                StrRights = MsgBox("No rights Defined for this Division", MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                icmbLob.SelectedIndex = 0
            End If


            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Fills placeholders in report SQL with the current selections. Both the placeholders and the
    ''' returned text are upper-case, because the text is upper-cased before every Replace.
    ''' </summary>
    Private Function ReplaceString(ByVal sStr As String, ByVal sFilter1 As String, ByVal sFilter2 As String) As String
        'Purpose:To replace the variables ,which will be in the query, with the appropriate values.
        Dim Obj As Utilities.Utilities
        If Not sStr = "" Then
            Obj = New Utilities.Utilities
            ' QuoteLiteral wraps each value in single quotes and doubles any quote inside it, so a
            ' value such as O'Brien becomes 'O''Brien'.
            sStr = Replace(UCase(sStr), "@COM_ID", QuoteLiteral(gStrCompCode))
            sStr = Replace(UCase(sStr), "@UID", QuoteLiteral(gstrUserId))
            sStr = Replace(UCase(sStr), "@LOC_ID", QuoteLiteral(Me.icmbLoc.SelectedItem.col2))
            sStr = Replace(UCase(sStr), "@LOB_ID", QuoteLiteral(Me.icmbLob.SelectedItem.col2))
            ' The date is inserted exactly as DateInDBFormat returns it, with no quotes added
            ' here; ReplaceStr below adds them.
            sStr = Replace(UCase(sStr), "@FROMDATE", "" & Obj.DateInDBFormat(Format(Me.DtpFromDate.Value, "dd/MM/yyyy")) & "")
            sStr = Replace(UCase(sStr), "@TODATE", "" & Obj.DateInDBFormat(Format(Me.DtpToDate.Value, "dd/MM/yyyy")) & "")
            ' An empty filter leaves @CRITERIA1 untouched, which is how cmdGo_Click and
            ' CmdView_Click run list queries without criteria.
            If Not sFilter1 = "" Then
                ' "''" becomes empty and then '%' in the IIf below, e.g. the "''" cmdOk_Click
                ' passes for the second list turns @CRITERIA2 into '%'.
                If Trim(sFilter1) = "''" Then
                    sFilter1 = ""
                End If
                ' A bare "IN" with nothing after it becomes LIKE ('%'), which matches every row.
                If Trim(sFilter1) = "IN" Then
                    sFilter1 = "LIKE ('%')"
                End If
                ' Otherwise the text is dropped in as given, e.g. " IN (...)" built by
                ' MakeListCriteria or "Like '%'".
                sStr = Replace(UCase(sStr), "@CRITERIA1", System.Convert.ToString(IIf(Trim(sFilter1) = "", "'%'", sFilter1)))
            End If
            If Not sFilter2 = "" Then
                If Trim(sFilter2) = "''" Then
                    sFilter2 = ""
                End If
                If Trim(sFilter2) = "IN" Then
                    sFilter2 = "LIKE ('%')"
                End If
                sStr = Replace(UCase(sStr), "@CRITERIA2", System.Convert.ToString(IIf(Trim(sFilter2) = "", "'%'", sFilter2)))
            End If
            Obj = Nothing
        End If
        Return sStr

    End Function

    ''' <summary>
    ''' Same substitution as ReplaceString, but location and team come from the global codes rather
    ''' than the combos, dates are wrapped in quotes, and filters get no "''" or "IN" handling.
    ''' </summary>
    Private Function ReplaceStr(ByVal sStr As String, ByVal sFilter1 As String, ByVal sFilter2 As String) As String
        'Purpose:To replace the variables ,which will be in the query, with the appropriate values.
        Dim Obj As Utilities.Utilities
        If Not sStr = "" Then
            Obj = New Utilities.Utilities
            sStr = Replace(UCase(sStr), "@COM_ID", QuoteLiteral(gStrCompCode))
            sStr = Replace(UCase(sStr), "@UID", QuoteLiteral(gstrUserId))
            sStr = Replace(UCase(sStr), "@LOC_ID", QuoteLiteral(gStrLocCode))
            sStr = Replace(UCase(sStr), "@LOB_ID", QuoteLiteral(gStrLOBCode))
            sStr = Replace(UCase(sStr), "@FROMDATE", "'" & Obj.DateInDBFormat(Format(Me.DtpFromDate.Value, "dd/MM/yyyy")) & "'")
            sStr = Replace(UCase(sStr), "@TODATE", "'" & Obj.DateInDBFormat(Format(Me.DtpToDate.Value, "dd/MM/yyyy")) & "'")
            If Not sFilter1 = "" Then
                sStr = Replace(UCase(sStr), "@CRITERIA1", System.Convert.ToString(IIf(Trim(sFilter1) = "", "'%'", sFilter1)))
            End If
            If Not sFilter2 = "" Then
                sStr = Replace(UCase(sStr), "@CRITERIA2", System.Convert.ToString(IIf(Trim(sFilter2) = "", "'%'", sFilter2)))
            End If
            Obj = Nothing
        End If
        Return sStr

    End Function


    ''' <summary>
    ''' Dataset column 1 becomes the item text, column 2 the second column, and column 0 a third
    ''' subitem in a zero-width column; GetCheckedDetails reads that third subitem as the key.
    ''' </summary>
    Private Sub PopulateListView(ByVal DsCriteria As DataSet, ByVal lstCriteria As ListView)
        Dim lvitem As ListViewItem
        Try 'Purpose- To Populate The Listview.

            lstCriteria.FullRowSelect = True
            lstCriteria.GridLines = True
            lstCriteria.HideSelection = False
            lstCriteria.HoverSelection = True
            lstCriteria.CheckBoxes = True
            lstCriteria.View = View.Details

            ' Old items are cleared so a refill never appends to the previous report's list.
            If lstCriteria.Items.Count > 0 Then lstCriteria.Items.Clear()

            ' Headers take the dataset's column names, so the list query decides the titles the
            ' user sees.
            lstCriteria.Columns(0).Text = DsCriteria.Tables(0).Columns(1).ColumnName
            lstCriteria.Columns(1).Text = DsCriteria.Tables(0).Columns(2).ColumnName

            For IntRows = 0 To DsCriteria.Tables(0).Rows.Count - 1
                ' A null in column 1 becomes an empty string; columns 2 and 0 are added as they
                ' come.
                lvitem = New ListViewItem(CStr(IIf(IsDBNull(DsCriteria.Tables(0).Rows(IntRows).Item(1)), "", DsCriteria.Tables(0).Rows(IntRows).Item(1))))

                lvitem.SubItems.Add(DsCriteria.Tables(0).Rows(IntRows).Item(2))
                lvitem.SubItems.Add(DsCriteria.Tables(0).Rows(IntRows).Item(0))
                lstCriteria.Items.Add(lvitem)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a team and a location are selected and, if both date pickers are
    ''' enabled, the From date is not after the To date; focus goes to the field at fault.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Try
            ValidateForm = False
            If Me.icmbLob.SelectedItem Is Nothing Then
                MsgBox("Please Select Sales Organisation", MsgBoxStyle.Information)
                Me.icmbLob.Focus()
                Exit Function
            End If
            If Me.icmbLoc.SelectedItem Is Nothing Then
                MsgBox("Please Select Location", MsgBoxStyle.Information)
                Me.icmbLoc.Focus()
                Exit Function
            End If
            If Me.DtpFromDate.Enabled = True And Me.DtpToDate.Enabled = True Then
                ' DateDiff counts whole days from From to To, so equal dates give 0 and pass,
                ' while From one day after To gives -1 and fails.
                If DateDiff("d", DtpFromDate.Value, DtpToDate.Value) < 0 Then
                    MsgBox("From Date cannot be Greater than To Date", MsgBoxStyle.Information)
                    Me.DtpToDate.Focus()
                    Exit Function
                End If
            End If
            ValidateForm = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Function

    ''' <summary>
    ''' Comma-prefixed list of checked item texts built in cmdOk_Click, first for list 1 and then
    ''' for list 2.
    ''' </summary>
    Dim strCheckedList As String

    ''' <summary>
    ''' Caps the checked-item text at 6000 characters, but only for query ids 32, 36 and 37; any
    ''' other report always passes.
    ''' </summary>
    Private Function ValidateStringLenCriteria1(ByVal StrParam1 As String) As Boolean
        If sQueryID = 32 Or sQueryID = 36 Or sQueryID = 37 Then
            If Len(StrParam1) > 6000 Then
                MsgBox("Unselect some item in Criteria 1 to proceed ?", MsgBoxStyle.Information)
                ValidateStringLenCriteria1 = False
                StrParam1 = ""
                Exit Function
            End If
        End If
        ValidateStringLenCriteria1 = True
    End Function

    ''' <summary>
    ''' Same 6000-character cap for the second list and the same three query ids.
    ''' </summary>
    Private Function ValidateStringLenCriteria2(ByVal StrParam2 As String) As Boolean
        If sQueryID = 32 Or sQueryID = 36 Or sQueryID = 37 Then
            If Len(StrParam2) > 6000 Then
                MsgBox("Unselect some item in Criteria 2 to proceed ?", MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True when list 1 is empty or has at least one checked item; with nothing checked it
    ''' shows a message and returns False.
    ''' </summary>
    Private Function ValidateListCriteria() As Boolean
        'Purpose-Validates that there should be atleast one value selected in
        'the list criteria.
        Dim intCnt As Integer = 0
        If lstCriteria1.Items.Count > 0 Then
            For IntRows = 0 To lstCriteria1.Items.Count - 1
                If lstCriteria1.Items(IntRows).Checked = True Then
                    intCnt = intCnt + 1
                    ' Only presence matters, so the scan stops at the first checked item.
                    Exit For
                End If
            Next
            If intCnt = 0 Then
                MsgBox("Please select at least one " & lstCriteria1.Columns(2).Text, MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        If lstCriteria2.Items.Count > 0 Then
            intCnt = 0
            For IntRows = 0 To lstCriteria2.Items.Count - 1
                If lstCriteria2.Items(IntRows).Checked = True Then
                    intCnt = intCnt + 1
                    Exit For
                End If
            Next
            If intCnt = 0 Then
                MsgBox("Please select at least one " & lstCriteria2.Columns(2).Text, MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        Return True

    End Function

    Private Function MakeListCriteria(ByVal lstCriteria As Object, _
    ByVal Opt As Object, _
    ByVal sForQuery As String) As String
        'Purpose-To make the string containing data value for the list criteria coming from List control
        Dim Obj As New Utilities.Utilities
        ' A checked Select All option returns "Like '%'", which matches everything without listing
        ' each item.
        If Opt.Checked = True Then
            MakeListCriteria = "Like '%'"
        Else
            If Opt.Checked Then
                MakeListCriteria = "NOT Like '%'"
            Else
                ' Otherwise the fragment is " IN " followed by whatever Utilities.MakeCriteria
                ' builds from the list.
                MakeListCriteria = " IN " & Obj.MakeCriteria(lstCriteria)
            End If
        End If

    End Function

    ''' <summary>
    ''' Validates the inputs, gathers the checked items, optionally runs the report's stored
    ''' procedure, then builds the final query and opens the viewer inside this form.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Purpose- If Ok button is clicked then to show the report layout
        Try

            Dim Obj As New Utilities.Utilities
            Dim Objbs As New BusServices.bsQueryParameter
            Dim dsHeader As DataSet, intRow As Integer, blnIndex As Boolean, IntCnt As Integer, IntCntList2 As Integer, sQuery As String
            Dim sCrit2 As String, strDesc As String
            ' ValidateForm shows its own message, so a failed check just returns here.
            If ValidateForm() = False Then Exit Sub

            Me.Cursor = Cursors.AppStarting
            IntCnt = 0
            strCheckedList = ""
            dsHeader = New DataSet
            dsHeader.ReadXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml")

            ' Unlike the other cache reads, this filter quotes the id; DefaultView(0) below relies
            ' on the report being in the cache.
            dsHeader.Tables(0).DefaultView.RowFilter = "query_id ='" & sQueryID & "'"

            ' The first list is only required when the report defines a list query for it.
            If Not IsDBNull(dsHeader.Tables(0).DefaultView(0)("list_criteria1")) Then
                For intRow = 0 To lstCriteria1.Items.Count - 1
                    If lstCriteria1.Items(intRow).Checked = True Then
                        strCheckedList = strCheckedList & "," & lstCriteria1.Items(intRow).Text ' make the str having all the values in the list of checked item in Criteria1
                        IntCnt = IntCnt + 1
                    End If
                Next
                If strCheckedList = "" Then
                    MsgBox("Criteria Not Selected in the First List", MsgBoxStyle.Information, "Message")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            ' When every item is checked (or both counts are 0) the procedure gets '%' instead of
            ' a full list, e.g. 3 of 3 checked sends '%'.
            If IntCnt = lstCriteria1.Items.Count Then _
            sQuery = "'%'"


            ' Checked against the comma-joined texts, so long lists of long names reach the 6000
            ' limit sooner.
            If Not ValidateStringLenCriteria1(strCheckedList) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            If dsHeader.Tables(0).Rows.Count > 0 Then
                ' Dependent reports fill the second list through CmdView_Click, so its checks are
                ' only gathered here.
                If Not IsDBNull(dsHeader.Tables(0).DefaultView(0).Item("list_dependent")) AndAlso dsHeader.Tables(0).DefaultView(0).Item("list_dependent") = "Y" Then

                    Dim decRowIndex As Integer

                    intRow = 0
                    strCheckedList = ""
                    For intRow = 0 To lstCriteria2.Items.Count - 1
                        If lstCriteria2.Items(intRow).Checked = True Then
                            strCheckedList = strCheckedList & "," & lstCriteria2.Items(intRow).Text   ' making a,str having all the values in the list of checked item in 2nd list.
                            IntCntList2 = IntCntList2 + 1
                        End If
                    Next


                    ' "''" later turns into '%' in ReplaceString; the stored-procedure branch
                    ' below rebuilds it from the second list.
                    sCrit2 = "''"


                    If Not IsDBNull(dsHeader.Tables(0).DefaultView(0)("list_criteria1")) Then
                        If strCheckedList = "" Then
                            MsgBox("Criteria Not Selected in the Second List", MsgBoxStyle.Information, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    ' The same length cap, now applied to the second list's texts.
                    If Not ValidateStringLenCriteria2(strCheckedList) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Else
                    sCrit2 = "''"
                End If
            End If
            ' Everything after this runs only when ValidateListCriteria returns True.
            If ValidateListCriteria() = True Then
                Dim lstDsDet As New DataSet, strCriteria1 As String, strCriteria2 As String
                lstDsDet.ReadXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml")

                ' The cache is read again and filtered to the report; a missing row or a null
                ' Query leaves without showing anything.
                If lstDsDet.Tables(0).Rows.Count = 0 Then Exit Sub

                lstDsDet.Tables(0).DefaultView.RowFilter = "query_id=" & sQueryID & ""
                If lstDsDet.Tables(0).DefaultView.Count = 0 Then Me.Cursor = Cursors.Default : Exit Sub

                If IsDBNull(lstDsDet.Tables(0).DefaultView(0)("Query")) Then Me.Cursor = Cursors.Default : Exit Sub


                ' Created before the procedure runs, but only shown once the query text is ready.
                Dim Objfrm As New FrmQueryBuilder

                ' A non-null PROC_NAME means a preparatory procedure runs first; its text may hold
                ' the same placeholders as the report query.
                If Not IsDBNull(lstDsDet.Tables(0).DefaultView(0)("PROC_NAME")) Then
                    'Calling Stored Procedure
                    If sQuery <> "'%'" Then
                        ' The MakeCriteria output is wrapped as one string literal with its own
                        ' quotes doubled, so the whole list travels as a single argument.
                        sQuery = "'" & Replace(Obj.MakeCriteria(Me.lstCriteria1), "'", "''") & "'"
                    End If

                    If sCrit2 <> "'%'" Then
                        sCrit2 = "'" & Replace(Obj.MakeCriteria(Me.lstCriteria2), "'", "''") & "'"
                    End If

                    ' "Exec " is prefixed to the substituted procedure text and run before the
                    ' report query is built.
                    strCriteria1 = "Exec " & ReplaceString(lstDsDet.Tables(0).DefaultView(0)("PROC_NAME"), sQuery, sCrit2)
                    Objbs.Execute_StoredProcedure(strCriteria1)
                End If

                ' The report query uses list fragments rather than the procedure's quoted lists,
                ' so sQuery and sCrit2 are rebuilt here.
                sQuery = MakeListCriteria(Me.lstCriteria1, optSelectList1, "")
                sCrit2 = MakeListCriteria(Me.lstCriteria2, optSelectList2, "")


                ' The final SQL goes to the viewer, along with the titles, page size and comments
                ' taken from the same cache row.
                strCriteria1 = ReplaceString(lstDsDet.Tables(0).DefaultView(0)("Query"), sQuery, sCrit2)
                Objfrm.sQuery = strCriteria1
                Objfrm.QueryID = lstDsDet.Tables(0).DefaultView(0)("Query_ID")
                Objfrm.sReportTitle = lstDsDet.Tables(0).DefaultView(0)("Title")

                Objfrm.sReportName = Me.icmbQuery.Text

                Objfrm.sLob = Me.icmbLob.Text
                Objfrm.sLoc = Me.icmbLoc.Text

                ' Heading joins the company name with col2 of the chosen location, which is the
                ' loc_ID column.
                Objfrm.sCompanyName = Me.icmbCompany.SelectedItem.col2 & " - " & Me.icmbLoc.SelectedItem.col2

                Objfrm.sComment1 = IIf(IsDBNull(lstDsDet.Tables(0).DefaultView(0)("Comment1")), "", lstDsDet.Tables(0).DefaultView(0)("Comment1"))
                Objfrm.sComment2 = IIf(IsDBNull(lstDsDet.Tables(0).DefaultView(0)("Comment2")), "", lstDsDet.Tables(0).DefaultView(0)("Comment2"))

                Objfrm.Page_Width = lstDsDet.Tables(0).DefaultView(0)("Page_Width")
                Objfrm.Page_Length = lstDsDet.Tables(0).DefaultView(0)("Page_Length")

                ' Both pickers enabled means a date range; otherwise only the To date is shown as
                ' an as-on date.
                If Me.DtpFromDate.Enabled = True And Me.DtpToDate.Enabled = True Then
                    Dim strarr(12) As String
                    strarr(0) = "( From Date : "
                    strarr(1) = DtpFromDate.Value.Day
                    strarr(2) = "/"
                    strarr(3) = DtpFromDate.Value.Month
                    strarr(4) = "/"
                    strarr(5) = DtpFromDate.Value.Year
                    strarr(6) = " To Date : "
                    strarr(7) = DtpToDate.Value.Day
                    strarr(8) = "/"
                    strarr(9) = DtpToDate.Value.Month
                    strarr(10) = "/"
                    strarr(11) = DtpToDate.Value.Year
                    strarr(12) = ")"

                    ' Day, month and year are joined without zero padding, so day 5 shows as "5",
                    ' not "05".
                    strDesc = Join(strarr, "")
                Else
                    ' As-on reports show only the To date in the heading.
                    Dim strarr(6) As String
                    strarr(0) = "( AsOn Date : "
                    strarr(1) = DtpToDate.Value.Day
                    strarr(2) = "/"
                    strarr(3) = DtpToDate.Value.Month
                    strarr(4) = "/"
                    strarr(5) = DtpToDate.Value.Year
                    strarr(6) = ")"

                    strDesc = Join(strarr, "")
                End If
                Objfrm.iPageWidth = iPageWidth

                Objfrm.sComment = strDesc
                ' The form is an MDI container, so the viewer opens inside it as a child window.
                Objfrm.MdiParent = Me
                Objfrm.Show()
                Objfrm.BringToFront()

                ' Panels are hidden so the viewer has the whole client area; the GotFocus handler
                ' shows them again.
                Me.FraMain.Visible = False
                Me.GrpCompany.Visible = False
                Me.GrpReportTitle.Visible = False
                Me.fraSalesOrgLocation.Visible = False
                Me.fraListCriteria.Visible = False
                Me.fraLstOpt1.Visible = False
                Me.fraLstOpt2.Visible = False

                Me.GrpButtons.Visible = False
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Checks every item; each change raises ItemChecked, which rescans the list and keeps the
    ''' Select All option set.
    ''' </summary>
    Private Sub optSelectList1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectList1.Click
        Me.Cursor = Cursors.AppStarting
        'Purpose-Selects all the values in the list
        For intItem As Integer = 0 To Me.lstCriteria1.Items.Count - 1
            Me.lstCriteria1.Items(intItem).Checked = True
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same as for list 1, using the shared IntRows counter.
    ''' </summary>
    Private Sub optSelectList2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectList2.Click
        Me.Cursor = Cursors.AppStarting
        'Purpose-Selects all the values in the list
        IntRows = 0
        For IntRows = 0 To Me.lstCriteria2.Items.Count - 1
            Me.lstCriteria2.Items(IntRows).Checked = True
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unchecks every item in list 1; the first unchecked item makes ItemChecked clear the Select
    ''' All option.
    ''' </summary>
    Private Sub optDeSelectList1_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles optDeSelectList1.Click

        Me.Cursor = Cursors.AppStarting

        For IntRows = 0 To Me.lstCriteria1.Items.Count - 1
            Me.lstCriteria1.Items(IntRows).Checked = False
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub optDeSelectList2_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles optDeSelectList2.Click

        Me.Cursor = Cursors.AppStarting

        For IntRows = 0 To Me.lstCriteria2.Items.Count - 1
            Me.lstCriteria2.Items(IntRows).Checked = False
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enter on a node behaves like a double-click, so the keyboard can open a report too.
    ''' </summary>
    Private Sub tvwMenu_KeyDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvwMenu.KeyDown
        If e.KeyCode = Keys.Enter Then
            tvwMenu_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Sets the two options from Utilities.ListItemChecked called with True and then False on the
    ''' same list.
    ''' </summary>
    Private Sub Check_Option( _
    ByVal optSelect As Object, _
    ByVal OptSelect1 As Object, ByVal lstCriteria As Object)
        Dim Obj As New Utilities.Utilities
        optSelect.checked = Obj.ListItemChecked(lstCriteria, True)
        OptSelect1.checked = Obj.ListItemChecked(lstCriteria, False)
        Obj = Nothing
    End Sub

    ''' <summary>
    ''' Builds a comma list of the hidden keys (dataset column 0) of the checked items in list 1,
    ''' e.g. keys 7 and O'Neil give '7','O''Neil'.
    ''' </summary>
    Private Function GetCheckedDetails() As String
        Dim strTemp As String = ""

        For intItem As Integer = 0 To Me.lstCriteria1.Items.Count - 1
            If Me.lstCriteria1.Items(intItem).Checked = True Then
                strTemp = strTemp & "," & QuoteLiteral(Me.lstCriteria1.Items(intItem).SubItems(2).Text)
            End If

        Next intItem
        If strTemp <> "" Then
            ' Drops the leading comma left by the loop.
            strTemp = Mid$(strTemp, 2, Len(strTemp))
        End If

        Return strTemp

    End Function

    ''' <summary>
    ''' Quotes a value as a SQL string literal by doubling its single quotes, e.g. O'Brien gives
    ''' 'O''Brien'.
    ''' </summary>
    Private Function QuoteLiteral(ByVal value As Object) As String
        Return "'" & Replace(System.Convert.ToString(value), "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Resets both lists and refills them for sQueryID; runs after a report is picked, after the
    ''' query combo is clicked and after team or location is left.
    ''' </summary>
    Private Sub cmdGo_Click()
        'Purpose-To Fill the list box according to query selected from the treeview
        Try

            ' Ok is re-enabled first, undoing the disable in icmbQuery_Click.
            cmdOk.Enabled = True
            optSelectList1.Checked = False
            optSelectList2.Checked = False
            optDeSelectList1.Checked = True
            optDeSelectList2.Checked = True

            ' Lists are emptied before any early exit, so a report with no cache row or no teams
            ' shows empty lists.
            lstCriteria1.Items.Clear()
            lstCriteria2.Items.Clear()

            Dim lstDsDet As New DataSet
            ' Any filter a user had checked is lost here, because each call re-reads the cache and
            ' rebuilds the lists.
            lstDsDet.ReadXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml")

            If lstDsDet.Tables(0).Rows.Count = 0 Then Exit Sub

            lstDsDet.Tables(0).DefaultView.RowFilter = "query_id=" & sQueryID & ""
            If lstDsDet.Tables(0).DefaultView.Count = 0 Then Exit Sub


            ' A "Y" in List_Dependent shows the View button, which fills the second list from the
            ' first.
            If Not IsDBNull(lstDsDet.Tables(0).DefaultView(0)("List_Dependent")) Then
                If lstDsDet.Tables(0).DefaultView(0)("List_Dependent") = "Y" Then
                    CmdView.Visible = True
                Else
                    CmdView.Visible = False
                End If
            Else
                CmdView.Visible = False
            End If


            If Not IsDBNull(lstDsDet.Tables(0).DefaultView(0)("List_Criteria1")) Then
                ' With no team rows the list query is skipped and the method returns, leaving the
                ' second list untouched as well.
                If Me.LOBDS.Tables("Mytable").Rows.Count > 0 Then

                    ' Empty filters leave @CRITERIA1 and @CRITERIA2 in the list query; only the
                    ' company, user, location, team and date placeholders are filled.
                    Dim strSql As String = ReplaceString(lstDsDet.Tables(0).DefaultView(0)("List_Criteria1"), "", "")
                    ' The option buttons are only enabled when the list query returned rows.
                    fraLstOpt1.Enabled = Fill_ListCriteria(Me.lstCriteria1, strSql)
                Else
                    Exit Sub
                End If
            Else
                Me.lstCriteria1.Columns(0).Text = ""
                Me.lstCriteria1.Columns(1).Text = ""
                Me.lstCriteria1.Columns(2).Text = ""
            End If

            If Not IsDBNull(lstDsDet.Tables(0).DefaultView(0)("List_Criteria2")) Then
                ' Only independent second lists load here; dependent ones wait for CmdView_Click.
                If UCase(lstDsDet.Tables(0).DefaultView(0)("List_Dependent")) = "N" Then
                    Dim strSql As String = ReplaceString(lstDsDet.Tables(0).DefaultView(0)("List_Criteria2"), "", "")
                    fraLstOpt2.Enabled = Fill_ListCriteria(Me.lstCriteria2, strSql)
                Else
                    ' A dependent second list starts with blank headers and disabled options until
                    ' View is used.
                    Me.lstCriteria2.Columns(0).Text = ""
                    Me.lstCriteria2.Columns(1).Text = ""
                    Me.lstCriteria2.Columns(2).Text = ""
                    Me.fraLstOpt2.Enabled = False
                End If
            Else
                Me.lstCriteria2.Columns(0).Text = ""
                Me.lstCriteria2.Columns(1).Text = ""
                Me.lstCriteria2.Columns(2).Text = ""
                Me.fraLstOpt2.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Runs a list query and fills the given list view; returns True only when rows came back, and
    ''' False when the query returns none or throws.
    ''' </summary>
    Private Function Fill_ListCriteria(ByVal lstCriteria As Object, ByVal sQuery As String) As Boolean
        'The function is used to get data for any listview coming from
        'Different criterias

        Try
            Me.Cursor = Cursors.AppStarting
            Dim ds As New DataSet
            Dim Objbs As New BusServices.bsQueryParameter
            ' The query text is sent as built by ReplaceString or CmdView_Click.
            ds = Objbs.GetData_AsDataSet(sQuery)
            lstCriteria.items.Clear()
            ' Clearing happens before this test, so an empty result leaves the list blank.
            If ds.Tables(0).Rows.Count <> 0 Then
                PopulateListView(ds, lstCriteria)
                Fill_ListCriteria = True
            Else
                Fill_ListCriteria = False
            End If
            ds = Nothing
            Objbs = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Enables the parameter panels and sets the date pickers by col4 (Criteria) of the selected
    ''' query item; any col4 value other than the three handled here leaves the pickers as they
    ''' were.
    ''' </summary>
    Private Sub ControlEnableDesable(ByVal bVal As Boolean)
        Me.fraSalesOrgLocation.Enabled = bVal
        Me.fraListCriteria.Enabled = bVal
        If Not Me.icmbQuery.SelectedItem Is Nothing Then
            ' DATERANGE starts From at the login date and enables both pickers, so ValidateForm
            ' checks the range.
            If Me.icmbQuery.SelectedItem.col4 = "DATERANGE" Then
                DtpFromDate.Value = gStrLoginDate
                Me.DtpFromDate.Enabled = bVal
                Me.DtpToDate.Enabled = bVal
                lblToDate.Text = "To Date"
            ElseIf Me.icmbQuery.SelectedItem.col4 = "ASONDATE" Then
                ' ASONDATE pins From to the fixed text shown and disables it, so @FROMDATE gets
                ' that value and ValidateForm skips the range check.
                DtpFromDate.Text = "01/01/1800"
                Me.DtpFromDate.Enabled = Not bVal
                Me.DtpToDate.Enabled = bVal
                lblToDate.Text = "As On Date"
            ElseIf Me.icmbQuery.SelectedItem.col4 = "" Then
                ' An empty Criteria disables both pickers when bVal is True.
                Me.DtpFromDate.Enabled = Not bVal
                Me.DtpToDate.Enabled = Not bVal
            End If
        End If


    End Sub

    ''' <summary>
    ''' Choosing from the query combo rebuilds the lists; cmdGo_Click turns Ok back on as its first
    ''' step.
    ''' </summary>
    Private Sub icmbQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbQuery.Click

        cmdOk.Enabled = False
        If Not Me.icmbQuery.SelectedItem Is Nothing Then sQueryID = Me.icmbQuery.SelectedItem.col2
        ControlEnableDesable(True)
        cmdGo_Click()

    End Sub

    ''' <summary>
    ''' Shows the parameter panels again after cmdOk_Click hid them for the viewer.
    ''' </summary>
    Private Sub frmQueryParameter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.FraMain.Visible = True
        Me.GrpCompany.Visible = True
        Me.GrpReportTitle.Visible = True
        Me.fraSalesOrgLocation.Visible = True
        Me.fraListCriteria.Visible = True
        Me.fraLstOpt1.Visible = True
        Me.fraLstOpt2.Visible = True
        Me.GrpButtons.Visible = True
    End Sub


    ''' <summary>
    ''' Re-checks list 1 from scratch on every keystroke: all items are unchecked, then each item
    ''' whose second column starts with the trimmed text, ignoring case, is checked and scrolled
    ''' into view.
    ''' </summary>
    Private Sub TxtSearchLst1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchLst1.TextChanged
        If Me.lstCriteria1.Items.Count > 0 Then
            For IntRows = 0 To Me.lstCriteria1.Items.Count - 1
                Me.lstCriteria1.Items(IntRows).Checked = False
            Next
            For IntRows = 0 To Me.lstCriteria1.Items.Count - 1
                If TxtSearchLst1.Text <> "" Then
                    ' Compares only the first Len(search) characters, e.g. "ab" matches "ABC Ltd"
                    ' and "abacus" but not "Cab".
                    If UCase(Mid(Me.lstCriteria1.Items(IntRows).SubItems(1).Text, 1, Len(Trim(TxtSearchLst1.Text)))) = UCase(Trim(TxtSearchLst1.Text)) Then
                        Me.lstCriteria1.Items(IntRows).EnsureVisible()
                        Me.lstCriteria1.Items(IntRows).Checked = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same prefix search as for list 1, applied to list 2's second column.
    ''' </summary>
    Private Sub TxtSearchLst2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchLst2.TextChanged
        If Me.lstCriteria2.Items.Count > 0 Then
            For IntRows = 0 To Me.lstCriteria2.Items.Count - 1
                Me.lstCriteria2.Items(IntRows).Checked = False
            Next
            For IntRows = 0 To Me.lstCriteria2.Items.Count - 1
                If TxtSearchLst2.Text <> "" Then
                    If UCase(Mid(Me.lstCriteria2.Items(IntRows).SubItems(1).Text, 1, Len(Trim(TxtSearchLst2.Text)))) = UCase(Trim(TxtSearchLst2.Text)) Then
                        Me.lstCriteria2.Items(IntRows).EnsureVisible()
                        Me.lstCriteria2.Items(IntRows).Checked = True
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' For dependent reports, fills the second list from the keys checked in the first.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Try
            Dim strTemp As String, blnChecked As Boolean, Objds As DataSet, Objbs As BusServices.bsQueryParameter
            Dim sCriteria1 As String, sCriteria2 As String

            Me.Cursor = Cursors.AppStarting

            Objds = New DataSet
            'Get the Report Details from the Xml and parse with it
            Objds.ReadXml(gstrDefaultFilePath & "Data\ReportHeaderDetails.xml")

            'Is there any data to parse 
            If Objds.Tables(0).Rows.Count = 0 Then Exit Sub

            'Filters the row which shall be used for the Report
            Objds.Tables(0).DefaultView.RowFilter = "query_id=" & sQueryID & ""

            'Is there any correct data to read 
            If Objds.Tables(0).DefaultView.Count = 0 Then Exit Sub

            ' Reports that are not dependent do nothing here beyond reading the cache.
            If UCase(Objds.Tables(0).DefaultView(0)("List_Dependent")) = "Y" Then
                strTemp = GetCheckedDetails()
                If Not strTemp = "" Then
                    ' The checked keys go into @CRITERIA1 of the second list query, e.g. keys 7
                    ' and 9 give " in ('7','9')".
                    sCriteria1 = ReplaceString(Objds.Tables(0).DefaultView(0)("List_Criteria2"), " in (" & strTemp & ")", "")
                Else

                    MsgBox("Select Criteria From List1", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If


                Dim DsOpt2 As New DataSet
                Objbs = New BusServices.bsQueryParameter
                ' The list is cleared even if the query returns no rows, so old items never
                ' linger.
                DsOpt2 = Objbs.GetData_AsDataSet(sCriteria1)
                lstCriteria2.Items.Clear()
                If DsOpt2.Tables(0).Rows.Count <> 0 Then
                    PopulateListView(DsOpt2, Me.lstCriteria2)
                End If
                DsOpt2 = Nothing
                Objbs = Nothing
                ' The second list's options are enabled even when the query returned no rows.
                fraLstOpt2.Enabled = True
            End If
            Objds = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the team combo rebuilds the lists, because their queries use the selected team.
    ''' </summary>
    Private Sub icmbLob_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbLob.Validated
        cmdGo_Click()
    End Sub

    ''' <summary>
    ''' Leaving the location combo rebuilds the lists for the same reason.
    ''' </summary>
    Private Sub icmbLoc_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icmbLoc.Validated
        cmdGo_Click()
    End Sub

    ''' <summary>
    ''' Keeps the Select All option in step with the list: set only while every item is checked,
    ''' cleared at the first unchecked one; an empty list leaves it as it was.
    ''' </summary>
    Private Sub lstCriteria1_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstCriteria1.ItemChecked
        For intItem As Integer = 0 To Me.lstCriteria1.Items.Count - 1
            If Me.lstCriteria1.Items(intItem).Checked = False Then
                optSelectList1.Checked = False
                Exit Sub
            Else
                optSelectList1.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same sync for the second list and its Select All option.
    ''' </summary>
    Private Sub lstCriteria2_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstCriteria2.ItemChecked
        For intItem As Integer = 0 To Me.lstCriteria2.Items.Count - 1
            If Me.lstCriteria2.Items(intItem).Checked = False Then
                optSelectList2.Checked = False
                Exit Sub
            Else
                optSelectList2.Checked = True
            End If
        Next
    End Sub
End Class
