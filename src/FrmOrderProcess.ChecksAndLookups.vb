Imports BusServices.WsOrdProcess
Imports Utilities
Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flags partly filled search criteria: a field counts as missing only when another one is
    ''' filled, so an all-empty form passes. Checks run in the order Team, Customer Type, Customer
    ''' Name, and the first hit sets MSTR and returns True.
    ''' </summary>
    Private Function IsAnyBlank() As Boolean
        Try
            If Not CmbLob Is Nothing Then
                If TranType = "INV" Then
                    If ((Trim(CmbLob.Text) = "") And ((Trim(cmbCustType.Text) <> "") Or (Trim(CmbCustName.Text) <> ""))) Then
                        MSTR = "Team"
                        Return True
                    End If
                End If
                ' For STN the customer type plays no part; only the customer name can make a blank
                ' team an error.
                If TranType = "STN" Then
                    If ((Trim(CmbLob.Text) = "") And ((Trim(CmbCustName.Text) <> ""))) Then
                        MSTR = "Team"
                        Return True
                    End If
                End If
            End If
            If TranType = "INV" Then
                If Not cmbCustType Is Nothing Then
                    If ((Trim(cmbCustType.Text) = "") And ((Trim(CmbLob.Text) <> "") Or (Trim(CmbCustName.Text) <> ""))) Then
                        MSTR = "Customer Type"
                        Return True
                    End If
                End If
            End If
            If Not CmbCustName Is Nothing Then
                If TranType = "INV" Then
                    If ((Trim(CmbCustName.Text) = "") And ((Trim(CmbLob.Text) <> "") Or (Trim(cmbCustType.Text) <> ""))) Then
                        MSTR = "Customer Name"
                        Return True
                    End If
                End If
                If TranType = "STN" Then
                    ' For STN a blank customer name with a team set is allowed when an invoice
                    ' count has been typed.
                    If ((Trim(CmbCustName.Text) = "") And ((Trim(CmbLob.Text) <> "")) And (Trim(TxtNoOfInv.Text) = "")) Then
                        MSTR = "Customer Name"
                        Return True
                    End If
                End If
            End If
            ' The empty Then branch returns True without setting MSTR when a team is set, the name
            ' is blank and the count text is non-empty but Val gives 0. For example, team "X",
            ' name "" and count "0" passes the STN check above and lands here. Every other case
            ' enables CmdView and returns False.
            If Not (Trim(CmbLob.Text) = "") And Trim(CmbCustName.Text) = "" And Not (Trim(TxtNoOfInv.Text) = "") And Val(TxtNoOfInv.Text) = 0 Then
            Else
                CmdView.Enabled = mblnCanFind
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Only the message and the failing method's name are carried into the new exception,
            ' prefixed by the form's type name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Loads bank rows for the location, company and account, and fills both the bank-name and
    ''' branch combos from the same DataSet. Returns True when at least one row came back.
    ''' </summary>
    Private Function FillBankDtls(ByVal StrLocId As String, ByVal StrComId As String, ByVal strAccId As String) As Boolean
        Dim BankDs As New DataSet
        Dim bsParam As New OrdProcPar
        Dim StrSearch As String()
        Dim utils As New Utilities.Utilities
        Dim StrSearch_Branch As String()
        Try
            icmbBank_Name.Items.Clear()
            icmbBank_Branch.Items.Clear()
            BankDs = ObjBsOrdProc.BankDtls(StrLocId, StrComId, strAccId, bsParam)
            If BankDs.Tables(0).Rows.Count > 0 Then
                ' Both column sets use ACC_ID as the second entry; the name list passes an empty
                ' fourth entry while the branch list passes bank_acno.
                StrSearch = New String() {"Bank_name", "ACC_ID", "bank_acno", ""}
                utils.Fill_IBISCombo(icmbBank_Name, BankDs, StrSearch)
                StrSearch_Branch = New String() {"Bank_branch", "ACC_ID", "bank_name", "bank_acno"}
                utils.Fill_IBISCombo(icmbBank_Branch, BankDs, StrSearch_Branch)
                FillBankDtls = True
            Else
                ' With zero rows both combos stay empty after the Clear above. Tables(0) must
                ' exist or an exception is raised.
                FillBankDtls = False
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        bsParam = Nothing
        BankDs = Nothing
        utils = Nothing
    End Function
    ''' <summary>
    ''' Works on the grid's current Row, so the caller must position it first. Column 31 becomes "Y"
    ''' only when column 10 is neither blank nor "0" and columns 11 and 12 are non-blank. For
    ''' example, "0" in column 10 clears the flag.
    ''' </summary>
    Private Function IsNewLr() As Boolean
        Try
            With FgrInvoice
                If (Trim(.TextMatrix(.Row, 10)) <> "0") And Trim(.TextMatrix(.Row, 10)) <> "" And Trim(.TextMatrix(.Row, 11)) <> "" And Trim(.TextMatrix(.Row, 12)) <> "" Then
                    .TextMatrix(.Row, 31) = "Y"
                Else
                    .TextMatrix(.Row, 31) = ""
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function
    ''' <summary>
    ''' Hides the shipment and discount entry controls and disables the bank-detail and BtnRev
    ''' buttons; nothing here shows them again.
    ''' </summary>
    Private Sub HideControls()
        Me.TxtLrNo.Visible = False
        Me.DtpLr.Visible = False
        Me.TxtShiper.Visible = False
        Me.CmbTransport.Visible = False
        BtnBankDtl.Enabled = False
        BtnRev.Enabled = False
        Me.TxtCashDisc.Visible = False
        Me.TxtFreight.Visible = False
        Me.TxtRoadPermit.Visible = False
        Me.txtCashDiscPer.Visible = False
        Me.cmbRoadPermit.Visible = False
        Me.txtCSTDiscount.Visible = False
        Me.TxtVehicleNo.Visible = False
    End Sub
    ''' <summary>
    ''' Returns True when the service returns any row for the document id.
    ''' </summary>
    Private Function IsLrUpdated(ByVal strDoc_id As String) As Boolean
        Try
            Dim LrDs As New DataSet
            Dim bsParam As New OrdProcPar

            LrDs = ObjBsOrdProc.IsLrUpdated(strDoc_id, bsParam)
            If LrDs.Tables(0).Rows.Count > 0 Then
                IsLrUpdated = True
            Else
                IsLrUpdated = False
            End If
            LrDs = Nothing
            bsParam = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Reads LOADING_RATE from the first row for the global location and company codes. A
    ''' non-numeric value gives 0 and leaves IsSaveCanceled alone, while an empty result gives 0 and
    ''' sets IsSaveCanceled.
    ''' </summary>
    Private Function GetPlanLoadingRate() As Double
        Try
            Dim LordateDs As New DataSet
            Dim bsParam As New OrdProcPar

            LordateDs = ObjBsOrdProc.GetPlanLoadingRate(gStrLocCode, gStrCompCode, bsParam)
            If LordateDs.Tables(0).Rows.Count > 0 Then
                ' IIf evaluates both branches, and the Object it returns is converted to Double on
                ' assignment.
                GetPlanLoadingRate = IIf(IsNumeric(LordateDs.Tables(0).Rows(0)("LOADING_RATE")), LordateDs.Tables(0).Rows(0)("LOADING_RATE"), 0)
            Else
                GetPlanLoadingRate = 0
                IsSaveCanceled = True
            End If
            LordateDs = Nothing
            bsParam = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function


End Class
