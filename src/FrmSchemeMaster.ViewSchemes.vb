Imports BusServices
Imports Utilities

Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Runs a scheme search and fills LstDetails with one line per slab row of every matching
    ''' scheme. It builds a SQL-style filter string from the selected scheme type, product,
    ''' location, date range and the global location code, and passes it with gStrCompCode to
    ''' bsBonusMaster.OpenBonus. When the returned count exceeds 10000, nothing is listed. Otherwise
    ''' the status combo narrows the scheme rows through a DataView RowFilter, and for each
    ''' remaining scheme the slab rows in Tables(3) are filtered by SCHEME_NO. Each list line
    ''' repeats the scheme's header fields beside one slab's values, and lines whose ISACTIVE value
    ''' is not Y are drawn in red.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            ' Running index of the list line just added. It starts at 0 because the list is
            ' cleared below, so it always equals that line's position in LstDetails.
            Dim CHKINDEX As Integer
            Dim intI As Integer
            Dim dsBonem As DataSet
            Dim intLoop As Integer
            Dim dsBon As BusServices.bsBonusMaster
            Dim StrWhere As String
            Dim lstItem As ListViewItem
            Dim lstMItem As ListViewItem

            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            dsBon = New BusServices.bsBonusMaster
            dsBonem = New DataSet
            ' Each condition below ends with a trailing five-character AND so the conditions can
            ' be chained, and the last one is stripped after all have been added.
            StrWhere = ""
            LstDetails.Items.Clear()
            ' Single quotes in the selected value are doubled so the value stays inside its quoted
            ' literal.
            If icmbSchemeType.SelectedItem IsNot Nothing Then

                StrWhere = StrWhere & " SndHoScheme.SCHEME_TYPE='" & Replace(icmbSchemeType.SelectedItem.col2, "'", "''") & "' AND "
            End If

            If icmbProduct.SelectedItem IsNot Nothing Then

                StrWhere = StrWhere & "SndHoScheme.PROD_ID = '" & Replace(Trim(icmbProduct.SelectedItem.col3), "'", "''") & "' AND "
            End If

            ' A chosen location must match exactly. With none chosen, the global code HDOF adds no
            ' location condition. Any other code matches schemes whose Loc_ID equals that code or
            ' is null, because ISNULL substitutes the code itself for a missing Loc_ID.
            If icmbLocation.SelectedItem IsNot Nothing Then

                StrWhere = StrWhere & "SndHoScheme.Loc_ID='" & Replace(icmbLocation.SelectedItem.col2, "'", "''") & "' And "

            ElseIf gStrLocCode = "HDOF" Then

            Else
                StrWhere = StrWhere & "ISnull(SndHoScheme.Loc_ID,'" & Replace(gStrLocCode, "'", "''") & "') Like '" & Replace(gStrLocCode, "'", "''") & "' And "
            End If

            ' With both dates checked, a scheme matches when its FROM_DT to UPTO_DT range overlaps
            ' the searched range: either searched date falls inside the scheme, or the scheme
            ' starts inside the search. For example, searching the 1st to the 31st of a month
            ' matches a scheme running from the 15th of the previous month to the 10th through the
            ' first test. A scheme running from the 10th to the 20th matches only through the
            ' third test.
            If dtpFromDate.Checked = True And dtpUptoDate.Checked = True Then
                ' Dates are written into the filter as MM/dd/yyyy literals.
                StrWhere = StrWhere & "( ('" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                StrWhere = StrWhere & "  ('" & Format(dtpUptoDate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) or "
                StrWhere = StrWhere & "  (SndHoScheme.FROM_DT between '" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "' and '" & Format(dtpUptoDate.Value, "MM/dd/yyyy") & "' ) "
                StrWhere = StrWhere & ") AND "
            ElseIf dtpFromDate.Checked = True Then

                ' With only one date checked, the scheme must simply be in force on that day.
                StrWhere = StrWhere & " ('" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
            ElseIf dtpUptoDate.Checked = True Then

                StrWhere = StrWhere & " ('" & Format(dtpUptoDate.Value, "MM/dd/yyyy") & "' between SndHoScheme.FROM_DT and SndHoScheme.UPTO_DT ) AND "
            End If


            ' Cuts the final five characters, which are either " AND " or the same-length " And "
            ' from the location clause. For example, " SndHoScheme.SCHEME_TYPE='X' AND " becomes
            ' "SndHoScheme.SCHEME_TYPE='X'". An empty filter is passed on unchanged.
            If Trim(StrWhere) <> "" Then
                StrWhere = Trim(LSet(StrWhere, Len(StrWhere) - 5))
            End If

            dsBonem = dsBon.OpenBonus(gStrCompCode, "%", StrWhere)
            ' The result carries a table named Count whose first row holds the number of matches.
            ' Above 10000 the method returns before anything is listed, leaving the list empty
            ' because it was cleared above.
            If dsBonem.Tables("Count").Rows(0)("Count") > 10000 Then
                MsgBox("Search is returning more than 10000 items." & vbNewLine & " Please narrow your search")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Status filtering applies only when a table named BonusInfo is present. Any status
            ' text other than ACTIVE or DEACTIVE, including blank, removes the filters on the
            ' first two tables.
            If dsBonem.Tables.Contains("BonusInfo") = True Then
                If icmbstatus.Text = "ACTIVE" Then
                    dsBonem.Tables(1).DefaultView.RowFilter = "ISACTIVE='Y'"
                ElseIf icmbstatus.Text = "DEACTIVE" Then
                    dsBonem.Tables(1).DefaultView.RowFilter = "ISACTIVE='N'"
                Else
                    dsBonem.Tables(0).DefaultView.RowFilter = ""
                    dsBonem.Tables(1).DefaultView.RowFilter = ""
                End If

            End If

            ' Nothing is listed unless the first table's first visible row has a positive COUNT
            ' and at least one scheme row survives the status filter.
            If dsBonem.Tables(0).DefaultView(0)("COUNT") > 0 Then

                If dsBonem.Tables(1).DefaultView.Count > 0 Then

                    For intLoop = 0 To dsBonem.Tables(1).DefaultView.Count - 1
                        dsBonem.Tables(3).DefaultView.RowFilter = ""
                        ' Restricts the slab rows in Tables(3) to the current scheme, so a scheme
                        ' with no slab rows produces no list line at all.
                        dsBonem.Tables(3).DefaultView.RowFilter = "SCHEME_NO='" & dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_NO") & "'"

                        If dsBonem.Tables(3).DefaultView.Count > 0 Then
                            For intI = 0 To dsBonem.Tables(3).DefaultView.Count - 1
                                ' Both branches build the same line: a blank item text, then 19
                                ' subitems. These are the scheme header fields repeated for every
                                ' slab, then the slab's FROM_SLAB, UPTO_SLAB, BASE_VALUE and
                                ' FREE_VALUE, then the optional scheme fields.
                                If intI = 0 Then
                                    lstItem = New ListViewItem
                                    LstDetails.Items.AddRange(New ListViewItem() {lstItem})
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_NO"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_TYPE"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_NAME"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("FROM_DT"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("UPTO_DT"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_ID"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_CODE"))
                                    lstItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_NAME"))
                                    lstItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("FROM_SLAB"))
                                    lstItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("UPTO_SLAB"))
                                    lstItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("BASE_VALUE"))
                                    lstItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("FREE_VALUE"))
                                    ' Optional scheme columns may hold DBNull, and IIf turns them
                                    ' into an empty string. IIf evaluates both arguments, so the
                                    ' column is read in either case.
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("LOC_ID")), "", dsBonem.Tables(1).DefaultView(intLoop)("LOC_ID")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("LOC_NAME")), "", dsBonem.Tables(1).DefaultView(intLoop)("LOC_NAME")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ACC_CODE")), "", dsBonem.Tables(1).DefaultView(intLoop)("ACC_CODE")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ACC_NAME")), "", dsBonem.Tables(1).DefaultView(intLoop)("ACC_NAME")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("CUST_TYPE")), "", dsBonem.Tables(1).DefaultView(intLoop)("CUST_TYPE")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_DESC")), "", dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_DESC")))
                                    lstItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ISACTIVE")), "", dsBonem.Tables(1).DefaultView(intLoop)("ISACTIVE")))
                                    lstItem.ImageIndex = CHKINDEX
                                    lstItem.Checked = False

                                    ' SubItems(19) is ISACTIVE, because index 0 is the blank item
                                    ' text and ISACTIVE is the 19th subitem added. CHKINDEX
                                    ' addresses the line just added, so any value other than Y,
                                    ' including the blank produced from DBNull, colours that line
                                    ' red.
                                    If LstDetails.Items(CHKINDEX).SubItems(19).Text <> "Y" Then
                                        LstDetails.Items(CHKINDEX).ForeColor = Color.Red
                                    End If
                                    lstItem = Nothing
                                    CHKINDEX = CHKINDEX + 1


                                Else


                                    lstMItem = New ListViewItem
                                    LstDetails.Items.AddRange(New ListViewItem() {lstMItem})
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_NO"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_TYPE"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_NAME"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("FROM_DT"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("UPTO_DT"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_ID"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_CODE"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(1).DefaultView(intLoop)("PROD_NAME"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("FROM_SLAB"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("UPTO_SLAB"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("BASE_VALUE"))
                                    lstMItem.SubItems.Add(dsBonem.Tables(3).DefaultView(intI)("FREE_VALUE"))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("LOC_ID")), "", dsBonem.Tables(1).DefaultView(intLoop)("LOC_ID")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("LOC_NAME")), "", dsBonem.Tables(1).DefaultView(intLoop)("LOC_NAME")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ACC_CODE")), "", dsBonem.Tables(1).DefaultView(intLoop)("ACC_CODE")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ACC_NAME")), "", dsBonem.Tables(1).DefaultView(intLoop)("ACC_NAME")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("CUST_TYPE")), "", dsBonem.Tables(1).DefaultView(intLoop)("CUST_TYPE")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_DESC")), "", dsBonem.Tables(1).DefaultView(intLoop)("SCHEME_DESC")))
                                    lstMItem.SubItems.Add(IIf(IsDBNull(dsBonem.Tables(1).DefaultView(intLoop)("ISACTIVE")), "", dsBonem.Tables(1).DefaultView(intLoop)("ISACTIVE")))

                                    lstMItem.ImageIndex = CHKINDEX
                                    ' Same inactive check as for the first slab line, again
                                    ' applied to the line just added.
                                    If LstDetails.Items(CHKINDEX).SubItems(19).Text <> "Y" Then
                                        LstDetails.Items(CHKINDEX).ForeColor = Color.Red
                                    End If
                                    lstMItem.Checked = False
                                    lstMItem = Nothing
                                    CHKINDEX = CHKINDEX + 1

                                End If

                            Next
                        End If
                    Next
                End If
            End If
            ' The cursor is restored here on success, and the Catch restores it too, so an error
            ' never leaves the busy cursor showing.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default

            ' Any failure, such as a missing table or column in the returned DataSet, is shown as
            ' a critical message. The list keeps whatever lines were added before the failure.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub


#End Region

End Class
