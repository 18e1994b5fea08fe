' Searches for locations matching the criteria typed on the form and shows the results in its list
' tab. Clicking Find reloads the combos and then calls buildStrFilter, which turns each non-blank
' field into a LIKE clause joined by AND. The filter is passed with the company and
' line-of-business codes to the location web service. The returned DataSet is stored in the
' form-level dstLocation and handed to FillFLxList.
Partial Public Class FrmLocation
	Inherits System.Windows.Forms.Form

#Region "*****************************UDF*********************************************"
	''' <summary>
	''' Returns True without checking anything; the Catch only rewraps a failure with the form type
	''' and failing method name.
	''' </summary>
	Private Function IsUniqueLocation() As Boolean
		Try
			Return True
		Catch e As Exception
			Throw New ApplicationException(e.Message & vbCrLf & TypeName(Me) & ":" & e.TargetSite.Name)
		End Try

	End Function
	Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFind.Click
		Dim objWsLoc As New BusServices.WsLocation.WsLocation
		Dim strFilter As String
		Try
			Me.Cursor = Cursors.AppStarting
			FillCombos()
			strFilter = buildStrFilter()
			' dstLocation is a form field, so the result set stays available to other members
			' after this handler returns.
			dstLocation = objWsLoc.OpenLocations_List(gStrCompCode, gStrLOBCode, strFilter)

			' The service result must contain a table named LocationList. When it has no rows, the
			' user sees a message and the current tab stays selected.
			If dstLocation.Tables("LocationList").Rows.Count > 0 Then
				If txtLoc_Name.Visible = True Then
					txtLoc_Name.Focus()
				End If
				FillFLxList(dstLocation)
				' Switches to the list tab only after FillFLxList has loaded the rows.
				tabLocation.SelectedTab = SSList
			Else
				MsgBox("No data Found")
			End If
			Me.Cursor = Cursors.Default

			Me.Cursor = Cursors.Default
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE-style fragment with no leading WHERE. When every field is blank, it returns
    ''' an empty string.
    ''' </summary>
    Function buildStrFilter() As String
        Dim retStr As String, e As Exception
        Dim strTempLOC_TYPE_ID As String, strTempLOC_STATE As String
        retStr = ""
        Try
            ' For both combos, the value used in the filter is the selected item's col2, taken
            ' only when its col1 is not blank.
            If Not (cmbLocationType.SelectedItem Is Nothing) Then
                If cmbLocationType.SelectedItem.col1 <> "" Then
                    strTempLOC_TYPE_ID = cmbLocationType.SelectedItem.col2
                End If

            End If
            If Not (cmbState.SelectedItem Is Nothing) Then
                If cmbState.SelectedItem.col1 <> "" Then
                    strTempLOC_STATE = cmbState.SelectedItem.col2
                End If
            End If
            ' Each clause is a substring match with wildcards on both ends, and single quotes are
            ' doubled to keep the text inside the SQL literal. For example, O'Neil in the name box
            ' gives SndHoLocation.LOC_NAME like '%O''Neil%' AND .
            If Trim(Me.txtLoc_ID.Text) <> "" Then retStr &= "SndHoLocation.LOC_ID like '%" & Replace(Trim(Me.txtLoc_ID.Text), "'", "''") & "%' AND "

            If Trim(Me.txtLoc_Name.Text) <> "" Then retStr &= "SndHoLocation.LOC_NAME like '%" & Replace(Trim(Me.txtLoc_Name.Text), "'", "''") & "%' AND "

            ' The condition tests the combo's visible text, but the value matched is the col2
            ' value captured above.
            If Trim(cmbLocationType.Text) <> "" Then retStr &= "SndHoLocation.LOC_TYPE_ID like '%" & Replace(Trim(strTempLOC_TYPE_ID), "'", "''") & "%' AND "

            If Trim(txtLOC_ADD1.Text) <> "" Then retStr &= "SndHoLocation.LOC_ADD1 like '%" & Replace(Trim(txtLOC_ADD1.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_ADD2.Text) <> "" Then retStr &= "SndHoLocation.LOC_ADD2 like '%" & Replace(Trim(txtLOC_ADD2.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_CITY.Text) <> "" Then retStr &= "SndHoLocation.LOC_CITY like '%" & Replace(Trim(txtLOC_CITY.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_PIN.Text) <> "" Then retStr &= "SndHoLocation.LOC_PIN like '%" & Replace(Trim(txtLOC_PIN.Text), "'", "''") & "%' AND "

            If Trim(cmbState.Text) <> "" Then retStr &= "SndHoLocation.LOC_STATE like '%" & Replace(Trim(strTempLOC_STATE), "'", "''") & "%' AND "

            If Trim(txtLOC_PHONE.Text) <> "" Then retStr &= "SndHoLocation.LOC_PHONE like '%" & Replace(Trim(txtLOC_PHONE.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_FAX.Text) <> "" Then retStr &= "SndHoLocation.LOC_FAX like '%" & Replace(Trim(txtLOC_FAX.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_EMAIL.Text) <> "" Then retStr &= "SndHoLocation.LOC_EMAIL like '%" & Replace(Trim(txtLOC_EMAIL.Text), "'", "''") & "%' AND "


            If Trim(txtLOC_LST.Text) <> "" Then retStr &= "SndHoLocation.LOC_LST like '%" & Replace(Trim(txtLOC_LST.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_CST.Text) <> "" Then retStr &= "SndHoLocation.LOC_CST like '%" & Replace(Trim(txtLOC_CST.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_ECC.Text) <> "" Then retStr &= "SndHoLocation.LOC_ECC like '%" & Replace(Trim(txtLOC_ECC.Text), "'", "''") & "%' AND "


            If Trim(txtLOC_EX_DIVISION.Text) <> "" Then retStr &= "SndHoLocation.LOC_EX_DIVISION like '%" & Replace(Trim(txtLOC_EX_DIVISION.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_DLN1.Text) <> "" Then retStr &= "SndHoLocation.LOC_DLN1 like '%" & Replace(Trim(txtLOC_DLN1.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_DLN2.Text) <> "" Then retStr &= "SndHoLocation.LOC_DLN2 like '%" & Replace(Trim(txtLOC_DLN2.Text), "'", "''") & "%' AND "


            If Trim(txtLOC_DLN3.Text) <> "" Then retStr &= "SndHoLocation.LOC_DLN3 like '%" & Replace(Trim(txtLOC_DLN3.Text), "'", "''") & "%' AND "

            If Trim(txtLOC_EX_RANGE.Text) <> "" Then retStr &= "SndHoLocation.LOC_EX_RANGE like '%" & Replace(Trim(txtLOC_EX_RANGE.Text), "'", "''") & "%' AND "

            If Trim(txtPanNo.Text) <> "" Then retStr &= "SndHoLocation.PAN_NO like '%" & Replace(Trim(txtPanNo.Text), "'", "''") & "%' AND "

            If Trim(txtInsuranceNo.Text) <> "" Then retStr &= "SndHoLocation.INSURANCE_NO like '%" & Replace(Trim(txtInsuranceNo.Text), "'", "''") & "%' AND "

            If Trim(txtInsValue.Text) <> "" Then retStr &= "SndHoLocation.INSURANCE_VALUE like '%" & Replace(Trim(txtInsValue.Text), "'", "''") & "%' AND "

            ' This clause ends with the two-space text "'  and", which is five characters longer
            ' than the quote, the same length as " AND ". The trim below therefore works whichever
            ' clause comes last.
            If Trim(txtPrefix.Text) <> "" Then retStr &= "SndHoLocation.LOC_STATE_PREFIX like '%" & Replace(Trim(txtPrefix.Text), "'", "''") & "%' " & " and"
            ' Drops the last five characters, the trailing joiner. For example, "A AND B AND "
            ' becomes "A AND B".
            If Trim(retStr) <> "" Then retStr = retStr.Substring(0, Len(retStr) - 5)
            buildStrFilter = retStr
        Catch ex As Exception
            ' The exception is kept and rethrown after the Try block rather than inside the Catch.
            e = ex
        End Try
        If e IsNot Nothing Then
            ' The wrapped message carries the form type and method name; cmdFind_Click catches it
            ' and shows it in a message box.
            Throw New ApplicationException(e.Message & TypeName(Me) & vbCrLf & ":" & e.TargetSite.Name)
        End If
        e = Nothing
        Return retStr
    End Function
#End Region

End Class
