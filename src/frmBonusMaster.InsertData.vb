Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

#Region " Functions "

    'Function to build and save Bonus data
    Public Function GetDataset(ByVal dstinsert As DataSet) As String
        ' Adds a Scheme table and a SchemeSlab table to the caller's dataset, then hands it to
        ' AddRowtoDataTable, whose result becomes this function's result. The dataset must not
        ' already hold tables with these names, since DataSet.Tables.Add rejects a duplicate name.
        Try
            'Creating DataTable 
            Dim dtinsert1 As DataTable = New DataTable
            dtinsert1.Columns.Add("SCEHME_NO", Type.GetType("System.String"))

            dtinsert1.Columns.Add("FROM_DT", Type.GetType("System.String"))
            dtinsert1.Columns.Add("UPTO_DT", Type.GetType("System.String"))
            dtinsert1.Columns.Add("SCHEME_TYPE", Type.GetType("System.String"))
            dtinsert1.Columns.Add("PROD_ID", Type.GetType("System.String"))
            dtinsert1.Columns.Add("FREE_PROD_ID", Type.GetType("System.String"))
            dtinsert1.Columns.Add("SCHEME_DISC", Type.GetType("System.String"))
            dtinsert1.Columns.Add("SCHEME_MULTIPLE", Type.GetType("System.String"))
            dtinsert1.Columns.Add("SCHEME_BASE_DT", Type.GetType("System.String"))
            dtinsert1.Columns.Add("TO_DT", Type.GetType("System.String"))
            dtinsert1.Columns.Add("ISACTIVE", Type.GetType("System.String"))
            dtinsert1.Columns.Add("DEACTIVATEDFROM", Type.GetType("System.String"))
            dtinsert1.Columns.Add("DEACTIVATEDON", Type.GetType("System.String"))
            dtinsert1.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dtinsert1.Columns.Add("CUST_TYPE_ID", Type.GetType("System.String"))
            dtinsert1.Columns.Add("TAX_BASE", Type.GetType("System.String"))
            dtinsert1.Columns.Add("ACC_ID", Type.GetType("System.String"))
            dtinsert1.Columns.Add("IS_EXCLUSIVE", Type.GetType("System.String"))
            dtinsert1.Columns.Add("ISORDERBASED", Type.GetType("System.String"))
            dtinsert1.Columns.Add("INST_ID", Type.GetType("System.String"))
            ' INV_VALUE is the only numeric column in Scheme; every other column holds text that
            ' AddRowtoDataTable has already formatted.
            dtinsert1.Columns.Add("INV_VALUE", Type.GetType("System.Double"))

            dtinsert1.Columns.Add("UED_DISC", Type.GetType("System.String")) '170407

            ' AddRowtoDataTable looks these tables up by these exact names, so renaming one here
            ' breaks the lookups there.
            dtinsert1.TableName = "Scheme"
            dstinsert.Tables.Add(dtinsert1)

            Dim dtinsert2 As DataTable = New DataTable

            dtinsert2.Columns.Add("SCHEME_NO", Type.GetType("System.String"))
            ' The slab amounts are typed Double, so any text stored in them must convert to a
            ' number.
            dtinsert2.Columns.Add("FROM_SLAB", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("UPTO_SLAB", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("BASE_VALUE", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("FREE_VALUE", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("DISC_RATE", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("DISC_RATE_BASE", Type.GetType("System.String"))
            dtinsert2.Columns.Add("DISC_PRICE", Type.GetType("System.Double"))
            dtinsert2.Columns.Add("PACK_MULTIPLE", Type.GetType("System.String"))
            dtinsert2.TableName = "SchemeSlab"
            dstinsert.Tables.Add(dtinsert2)
            GetDataset = AddRowtoDataTable(dstinsert)

            ' Clearing the locals does not release the tables, because the dataset passed in still
            ' holds them.
            dtinsert1 = Nothing
            dtinsert2 = Nothing

        Catch ex As Exception
            ' Rethrows with only the original message, the form's type name and the failing method
            ' name; the original exception is not attached as the inner exception.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Public Function AddRowtoDataTable(ByVal dsInsert As System.Data.DataSet) As String
        Try
            Dim i As Integer
            Dim insertrow1, insertrow2 As DataRow
            ' The service object is created on every call, even when mblnAddFlag is False and
            ' nothing is saved.
            Dim objbonusdetails As BusServices.bsBonusMaster = New BusServices.bsBonusMaster

            insertrow1 = dsInsert.Tables("Scheme").NewRow
            ' Text values are wrapped in single quotes and absent values are written as a bare
            ' NULL, so each cell holds a ready-made literal. Dates use month/day/year whatever the
            ' machine culture is.
            insertrow1("FROM_DT") = "'" & Format(medfrom_dt.Value, "MM/dd/yyyy") & "'"
            insertrow1("UPTO_DT") = "'" & Format(medupto_dt.Value, "MM/dd/yyyy") & "'"
            insertrow1("SCHEME_TYPE") = If(cmbscheme_type.Text <> "", "'" & cmbscheme_type.SelectedItem.col2 & "'", "NULL")
            If cmbprod_short_name.Text <> "" Then
                ' Product, free product, account and CmbDoctor take their id from col3 of the
                ' selected item, while scheme type, location, customer type and tax base take it
                ' from col2.
                insertrow1("PROD_ID") = "'" & cmbprod_short_name.SelectedItem.col3 & "'"
            Else
                insertrow1("PROD_ID") = "NULL"
            End If

            If cmbFreeProdName.Text <> "" Then
                insertrow1("FREE_PROD_ID") = "'" & cmbFreeProdName.SelectedItem.col3 & "'"
            Else
                insertrow1("FREE_PROD_ID") = "NULL"
            End If


            If txtscheme_desc.Text <> "" Then
                ' Apostrophes in the description are doubled so that the surrounding quotes still
                ' enclose the whole text; for example, O'Neil becomes 'O''Neil'.
                insertrow1("SCHEME_DISC") = "'" & Replace(txtscheme_desc.Text, "'", "''") & "'"
            Else
                insertrow1("SCHEME_DISC") = "NULL"
            End If
            ' Fixed values for every new scheme: the scheme is active and has no deactivation
            ' data, and the multiple and base-date flags are constant.
            insertrow1("SCHEME_MULTIPLE") = "N"
            insertrow1("SCHEME_BASE_DT") = "D"
            ' TO_DT repeats UPTO_DT and is quoted empty only if the picker's text is blank.
            insertrow1("TO_DT") = "'" & IIf(medupto_dt.Text <> "", Format(medupto_dt.Value, "MM/dd/yyyy"), "") & "'"
            insertrow1("ISACTIVE") = "Y"
            insertrow1("DeactivatedFrom") = "NULL"
            insertrow1("DeactivatedOn") = "NULL"


            If cmbloc_id.Text <> "" Then
                insertrow1("LOC_ID") = "'" & cmbloc_id.SelectedItem.col2 & "'"
            Else
                insertrow1("LOC_ID") = "NULL"
            End If
            If cmbcust_type_id.Text <> "" Then
                insertrow1("CUST_TYPE_ID") = "'" & cmbcust_type_id.SelectedItem.col2 & "'"
            Else
                insertrow1("CUST_TYPE_ID") = "NULL"
            End If
            If cmbacc_Name.Text <> "" Then
                insertrow1("ACC_ID") = "'" & cmbacc_Name.SelectedItem.col3 & "'"
            Else
                insertrow1("ACC_ID") = "NULL"
            End If


            If cmbTaxBase.Text <> "" Then
                insertrow1("TAX_BASE") = "'" & cmbTaxBase.SelectedItem.col2 & "'"
            Else
                insertrow1("TAX_BASE") = "NULL"
            End If

            ' The three check boxes become plain Y or N with no quotes.
            insertrow1("IS_EXCLUSIVE") = IIf(chkIsExclusive.Checked = True, "Y", "N")

            insertrow1("ISORDERBASED") = IIf(chkOrderBased.Checked = True, "Y", "N")

            insertrow1("UED_DISC") = IIf(ChkUEDDisc.Checked = True, "Y", "N")

            If CmbDoctor.Text <> "" Then
                insertrow1("INST_ID") = "'" & CmbDoctor.SelectedItem.col3 & "'"
            Else
                insertrow1("INST_ID") = "NULL"
            End If
            ' Val reads leading digits and ignores the rest, so "12abc" gives 12 and non-numeric
            ' text gives 0.
            insertrow1("INV_VALUE") = Val(txtInvValue.Text)

            ' Relies on Scheme being the first table in the dataset, which holds when GetDataset
            ' receives an empty dataset.
            dsInsert.Tables(0).Rows.Add(insertrow1)

            ' Starts at 1 to skip the header row, and keeps a row when any of the first four cells
            ' has text, so partly filled rows are still saved.
            For i = 1 To Me.fgrslab.Rows - 1
                If Me.fgrslab.get_TextMatrix(i, 1) <> "" Or Me.fgrslab.get_TextMatrix(i, 2) <> "" Or Me.fgrslab.get_TextMatrix(i, 3) <> "" Or Me.fgrslab.get_TextMatrix(i, 4) <> "" Then
                    insertrow2 = dsInsert.Tables("SchemeSlab").NewRow
                    insertrow2("FROM_SLAB") = IIf(Me.fgrslab.get_TextMatrix(i, 1) <> "", Me.fgrslab.get_TextMatrix(i, 1), DBNull.Value)
                    insertrow2("UPTO_SLAB") = IIf(Me.fgrslab.get_TextMatrix(i, 2) <> "", Me.fgrslab.get_TextMatrix(i, 2), DBNull.Value)
                    insertrow2("BASE_VALUE") = IIf(Me.fgrslab.get_TextMatrix(i, 3) <> "", Me.fgrslab.get_TextMatrix(i, 3), DBNull.Value)
                    ' For the scheme type codes listed, the free value is forced to 0. For
                    ' example, with S000004 selected and 5 in column 4, the row stores 0.
                    If Trim(cmbscheme_type.SelectedItem.col2) = "S000003" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000004" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000005" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000006" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000007" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000010" Or Trim(cmbscheme_type.SelectedItem.col2) = "S000011" Then
                        insertrow2("FREE_VALUE") = 0
                    Else
                        ' Any other scheme type takes the free value from column 4, and an empty
                        ' cell gives 0.
                        insertrow2("FREE_VALUE") = IIf(Me.fgrslab.get_TextMatrix(i, 4) <> "", Me.fgrslab.get_TextMatrix(i, 4), 0)
                    End If
                    ' An empty discount rate or discount price cell becomes 0; column 6 is passed
                    ' over.
                    insertrow2("DISC_RATE") = IIf(Me.fgrslab.get_TextMatrix(i, 5) <> "", Me.fgrslab.get_TextMatrix(i, 5), 0)
                    insertrow2("DISC_RATE_BASE") = "NULL"
                    insertrow2("DISC_PRICE") = IIf(Me.fgrslab.get_TextMatrix(i, 7) <> "", Me.fgrslab.get_TextMatrix(i, 7), 0)
                    dsInsert.Tables("SchemeSlab").Rows.Add(insertrow2)
                End If
            Next


            If mblnAddFlag = True Then
                ' Sends the filled dataset to the service together with the global company,
                ' location, user, login and machine values, and returns the service's result
                ' string.
                AddRowtoDataTable = objbonusdetails.InsertData(gStrCompCode, gStrLocCode, gStrLOBCode, gstrUserId, gStrLoginDate, gstrSystemIPAddress, dsInsert, gstrSystemName)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    Public Function ValidateSlab() As Boolean
        Dim i, J As Integer

        ' Starts as False so that every early Exit Function after a failed check reports an
        ' invalid grid.
        ValidateSlab = False
        Try
            With Me
                ' More than one row means at least one data row below the header.
                If Me.fgrslab.Rows > 1 Then
                    For i = 1 To Me.fgrslab.Rows - 1
                        ' Compares every pair of rows whose first four cells are all filled, so a
                        ' duplicate pair is found from both sides but reported only the first
                        ' time.
                        If Trim(Me.fgrslab.get_TextMatrix(i, 1)) <> "" And Trim(Me.fgrslab.get_TextMatrix(i, 2)) <> "" And Trim(Me.fgrslab.get_TextMatrix(i, 3)) <> "" And Trim(Me.fgrslab.get_TextMatrix(i, 4)) <> "" Then
                            For J = 1 To Me.fgrslab.Rows - 1
                                If Trim(Me.fgrslab.get_TextMatrix(J, 1)) <> "" And Trim(Me.fgrslab.get_TextMatrix(J, 2)) <> "" And Trim(Me.fgrslab.get_TextMatrix(J, 3)) <> "" And Trim(Me.fgrslab.get_TextMatrix(J, 4)) <> "" Then
                                    If i <> J Then
                                        ' Compares the cells through Val, so "10" and "10.0" count
                                        ' as equal. The grid then moves to the second row of the
                                        ' pair.
                                        If Val(Trim(Me.fgrslab.get_TextMatrix(J, 1))) = Val(Trim(Me.fgrslab.get_TextMatrix(i, 1))) And Val(Trim(Me.fgrslab.get_TextMatrix(J, 2))) = Val(Trim(Me.fgrslab.get_TextMatrix(i, 2))) And Val(Trim(Me.fgrslab.get_TextMatrix(J, 3))) = Val(Trim(Me.fgrslab.get_TextMatrix(i, 3))) And Val(Trim(Me.fgrslab.get_TextMatrix(J, 4))) = Val(Trim(Me.fgrslab.get_TextMatrix(i, 4))) Then
                                            MsgBox(" Duplicate Slab Entries.", MsgBoxStyle.Information, "Message")
                                            Me.fgrslab.Row = J
                                            If Me.txtFromslab.Visible = True Then
                                                Me.txtFromslab.Focus()
                                            End If
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If

                'check for duplication FROM SLAB 
                i = 0
                ' Stops at Rows - 2, so the last grid row is never compared against fgrow here or
                ' in the two loops below.
                For i = 1 To Me.fgrslab.Rows - 2
                    If i <> fgrow And Trim(Me.fgrslab.get_TextMatrix(i, 1)) <> "" Then
                        ' Compares the raw cell text, so unlike the check above, "10" and "10.0"
                        ' are not treated as duplicates here. The From box is cleared on a match.
                        If Me.fgrslab.get_TextMatrix(i, 1) = Me.fgrslab.get_TextMatrix(fgrow, 1) Then
                            MsgBox("Duplicate FromSlab Entry.", MsgBoxStyle.Information, "Message")
                            Me.txtFromslab.Text = ""
                            Me.txtFromslab.Focus()
                            Exit Function
                        End If
                    End If
                Next

                'check for duplication UPTO SLAB 
                i = 0
                For i = 1 To Me.fgrslab.Rows - 2
                    If i <> fgrow And Trim(Me.fgrslab.get_TextMatrix(i, 2)) <> "" Then
                        ' Same text comparison for the Upto slab, clearing the Upto box on a
                        ' match.
                        If Me.fgrslab.get_TextMatrix(i, 2) = Me.fgrslab.get_TextMatrix(fgrow, 2) Then
                            MsgBox("Duplicate UptoSlab Entry.", MsgBoxStyle.Information, "Message")
                            Me.txtUptoSlab.Text = ""
                            Me.txtUptoSlab.Focus()
                            Exit Function
                        End If
                    End If
                Next

                'check for valid upto slab 
                i = 0
                For i = 1 To Me.fgrslab.Rows - 2
                    If i <> fgrow Then
                        ' Runs only when fgrow has a From slab and the other row has an Upto slab;
                        ' CDbl raises an error for non-numeric text, which the Catch below
                        ' rethrows.
                        If Trim(Me.fgrslab.get_TextMatrix(i, 2)) <> "" And Trim(Me.fgrslab.get_TextMatrix(fgrow, 1)) <> "" Then
                            ' fgrow's From must be greater than every other row's Upto. For
                            ' example, with another row set to 1 to 10, a From of 10 fails because
                            ' 10 <= 10, while 11 passes.
                            If CDbl(Trim(Me.fgrslab.get_TextMatrix(fgrow, 1))) <= CDbl(Trim(Me.fgrslab.get_TextMatrix(i, 2))) Then
                                MsgBox("Invalid Slab Entry.", MsgBoxStyle.Information, "Message")
                                Me.fgrslab.Row = fgrow
                                If Me.txtFromslab.Visible = True Then
                                    Me.txtFromslab.Focus()
                                End If
                                ValidateSlab = False
                                Exit Function
                            End If
                        End If
                    End If
                Next


            End With
            ' True is returned only after the duplicate, From, Upto and range checks have all
            ' passed.
            ValidateSlab = True
        Catch ex As Exception
            ' Same rethrow as above, so validation errors surface as ApplicationException.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

End Class
