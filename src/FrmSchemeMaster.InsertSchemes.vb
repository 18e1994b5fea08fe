Partial Public Class FrmSchemeMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the "Scheme" table to the caller's dataset, then calls AddRowtoDataTable to fill and
    ''' save it, and returns that function's string. Because AddRowtoDataTable writes to Tables(0),
    ''' the dataset passed in should hold no other table. If it already holds a table named
    ''' "Scheme", Tables.Add throws, and the error is rethrown as shown below.
    ''' </summary>
    Public Function GetDataset(ByVal dstinsert As DataSet) As String
        Try

            ' All text columns stay String, so dates and the literal "NULL" travel as text. The
            ' slab and value columns are Double, so the "0" strings written later convert to 0.0
            ' when assigned.
            Dim dt_Scheme As New DataTable
            With dt_Scheme
                ' The column name is spelled SCEHME_NO, and no row ever fills it, so it stays
                ' DBNull in every row.
                .Columns.Add("SCEHME_NO", Type.GetType("System.String"))
                .Columns.Add("FROM_DT", Type.GetType("System.String"))
                .Columns.Add("UPTO_DT", Type.GetType("System.String"))
                .Columns.Add("SCHEME_TYPE", Type.GetType("System.String"))
                .Columns.Add("PROD_NAME", Type.GetType("System.String"))
                .Columns.Add("PROD_ID", Type.GetType("System.String"))
                .Columns.Add("SCHEME_BASE_DT", Type.GetType("System.String"))
                .Columns.Add("TO_DT", Type.GetType("System.String"))
                .Columns.Add("ISACTIVE", Type.GetType("System.String"))
                .Columns.Add("LOC_ID", Type.GetType("System.String"))
                .Columns.Add("CUST_TYPE_ID", Type.GetType("System.String"))
                .Columns.Add("TAX_BASE", Type.GetType("System.String"))
                .Columns.Add("ACC_ID", Type.GetType("System.String"))
                .Columns.Add("IS_EXCLUSIVE", Type.GetType("System.String"))
                .Columns.Add("ISORDERBASED", Type.GetType("System.String"))
                .Columns.Add("FROM_SLAB", Type.GetType("System.Double"))
                .Columns.Add("UPTO_SLAB", Type.GetType("System.Double"))
                .Columns.Add("BASE_VALUE", Type.GetType("System.Double"))
                .Columns.Add("FREE_VALUE", Type.GetType("System.Double"))
                .Columns.Add("DISC_RATE", Type.GetType("System.Double"))
                .Columns.Add("DISC_RATE_BASE", Type.GetType("System.String"))
                .Columns.Add("DISC_PRICE", Type.GetType("System.Double"))
                .Columns.Add("PACK_MULTIPLE", Type.GetType("System.String"))
                .TableName = "Scheme"
            End With
            ' This must run before AddRowtoDataTable, which creates its rows with Tables(0).NewRow
            ' and so takes this schema.
            dstinsert.Tables.Add(dt_Scheme)
            GetDataset = AddRowtoDataTable(dstinsert)
            ' This clears only the local reference; the table itself stays in the caller's
            ' dataset.
            dt_Scheme = Nothing

        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException whose message adds this form's
            ' type name and the name of the method where the error arose.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Builds one row per chosen product for each target in the scope set by the three select-all
    ''' checkboxes, then saves them all in one call. With customers unchecked, the rows are
    ''' customers × products. With customers checked and locations unchecked, they are customer
    ''' types × locations × products, or locations × products. With both checked, they are customer
    ''' types × products, or products alone. Returns the service's string, or Nothing when a
    ''' duplicate is found.
    ''' </summary>
    Public Function AddRowtoDataTable(ByVal dsInsert As DataSet) As String
        Try
            ' This business-service object does the save at the end; nothing else in this function
            ' uses it.
            Dim objPMaster As New BusServices.bsBonusMaster
            Dim drScheme As DataRow
            Dim drScheme_AllLoc As DataRow
            Dim drScheme_AllCT As DataRow
            Dim drScheme_All_Loc_CT As DataRow

            ' Per-customer scope. For example, 2 customers flagged "Y" and 3 products flagged "Y"
            ' give 2 × 3 = 6 rows. If no customer is flagged, no rows are added here.
            If chkSelectAllCustomers.Checked = False Then
                ' Rows - 1 is the last grid row, so row 0 is skipped. If the grid has only row 0,
                ' the loop does not run.
                For cnt_cust As Integer = 1 To FlxCustomer.Rows - 1
                    If FlxCustomer.TextMatrix(cnt_cust, 7) = "Y" Then
                        For cnt_prod As Integer = 1 To FlxProduct.Rows - 1
                            If FlxProduct.TextMatrix(cnt_prod, 8) = "Y" Then
                                ' NewRow only gives the row the table's schema; the row joins the
                                ' table at Rows.Add below.
                                drScheme = dsInsert.Tables(0).NewRow
                                drScheme("SCHEME_TYPE") = cmbscheme_type.SelectedItem.col2
                                ' The date is formatted as MM/dd/yyyy and wrapped in single
                                ' quotes, so the stored text already carries its own quotes for
                                ' whatever reads it.
                                drScheme("FROM_DT") = "'" & Format(Me.dtpfrom_dt.Value, "MM/dd/yyyy") & "'"
                                drScheme("UPTO_DT") = "'" & Format(Me.dtpupto_dt.Value, "MM/dd/yyyy") & "'"
                                drScheme("SCHEME_BASE_DT") = "D"
                                ' When the picker's Text is empty, TO_DT becomes just two single
                                ' quotes; otherwise it matches UPTO_DT.
                                drScheme("TO_DT") = "'" & IIf(Me.dtpupto_dt.Text <> "", Format(Me.dtpupto_dt.Value, "MM/dd/yyyy"), "") & "'"
                                drScheme("ISACTIVE") = "Y"

                                drScheme("PROD_ID") = FlxProduct.TextMatrix(cnt_prod, 1)
                                drScheme("PROD_NAME") = FlxProduct.TextMatrix(cnt_prod, 3)
                                ' Val reads leading digits and returns 0 for blank or non-numeric
                                ' text. For example, "12abc" gives 12 and "" gives 0.
                                drScheme("FROM_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 4))
                                drScheme("UPTO_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 5))
                                drScheme("BASE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 6))
                                drScheme("FREE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 7))

                                ' In this branch each row carries the customer's own account,
                                ' location, customer type and tax base, taken from that customer's
                                ' grid row.
                                drScheme("ACC_ID") = FlxCustomer.TextMatrix(cnt_cust, 2)
                                drScheme("LOC_ID") = FlxCustomer.TextMatrix(cnt_cust, 1)
                                drScheme("CUST_TYPE_ID") = FlxCustomer.TextMatrix(cnt_cust, 5)
                                drScheme("TAX_BASE") = FlxCustomer.TextMatrix(cnt_cust, 6)

                                ' These checkbox flags are read again for every row, but they
                                ' cannot change during the loop, so all rows get the same values.
                                If chkIsExclusive.Checked = True Then
                                    drScheme("IS_EXCLUSIVE") = "Y"
                                Else
                                    drScheme("IS_EXCLUSIVE") = "N"
                                End If

                                If chkOrderBased.Checked = True Then
                                    drScheme("ISORDERBASED") = "Y"
                                Else
                                    drScheme("ISORDERBASED") = "N"
                                End If

                                ' The discount fields are always zero in every branch. The "0"
                                ' strings convert to 0.0 in the Double columns DISC_RATE and
                                ' DISC_PRICE.
                                drScheme("DISC_RATE") = "0"
                                drScheme("DISC_PRICE") = "0"
                                drScheme("DISC_RATE_BASE") = "0"
                                ' Rows are added in grid order: customer outer, product inner.
                                dsInsert.Tables(0).Rows.Add(drScheme)
                            End If
                        Next
                    End If
                Next
            ElseIf chkSelectAllLocations.Checked = False Then
                ' All customers, specific locations. Unchecked, each customer type flagged "Y" is
                ' paired with each flagged location. For example, 2 types × 3 locations × 4
                ' products give 24 rows.
                If chkSelectAllCustTypes.Checked = False Then
                    ' Any row left unflagged in FlxCustType or FlxLocation drops out of the cross
                    ' product, so no rows are added when either grid has nothing flagged.
                    For cnt_Cust_Typ As Integer = 1 To FlxCustType.Rows - 1
                        If FlxCustType.TextMatrix(cnt_Cust_Typ, 3) = "Y" Then
                            For cnt_Loc As Integer = 1 To FlxLocation.Rows - 1
                                If FlxLocation.TextMatrix(cnt_Loc, 3) = "Y" Then
                                    For cnt_prod As Integer = 1 To FlxProduct.Rows - 1
                                        If FlxProduct.TextMatrix(cnt_prod, 8) = "Y" Then
                                            drScheme_All_Loc_CT = dsInsert.Tables(0).NewRow
                                            drScheme_All_Loc_CT("SCHEME_TYPE") = cmbscheme_type.SelectedItem.col2
                                            drScheme_All_Loc_CT("FROM_DT") = "'" & Format(Me.dtpfrom_dt.Value, "MM/dd/yyyy") & "'"
                                            drScheme_All_Loc_CT("UPTO_DT") = "'" & Format(Me.dtpupto_dt.Value, "MM/dd/yyyy") & "'"
                                            drScheme_All_Loc_CT("SCHEME_BASE_DT") = "D"
                                            drScheme_All_Loc_CT("TO_DT") = "'" & IIf(Me.dtpupto_dt.Text <> "", Format(Me.dtpupto_dt.Value, "MM/dd/yyyy"), "") & "'"

                                            drScheme_All_Loc_CT("ISACTIVE") = "Y"

                                            drScheme_All_Loc_CT("PROD_ID") = FlxProduct.TextMatrix(cnt_prod, 1)
                                            drScheme_All_Loc_CT("PROD_NAME") = FlxProduct.TextMatrix(cnt_prod, 3)
                                            drScheme_All_Loc_CT("FROM_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 4))
                                            drScheme_All_Loc_CT("UPTO_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 5))
                                            drScheme_All_Loc_CT("BASE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 6))
                                            drScheme_All_Loc_CT("FREE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 7))

                                            ' ACC_ID and TAX_BASE hold the four-letter text
                                            ' "NULL", not DBNull, in every branch that is not per
                                            ' customer.
                                            drScheme_All_Loc_CT("ACC_ID") = "NULL"
                                            drScheme_All_Loc_CT("LOC_ID") = FlxLocation.TextMatrix(cnt_Loc, 1)
                                            ' CUST_TYPE_ID comes from the customer-type grid's
                                            ' column 1; LOC_ID on the line above comes from the
                                            ' location grid's column 1.
                                            drScheme_All_Loc_CT("CUST_TYPE_ID") = FlxCustType.TextMatrix(cnt_Cust_Typ, 1)
                                            drScheme_All_Loc_CT("TAX_BASE") = "NULL"

                                            If chkIsExclusive.Checked = True Then
                                                drScheme_All_Loc_CT("IS_EXCLUSIVE") = "Y"
                                            Else
                                                drScheme_All_Loc_CT("IS_EXCLUSIVE") = "N"
                                            End If

                                            If chkOrderBased.Checked = True Then
                                                drScheme_All_Loc_CT("ISORDERBASED") = "Y"
                                            Else
                                                drScheme_All_Loc_CT("ISORDERBASED") = "N"
                                            End If

                                            drScheme_All_Loc_CT("DISC_RATE") = "0"
                                            drScheme_All_Loc_CT("DISC_PRICE") = "0"
                                            drScheme_All_Loc_CT("DISC_RATE_BASE") = "0"
                                            dsInsert.Tables(0).Rows.Add(drScheme_All_Loc_CT)
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                ElseIf chkSelectAllCustTypes.Checked = True Then
                    ' All customers, all customer types, chosen locations: one row per location ×
                    ' product. For example, 3 locations × 4 products give 12 rows.
                    For cnt_Loc As Integer = 1 To FlxLocation.Rows - 1
                        If FlxLocation.TextMatrix(cnt_Loc, 3) = "Y" Then
                            For cnt_prod As Integer = 1 To FlxProduct.Rows - 1
                                If FlxProduct.TextMatrix(cnt_prod, 8) = "Y" Then
                                    drScheme_AllCT = dsInsert.Tables(0).NewRow
                                    drScheme_AllCT("SCHEME_TYPE") = cmbscheme_type.SelectedItem.col2
                                    drScheme_AllCT("FROM_DT") = "'" & Format(Me.dtpfrom_dt.Value, "MM/dd/yyyy") & "'"
                                    drScheme_AllCT("UPTO_DT") = "'" & Format(Me.dtpupto_dt.Value, "MM/dd/yyyy") & "'"
                                    drScheme_AllCT("SCHEME_BASE_DT") = "D"
                                    drScheme_AllCT("TO_DT") = "'" & IIf(Me.dtpupto_dt.Text <> "", Format(Me.dtpupto_dt.Value, "MM/dd/yyyy"), "") & "'"

                                    drScheme_AllCT("ISACTIVE") = "Y"

                                    drScheme_AllCT("PROD_ID") = FlxProduct.TextMatrix(cnt_prod, 1)
                                    drScheme_AllCT("PROD_NAME") = FlxProduct.TextMatrix(cnt_prod, 3)
                                    drScheme_AllCT("FROM_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 4))
                                    drScheme_AllCT("UPTO_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 5))
                                    drScheme_AllCT("BASE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 6))
                                    drScheme_AllCT("FREE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 7))

                                    drScheme_AllCT("ACC_ID") = "NULL"
                                    drScheme_AllCT("LOC_ID") = FlxLocation.TextMatrix(cnt_Loc, 1)
                                    ' Here only LOC_ID carries a real ID; the other scope fields
                                    ' are the text "NULL".
                                    drScheme_AllCT("CUST_TYPE_ID") = "NULL"
                                    drScheme_AllCT("TAX_BASE") = "NULL"

                                    If chkIsExclusive.Checked = True Then
                                        drScheme_AllCT("IS_EXCLUSIVE") = "Y"
                                    Else
                                        drScheme_AllCT("IS_EXCLUSIVE") = "N"
                                    End If

                                    If chkOrderBased.Checked = True Then
                                        drScheme_AllCT("ISORDERBASED") = "Y"
                                    Else
                                        drScheme_AllCT("ISORDERBASED") = "N"
                                    End If

                                    drScheme_AllCT("DISC_RATE") = "0"
                                    drScheme_AllCT("DISC_PRICE") = "0"
                                    drScheme_AllCT("DISC_RATE_BASE") = "0"
                                    dsInsert.Tables(0).Rows.Add(drScheme_AllCT)
                                End If
                            Next
                        End If
                    Next
                End If
            ElseIf chkSelectAllLocations.Checked = True Then
                ' All customers, all locations and all customer types: one row per chosen product,
                ' with every scope field set to "NULL".
                If chkSelectAllCustTypes.Checked = True Then
                    For cnt_prod As Integer = 1 To FlxProduct.Rows - 1
                        If FlxProduct.TextMatrix(cnt_prod, 8) = "Y" Then
                            drScheme_All_Loc_CT = dsInsert.Tables(0).NewRow
                            drScheme_All_Loc_CT("SCHEME_TYPE") = cmbscheme_type.SelectedItem.col2
                            drScheme_All_Loc_CT("FROM_DT") = "'" & Format(Me.dtpfrom_dt.Value, "MM/dd/yyyy") & "'"
                            drScheme_All_Loc_CT("UPTO_DT") = "'" & Format(Me.dtpupto_dt.Value, "MM/dd/yyyy") & "'"
                            drScheme_All_Loc_CT("SCHEME_BASE_DT") = "D"
                            drScheme_All_Loc_CT("TO_DT") = "'" & IIf(Me.dtpupto_dt.Text <> "", Format(Me.dtpupto_dt.Value, "MM/dd/yyyy"), "") & "'"

                            drScheme_All_Loc_CT("ISACTIVE") = "Y"

                            drScheme_All_Loc_CT("PROD_ID") = FlxProduct.TextMatrix(cnt_prod, 1)
                            drScheme_All_Loc_CT("PROD_NAME") = FlxProduct.TextMatrix(cnt_prod, 3)
                            drScheme_All_Loc_CT("FROM_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 4))
                            drScheme_All_Loc_CT("UPTO_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 5))
                            drScheme_All_Loc_CT("BASE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 6))
                            drScheme_All_Loc_CT("FREE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 7))

                            ' With all four scope fields set to "NULL", the row applies the scheme
                            ' to the product alone.
                            drScheme_All_Loc_CT("ACC_ID") = "NULL"
                            drScheme_All_Loc_CT("LOC_ID") = "NULL"
                            drScheme_All_Loc_CT("CUST_TYPE_ID") = "NULL"
                            drScheme_All_Loc_CT("TAX_BASE") = "NULL"

                            If chkIsExclusive.Checked = True Then
                                drScheme_All_Loc_CT("IS_EXCLUSIVE") = "Y"
                            Else
                                drScheme_All_Loc_CT("IS_EXCLUSIVE") = "N"
                            End If

                            If chkOrderBased.Checked = True Then
                                drScheme_All_Loc_CT("ISORDERBASED") = "Y"
                            Else
                                drScheme_All_Loc_CT("ISORDERBASED") = "N"
                            End If


                            drScheme_All_Loc_CT("DISC_RATE") = "0"
                            drScheme_All_Loc_CT("DISC_PRICE") = "0"
                            drScheme_All_Loc_CT("DISC_RATE_BASE") = "0"
                            dsInsert.Tables(0).Rows.Add(drScheme_All_Loc_CT)
                        End If
                    Next
                ElseIf chkSelectAllCustTypes.Checked = False Then
                    ' All customers and all locations, specific customer types: one row per
                    ' customer type × product. For example, 2 types × 4 products give 8 rows, with
                    ' LOC_ID set to "NULL".
                    For cnt_Cust_Typ As Integer = 1 To FlxCustType.Rows - 1
                        If FlxCustType.TextMatrix(cnt_Cust_Typ, 3) = "Y" Then
                            For cnt_prod As Integer = 1 To FlxProduct.Rows - 1
                                If FlxProduct.TextMatrix(cnt_prod, 8) = "Y" Then
                                    drScheme_AllLoc = dsInsert.Tables(0).NewRow
                                    drScheme_AllLoc("SCHEME_TYPE") = cmbscheme_type.SelectedItem.col2
                                    drScheme_AllLoc("FROM_DT") = "'" & Format(Me.dtpfrom_dt.Value, "MM/dd/yyyy") & "'"
                                    drScheme_AllLoc("UPTO_DT") = "'" & Format(Me.dtpupto_dt.Value, "MM/dd/yyyy") & "'"
                                    drScheme_AllLoc("SCHEME_BASE_DT") = "D"
                                    drScheme_AllLoc("TO_DT") = "'" & IIf(Me.dtpupto_dt.Text <> "", Format(Me.dtpupto_dt.Value, "MM/dd/yyyy"), "") & "'"

                                    drScheme_AllLoc("ISACTIVE") = "Y"

                                    drScheme_AllLoc("PROD_ID") = FlxProduct.TextMatrix(cnt_prod, 1)
                                    drScheme_AllLoc("PROD_NAME") = FlxProduct.TextMatrix(cnt_prod, 3)
                                    drScheme_AllLoc("FROM_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 4))
                                    drScheme_AllLoc("UPTO_SLAB") = Val(FlxProduct.TextMatrix(cnt_prod, 5))
                                    drScheme_AllLoc("BASE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 6))
                                    drScheme_AllLoc("FREE_VALUE") = Val(FlxProduct.TextMatrix(cnt_prod, 7))

                                    drScheme_AllLoc("ACC_ID") = "NULL"
                                    drScheme_AllLoc("LOC_ID") = "NULL"
                                    ' Only CUST_TYPE_ID carries a real ID in this branch.
                                    drScheme_AllLoc("CUST_TYPE_ID") = FlxCustType.TextMatrix(cnt_Cust_Typ, 1)
                                    drScheme_AllLoc("TAX_BASE") = "NULL"

                                    If chkIsExclusive.Checked = True Then
                                        drScheme_AllLoc("IS_EXCLUSIVE") = "Y"
                                    Else
                                        drScheme_AllLoc("IS_EXCLUSIVE") = "N"
                                    End If

                                    If chkOrderBased.Checked = True Then
                                        drScheme_AllLoc("ISORDERBASED") = "Y"
                                    Else
                                        drScheme_AllLoc("ISORDERBASED") = "N"
                                    End If


                                    drScheme_AllLoc("DISC_RATE") = "0"
                                    drScheme_AllLoc("DISC_PRICE") = "0"
                                    drScheme_AllLoc("DISC_RATE_BASE") = "0"
                                    dsInsert.Tables(0).Rows.Add(drScheme_AllLoc)
                                End If
                            Next
                        End If
                    Next
                End If
            End If

            ' Runs after every row is built and before anything is saved. When it returns True,
            ' the function leaves without calling the service, and its String result stays
            ' Nothing.
            If IsDuplicateScheme(dsInsert) = True Then
                Exit Function
            End If

            ' All rows go to the service in one call, along with the session globals: company,
            ' location, gStrLOBCode, user, login date, IP address and system name. The service's
            ' returned string becomes this function's result.
            AddRowtoDataTable = objPMaster.InsertMultipleSchemes(gStrCompCode, gStrLocCode, _
                                                            gStrLOBCode, gstrUserId, _
                                                            gStrLoginDate, _
                                                            gstrSystemIPAddress, dsInsert, _
                                                            gstrSystemName)

        Catch ex As Exception
            ' The message of the original error is kept, and the type name and the failing
            ' method's name are appended.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Checks, in this order, the scheme type, the from date, the to date, the date order and at
    ''' least one chosen product. It shows a message for the first check that fails and stops there.
    ''' Because Exit Function leaves the Boolean result at its default, any failure returns False;
    ''' only reaching the end returns True. Customer, location and customer-type choices are not
    ''' checked here.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        Try
            Dim l_bln_is_valid_product As Boolean
            Dim l_int_cnt As Integer

            ' Both conditions are tested, so a combo with no selected item, or with empty text, is
            ' rejected.
            If Me.cmbscheme_type.SelectedItem Is Nothing Or Me.cmbscheme_type.Text = "" Then
                MsgBox("Select Scheme Type", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            ' A DateTimePicker's Checked state reflects its checkbox, so an unticked picker counts
            ' as no date even though Value still holds one.
            If Me.dtpfrom_dt.Checked = False Then
                MsgBox("Select From date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            If Me.dtpupto_dt.Checked = False Then
                MsgBox("Select To date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            If Me.dtpfrom_dt.Checked = True And Me.dtpupto_dt.Checked = True Then
                ' DateDiff by day gives a negative number only when the to date falls before the
                ' from date. For example, from day 10 to day 9 gives -1, which is rejected, while
                ' the same day gives 0, which passes.
                If DateDiff(DateInterval.Day, Me.dtpfrom_dt.Value, Me.dtpupto_dt.Value) < 0 Then
                    MsgBox("To Date should be greater than From date", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    Exit Function
                End If
            End If

            ' The scan stops at the first product row with "Y" in column 8; row 0 is skipped, as
            ' in the row-building loops.
            For l_int_cnt = 1 To Me.FlxProduct.Rows - 1
                If Me.FlxProduct.TextMatrix(l_int_cnt, 8) = "Y" Then
                    l_bln_is_valid_product = True
                    Exit For
                End If
            Next l_int_cnt

            ' If no product is flagged, or the grid has no rows after row 0, the flag stays False
            ' and the form is rejected.
            If l_bln_is_valid_product = False Then
                MsgBox("Please Select atleast one Product", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            ' This is reached only after every check above has passed.
            ValidateForm = True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Function
End Class
