Imports Utilities
Imports BusServices
Partial Public Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take consecutive values starting at Status = 1, so Location is 2, rate1 is 12 and
    ''' key_column is 22.
    ''' </summary>
    Private Enum fgrBatchConst
        Status = 1
        Location
        state_id
        batch_id
        mfg_date
        exp_date
        MRP
        UED
        nrp
        trf
        MFG_NAME
        rate1
        rate2
        rate3
        rate4
        RATE5
        rate6
        rate7
        rate8
        rate9
        MFG_TYPE
        key_column
    End Enum

    ''' <summary>
    ''' Adds a "Location" table to the given DataSet and copies in one row per ticked location,
    ''' giving LOC_ID and LOC_NAME; the same DataSet is returned.
    ''' </summary>
    Public Function Addlocation(ByVal DsLoc As DataSet) As DataSet
        Dim intcount As Integer
        Try
            Dim DtLocation As DataTable
            Dim DrLocation As DataRow
            Dim intLocationCount As Integer
            Dim i As Integer
            DtLocation = New DataTable
            With DtLocation.Columns
                .Add("LOC_ID", Type.GetType("System.String"))
                .Add("LOC_NAME", Type.GetType("System.String"))
            End With
            DtLocation.TableName = "Location"
            ' Rows are created and added through Tables(0), so the DataSet passed in must hold no
            ' tables before this call.
            DsLoc.Tables.Add(DtLocation)
            intLocationCount = 0
            For i = 0 To lvwLocation.Items.Count - 1

                ' A row is made for every item, but only ticked items' rows are added; unticked
                ' rows are never attached to the table.
                DrLocation = DsLoc.Tables(0).NewRow
                If lvwLocation.Items(i).Checked = True Then
                    intLocationCount = intLocationCount + 1
                    intcount = intcount + 1
                    ' Both counters rise together on each ticked item, so after the third ticked
                    ' location the text reads "Location3 Of3".
                    txtInformation.Text = "Location" & intLocationCount & " Of" & intcount
                    DrLocation("LOC_ID") = lvwLocation.Items(i).SubItems(1).Text
                    DrLocation("LOC_NAME") = lvwLocation.Items(i).Text
                    DsLoc.Tables(0).Rows.Add(DrLocation)
                End If
            Next
            Return DsLoc
        Catch ex As Exception
            ' Any failure is rethrown with the form's type name and the failing method's name
            ' appended to the message.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Adds a "STATE" table with one STATE_ID column to the given DataSet and fills it with one row
    ''' per ticked state, following the same pattern as Addlocation.
    ''' </summary>
    Public Function AddState(ByVal DsState As DataSet) As DataSet
        Dim intcount As Integer
        Dim objbsBatchMaster As New BusServices.bsBatchMaster
        Dim DsStateLocation As New DataSet
        Dim DtState As DataTable
        Dim DrState As DataRow
        Dim i As Integer
        Dim intStateCount As Integer
        Dim intLocationCount As Integer
        Dim objbsbatchMaster1 As bsBatchMaster
        Try
            DtState = New DataTable
            With DtState.Columns
                .Add("STATE_ID", Type.GetType("System.String"))
            End With
            DtState.TableName = "STATE"
            ' As in Addlocation, Tables(0) must be this new table, so the DataSet passed in must
            ' start empty.
            DsState.Tables.Add(DtState)
            intStateCount = 0
            For i = 0 To lstState.Items.Count - 1
                DrState = DsState.Tables(0).NewRow
                If lstState.Items(i).Checked = True Then
                    intStateCount = intStateCount + 1
                    intcount = intcount + 1
                    ' With three ticked states, the text ends as "State3 Of3".
                    txtInformation.Text = "State" & intStateCount & " Of" & intcount
                    DrState("STATE_ID") = lstState.Items(i).SubItems(1).Text
                    DsState.Tables(0).Rows.Add(DrState)
                End If
            Next
            AddState = DsState
            objbsBatchMaster = Nothing
            DsStateLocation = Nothing
            objbsbatchMaster1 = Nothing
        Catch ex As Exception
            objbsBatchMaster = Nothing
            DsStateLocation = Nothing
            objbsbatchMaster1 = Nothing
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Once a product is chosen by name, reloads its selling locations, all ticked, and refills the
    ''' location picker.
    ''' </summary>
    Private Sub icmbprod_name_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles icmbprod_name.Validated

        Dim DsLoc As New DataSet
        Dim DsLocation As DataSet
        Dim newListItem As System.Windows.Forms.ListViewItem
        Dim objbsProductMapping As New BusServices.bsProductMapping
        Dim objbsBatchmaster As New BusServices.bsBatchMaster
        Dim objUtilities As New Utilities.Utilities
        Dim objbsBatchMaster1 As New BusServices.bsBatchMaster
        Dim arrColumns(2) As String
        Try
            ' Cuts the batch grid back to one row, discarding batch rows left from an earlier
            ' product.
            fgrBatch.Rows = 1
            If icmbprod_name.Text <> "" Then
                lvwLocation.Items.Clear()
                ' Locations are fetched for the current location code and the product key held in
                ' col2 of the selected item.
                DsLoc = objbsBatchmaster.ListLocations(gStrLocCode, icmbprod_name.SelectedItem.col2)
                ' A Nothing result is reported as a failed connection and the handler stops.
                If IsNothing(DsLoc) Then
                    MsgBox("Connection Failed.", MsgBoxStyle.Critical, "Message")
                    Exit Sub
                End If
                ' Table 1 holds the product's selling locations; each becomes a ticked list item.
                If DsLoc.Tables(1).Rows.Count > 0 Then
                    For intRowsCounter As Integer = 0 To DsLoc.Tables(1).Rows.Count - 1
                        newListItem = New System.Windows.Forms.ListViewItem(CStr(DsLoc.Tables(1).Rows(intRowsCounter).Item("LOC_NAME")))
                        newListItem.SubItems.Add(DsLoc.Tables(1).Rows(intRowsCounter).Item("LOC_ID"))
                        lvwLocation.Items.Add(newListItem)
                        newListItem.Checked = True
                    Next
                    ' Every location has just been ticked, so the toggle button is relabelled to
                    ' offer deselection.
                    Me.cmdLocations.Text = "Deselect All &Locations"
                    ' At any location code other than "HDOF", the picker shows the current
                    ' location's name.
                    If Not gStrLocCode = "HDOF" Then
                        Me.IbisLocation.Text = gstrLocationName
                    End If
                End If
                ' The "LocationPrice" table fills IbisLocation, with LOC_NAME shown and LOC_ID
                ' passed for the remaining two columns.
                If DsLoc.Tables("LocationPrice").Rows.Count > 0 Then
                    Dim objUtilitie As Utilities.Utilities
                    arrColumns(0) = "LOC_NAME"
                    arrColumns(1) = "LOC_ID"
                    arrColumns(2) = "LOC_ID"
                    objUtilitie = objUtilities
                    objUtilitie.Fill_IBISCombo(IbisLocation, DsLoc.Tables("LocationPrice"), arrColumns)
                    objUtilitie = Nothing
                End If
                ' Set again after the fill, so the current location's name still shows even when
                ' table 1 was empty.
                If Not gStrLocCode = "HDOF" Then
                    Me.IbisLocation.Text = gstrLocationName
                End If
            End If
        Catch ex As Exception
            ' Errors are shown to the user rather than rethrown, so a failed reload leaves the
            ' form open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        DsLoc = Nothing
        DsLocation = Nothing
        newListItem = Nothing
        objbsProductMapping = Nothing
        objbsBatchmaster = Nothing
        objUtilities = Nothing
        objbsBatchMaster1 = Nothing
    End Sub

    Private Sub txtmrp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmrp.TextChanged

    End Sub

    ''' <summary>
    ''' Each time the form becomes active, focus returns to the product name picker.
    ''' </summary>
    Private Sub FrmRateEdit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        icmbprod_name.Focus()
    End Sub

    ''' <summary>
    ''' Control-key characters arrive as codes 1 to 26: Ctrl+S (19) saves and Ctrl+E (5) edits, but
    ''' only while that button is visible; Ctrl+R (18) cancels.
    ''' </summary>
    Private Sub FrmRateEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress 'implements shortcut keys
        If Asc(e.KeyChar) = 1 Then Exit Sub 'selecting text from text box
        If Asc(e.KeyChar) = 19 Then
            If Me.CmdSave.Visible = True Then
                CmdSave_Click(sender, e) : Exit Sub
            End If
        End If 'saving 
        If Asc(e.KeyChar) = 5 Then
            If Me.CmdEdit.Visible = True Then
                CmdEdit_Click(sender, e) : Exit Sub
            End If
        End If 'editing
        ' Ctrl+F (6) and Ctrl+D (4) are consumed here without any action.
        If Asc(e.KeyChar) = 6 Then Exit Sub 'searching
        If Asc(e.KeyChar) = 4 Then Exit Sub ' to delete location details
        If Asc(e.KeyChar) = 18 Then CmdCancel_Click(sender, e)
    End Sub

    Private Sub cmdSelectAll_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        ' Forwards the click to the cmdSelectAll_Click overload, passing an empty string.
        cmdSelectAll_Click("")
    End Sub

    Private Sub txtSearchBatch_No_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBatch_No.TextChanged
        ' Upper-cases the batch number search text on every change.
        TextToUpperCase(txtSearchBatch_No)
    End Sub

    ''' <summary>
    ''' Keeps the product name in step with the chosen product code.
    ''' </summary>
    Private Sub cmbProdCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdCode.SelectedIndexChanged
        ' The list is bound to a DataView, so SelectedIndex picks the matching view row, whose
        ' Prod_Name becomes the name picker's text.
        Dim dv As DataView = CType(cmbProdCode.DataSource, DataView)
        If Not cmbProdCode.SelectedItem Is Nothing Then
            icmbprod_name.Text = dv.Item(cmbProdCode.SelectedIndex)("Prod_Name")
        End If
    End Sub

    Private Sub FrmRateEdit_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Same reload as the name picker's Validated handler, but keyed by the code list's
    ''' SelectedValue.
    ''' </summary>
    Private Sub cmbProdCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProdCode.Validated
        Dim DsLoc As New DataSet
        Dim DsLocation As DataSet
        Dim newListItem As System.Windows.Forms.ListViewItem
        Dim objbsProductMapping As New BusServices.bsProductMapping
        Dim objbsBatchmaster As New BusServices.bsBatchMaster
        Dim objUtilities As New Utilities.Utilities
        Dim objbsBatchMaster1 As New BusServices.bsBatchMaster
        Dim arrColumns(2) As String
        Try
            fgrBatch.Rows = 1
            ' The guard tests the name picker's text, which the SelectedIndexChanged handler fills
            ' from the chosen code.
            If icmbprod_name.Text <> "" Then
                lvwLocation.Items.Clear()

                DsLoc = objbsBatchmaster.ListLocations(gStrLocCode, Me.cmbProdCode.SelectedValue)
                If IsNothing(DsLoc) Then
                    MsgBox("Connection Failed.", MsgBoxStyle.Critical, "Message")
                    Exit Sub
                End If
                If DsLoc.Tables(1).Rows.Count > 0 Then
                    For intRowsCounter As Integer = 0 To DsLoc.Tables(1).Rows.Count - 1
                        newListItem = New System.Windows.Forms.ListViewItem(CStr(DsLoc.Tables(1).Rows(intRowsCounter).Item("LOC_NAME")))
                        newListItem.SubItems.Add(DsLoc.Tables(1).Rows(intRowsCounter).Item("LOC_ID"))
                        lvwLocation.Items.Add(newListItem)
                        newListItem.Checked = True
                    Next
                    Me.cmdLocations.Text = "Deselect All &Locations"
                    If Not gStrLocCode = "HDOF" Then
                        Me.IbisLocation.Text = gstrLocationName
                    End If
                End If
                If DsLoc.Tables("LocationPrice").Rows.Count > 0 Then
                    Dim objUtilitie As Utilities.Utilities
                    arrColumns(0) = "LOC_NAME"
                    arrColumns(1) = "LOC_ID"
                    arrColumns(2) = "LOC_ID"
                    objUtilitie = objUtilities
                    objUtilitie.Fill_IBISCombo(IbisLocation, DsLoc.Tables("LocationPrice"), arrColumns)
                    objUtilitie = Nothing
                End If
                If Not gStrLocCode = "HDOF" Then
                    Me.IbisLocation.Text = gstrLocationName
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        DsLoc = Nothing
        DsLocation = Nothing
        newListItem = Nothing
        objbsProductMapping = Nothing
        objbsBatchmaster = Nothing
        objUtilities = Nothing
        objbsBatchMaster1 = Nothing
    End Sub

    Private Sub fgrBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgrBatch.Enter

    End Sub

    ''' <summary>
    ''' Loads location data for every product and binds the state list, sorted by state name, with
    ''' STATE_ID as value and STATE_NAME as display.
    ''' </summary>
    Private Sub FillState()
        Try
            Dim dsLocation As New DataSet
            Dim objUtilities As New Utilities.Utilities
            Dim objbsBatchmaster As New BusServices.bsBatchMaster
            Dim arrColumns(4) As String

            '*** Fill Location - (for Add State)
            dsLocation = objbsBatchmaster.ListLocations(gStrLocCode, "%")
            ' The list is cleared before it is bound, since a bound list's Items cannot be
            ' changed.
            icmbState.Text = ""
            icmbState.Items.Clear()
            If dsLocation.Tables(0).DefaultView.Count > 0 Then
                dsLocation.Tables(0).DefaultView.Sort = "STATE_NAME"
                arrColumns(0) = "STATE_NAME"
                arrColumns(1) = "STATE_ID"
                arrColumns(2) = ""
                arrColumns(3) = ""
                arrColumns(4) = ""
                objUtilities.Fill_IBISCombo(icmbState, dsLocation.Tables(0), arrColumns)
            End If
            dsLocation.Tables(0).DefaultView.Sort = "STATE_NAME"
            ' The sort is set on the DefaultView before binding, so the list shows states in name
            ' order.
            icmbState.DataSource = dsLocation.Tables(0).DefaultView
            icmbState.ValueMember = "STATE_ID"
            icmbState.DisplayMember = "STATE_NAME"
            objUtilities = Nothing
            objbsBatchmaster = Nothing
        Catch ex As Exception
            ' As in the other gathering methods, failures are rethrown with the type and method
            ' name added.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
End Class
