' Lets a user approve or reject documents of several types through the BusServices approval-matrix
' service. The choices cascade. Changing cmbDocType rebuilds the sub-type list. Validating the
' LOB, type or sub-type combo calls FillLocation, which records the user's LEVEL_ID in
' strLEVEL_ID. Validating a location loads customers, and validating a customer loads document
' numbers. cmdView turns those choices into a condition fragment and binds the matching documents
' to dgDetails with Approve, Approved By and Remarks columns. Approve and reject pack the rows
' marked Y through AddGridToDataset and send them with strLEVEL_ID and the session globals. The
' Details and Scan Doc buttons open Panel3 with the document lines or Panel4 with scanned pages.
Imports DosPrinting.DosPrinter
Imports DosPrinting.PrintDosReport
Imports Microsoft.Office.Interop
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Imports System.EventArgs
Imports System.Drawing
Imports System.Windows.Forms

Public Class FrmApproval

    ''' <summary>
    ''' Menu item key that must be set before the form loads; Load hands it to SetRightsAndlabels1
    ''' together with the permission flags below.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Permission flags passed to SetRightsAndlabels1 in Load; mblnCanFind enables cmdView, and
    ''' once cmdView has loaded rows mblnCanAdd enables approval and mblnCanDelete enables
    ''' rejection.
    ''' </summary>
    Private mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint As Boolean
    ''' <summary>
    ''' Row count of the NoOfLevels table from the most recent GetLevelsAndLocations call, refreshed
    ''' by FillLocation and again by cmbLocation_Validated.
    ''' </summary>
    Private intNoOfLevels As Integer
    ''' <summary>
    ''' LEVEL_ID read from a Location row. It is sent to GetCustomersAndDocNo and to the approve and
    ''' reject calls. It also names a grid column that cmdView hides, and from its sixth character
    ''' on it gives the level at which LEVEL columns start being hidden. It keeps its last value
    ''' when a lookup finds no matching row.
    ''' </summary>
    Private strLEVEL_ID As String
    ''' <summary>
    ''' Scanned pages for the document whose Scan Doc button was last clicked; each row of table 0
    ''' holds one page's bytes in column ATTACHMENT. cmdClose sets it back to Nothing.
    ''' </summary>
    Private objScanData As DataSet
    ''' <summary>
    ''' Zero-based row index into objScanData.Tables(0) of the page shown in PictureBox1; set to 0
    ''' on each attachment click and on close, and moved by one by cmdNext and cmdLast.
    ''' </summary>
    Private IntImgCount As Integer
    ''' <summary>
    ''' Parameter text read in Load; only the exact value TRUE makes cmdView add the Scan Doc button
    ''' column for type R.
    ''' </summary>
    Private AttachScanDocForRGA As String
    ''' <summary>
    ''' Parameter text read in Load; the exact value TRUE replaces the service reasons for type R
    ''' with the two fixed entries S and NS.
    ''' </summary>
    Private CriteriaForRGAApproval As String
    ''' <summary>
    ''' Parameter text read in Load; TRUE adds sub-type 6 for type O, changes the O grid headings
    ''' and switches cmdView to the other credit limit increment formula.
    ''' </summary>
    Private gstrFreeLimitInHierarchyMaster As String

    Private Sub FrmApproval_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmApproval_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

    ''' <summary>
    ''' Reads the three parameters for the current company, LOB and location first, because
    ''' cmbDocType_SelectedIndexChanged and cmdView test them. It then applies rights and fills the
    ''' combos. Approve and reject stay disabled until cmdView returns rows.
    ''' </summary>
    Private Sub FrmApproval_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objWSMISC As New BusServices.bsMiscelleanous
            Dim strFilePath_IbisParameter As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            AttachScanDocForRGA = objWSMISC.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "AttachScanDocForRGA", strFilePath_IbisParameter, "")
            gstrFreeLimitInHierarchyMaster = objWSMISC.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrFreeLimitInHierarchyMaster", strFilePath_IbisParameter, "")
            CriteriaForRGAApproval = objWSMISC.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "CriteriaForRGAApproval", strFilePath_IbisParameter, "")

            ' The flags passed here are the ones later used to enable cmdView, cmdApproveOK and
            ' cmdReject.
            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            cmdView.Enabled = mblnCanFind
            cmdApproveOK.Enabled = False
            cmdReject.Enabled = False

            ' FillCombo adds Sales Order (value O) as the first DocType row, so index 0 selects
            ' type O. The sub-type and location start with nothing chosen, so the user must pick
            ' them before the Validated handlers load the dependent lists.
            FillCombo()
            cmbDocType.SelectedIndex = 0
            cmbDocSubType.SelectedIndex = -1
            cmbLOB.SelectedIndex = 0
            cmbLocation.SelectedIndex = -1
            ' Panel3 is the document detail panel opened from the Details button; it starts hidden
            ' and cmdOk hides it again.
            Panel3.Visible = False
            IntImgCount = 0
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Binds cmbLOB and cmbLocation from the service tables LOB and LOCATION when they have rows.
    ''' It also builds an in-memory DocType table whose one-letter Source_ID values drive every
    ''' later Select Case on cmbDocType.SelectedValue. Errors are rethrown as ApplicationException
    ''' carrying the message, the form's type name and the failing method name, and Load shows them.
    ''' </summary>
    Private Sub FillCombo()
        Try
            Dim dsCombo As New DataSet
            Dim objComInfo As New DataSet
            Dim dsLoc As New DataSet
            Dim objLogin As New BusServices.bsLoginData
            Dim objWSApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim dr As DataRow
            Dim dt As DataTable

            objComInfo = objWSApp.GetLOBInfo(gStrCompCode)
            ' The location list bound from this call is replaced by FillLocation as soon as
            ' cmbLOB, cmbDocType or cmbDocSubType is validated.
            dsLoc = objLogin.GetLocationInfo(gStrCompCode, "%")
            If objComInfo.Tables("LOB").Rows.Count > 0 Then
                cmbLOB.DataSource = objComInfo.Tables("LOB")
                cmbLOB.ValueMember = "LOB_ID"
                cmbLOB.DisplayMember = "LOB_NAME"
            End If

            If dsLoc.Tables("LOCATION").Rows.Count > 0 Then
                cmbLocation.DataSource = dsLoc.Tables("LOCATION")
                cmbLocation.ValueMember = "LOC_ID"
                cmbLocation.DisplayMember = "LOC_NAME"
            End If

            objComInfo = Nothing
            objLogin = Nothing
            dsLoc = Nothing

            ' Both columns default to empty strings; rows are added in display order, so the order
            ' below is the order the user sees.
            dt = dsCombo.Tables.Add("DocType")
            dt.Columns.Add("Name", Type.GetType("System.String"))
            dt.Columns("Name").DefaultValue = ""
            dt.Columns.Add("Source_ID", Type.GetType("System.String"))
            dt.Columns("Source_ID").DefaultValue = ""

            ' Source_ID O for Sales Order is the value that switches cmdView, AddGridToDataset and
            ' the detail panel to their credit-limit layout and rules.
            dr = dsCombo.Tables(0).NewRow
            dr.Item("Name") = "Sales Order"
            dr.Item("Source_ID") = "O"
            dsCombo.Tables(0).Rows.Add(dr)

            dr = dsCombo.Tables(0).NewRow
            dr.Item("Name") = "Return Goods Advice"
            dr.Item("Source_ID") = "R"
            dsCombo.Tables(0).Rows.Add(dr)

            dr = dsCombo.Tables(0).NewRow
            dr.Item("Name") = "Credit Note"
            dr.Item("Source_ID") = "C"
            dsCombo.Tables(0).Rows.Add(dr)

            dr = dsCombo.Tables(0).NewRow
            dr.Item("Name") = "Debit Note"
            dr.Item("Source_ID") = "D"
            dsCombo.Tables(0).Rows.Add(dr)

            dr = dsCombo.Tables(0).NewRow
            dr.Item("Name") = "Purchase Return"
            dr.Item("Source_ID") = "P"
            dsCombo.Tables(0).Rows.Add(dr)

            ' DataSource is assigned before ValueMember. While ValueMember is still empty,
            ' cmbDocType_SelectedIndexChanged skips its rebuild.
            cmbDocType.DataSource = dsCombo.Tables("DocType")
            cmbDocType.ValueMember = "Source_ID"
            cmbDocType.DisplayMember = "Name"

            dsCombo = Nothing

        Catch ex As Exception
            ' The rethrown message names this form and method, so Load's message box shows where
            ' the binding failed.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name())
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds cmbDocSubType for the chosen type and clears dgDetails and the detail panel, since
    ''' earlier results belong to another type. Types R, C, D and P take their reasons from
    ''' GetDocSubType. S, F and O get fixed lists built here, whose ID values later reach the
    ''' service as the sub-type.
    ''' </summary>
    Private Sub cmbDocType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.SelectedIndexChanged
        Try
            Dim ds As New DataSet
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim dt As DataTable
            Dim dt1 As DataTable
            Dim dt2 As DataTable
            Dim dt3 As DataTable
            Dim dr As DataRow

            ' Sending Panel3 to the back hides an open detail view behind the grid without
            ' changing its Visible flag.
            Panel3.SendToBack()
            cmbDocSubType.DataSource = Nothing
            dgDetails.DataSource = Nothing
            dgDetails.Columns.Clear()

            ' During FillCombo's binding, SelectedValue would not yet be a Source_ID, so the whole
            ' rebuild waits until ValueMember is set.
            If cmbDocType.ValueMember <> "" Then

                Select Case cmbDocType.SelectedValue
                    Case "R", "C", "D", "P"
                        ' Purchase Return (P) is given the reason list of type R.
                        If cmbDocType.SelectedValue = "P" Then
                            ds = objWsApp.GetDocSubType("R")
                        Else
                            ds = objWsApp.GetDocSubType(cmbDocType.SelectedValue)
                        End If

                        If cmbDocType.SelectedValue = "C" Then
                            ' RowFilter only affects DefaultView. The C branch below binds
                            ' DefaultView.ToTable, so reason C000004 is left out of the combo,
                            ' while the other types bind with an empty filter.
                            ds.Tables("docSubType").DefaultView.RowFilter = "Reason_id<>'C000004'"
                        Else
                            ds.Tables("docSubType").DefaultView.RowFilter = ""
                        End If

                        ' With the parameter TRUE, a second table with the fixed reasons S and NS
                        ' is added to the same DataSet and bound instead of the service reasons.
                        If cmbDocType.SelectedValue = "R" And CriteriaForRGAApproval = "TRUE" Then

                            dt1 = ds.Tables.Add("DocSubType1")
                            dt1.Columns.Add("Reason_id", Type.GetType("System.String"))
                            dt1.Columns("Reason_id").DefaultValue = ""
                            dt1.Columns.Add("Reason_Name", Type.GetType("System.String"))
                            dt1.Columns("Reason_Name").DefaultValue = ""

                            dr = ds.Tables("DocSubType1").NewRow
                            dr.Item("Reason_Name") = "Saleable"
                            dr.Item("Reason_id") = "S"
                            ds.Tables("docSubType1").Rows.Add(dr)

                            dr = ds.Tables("DocSubType1").NewRow
                            dr.Item("Reason_Name") = "Non Saleable"
                            dr.Item("Reason_id") = "NS"
                            ds.Tables("docSubType1").Rows.Add(dr)

                            If ds.Tables("docSubType1").Rows.Count > 0 Then
                                cmbDocSubType.DataSource = ds.Tables("docSubType1")
                                cmbDocSubType.ValueMember = "Reason_id"
                                cmbDocSubType.DisplayMember = "Reason_Name"
                            End If

                        Else
                            If ds.Tables("docSubType").Rows.Count > 0 Then
                                ' ToTable copies the filtered view, so the combo lists only rows
                                ' that passed the RowFilter set above.
                                cmbDocSubType.DataSource = ds.Tables("docSubType").DefaultView.ToTable
                                cmbDocSubType.ValueMember = "Reason_id"
                                cmbDocSubType.DisplayMember = "Reason_Name"
                            End If
                        End If

                    ' ds is still the empty DataSet created at the top here, so Tables(0) is the
                    ' table just added. The later lookup by docSubType finds it because DataSet
                    ' table names match without regard to case when only one table has that name.
                    Case "S"
                        dt = ds.Tables.Add("DocSubType")
                        dt.Columns.Add("Name", Type.GetType("System.String"))
                        dt.Columns("Name").DefaultValue = ""
                        dt.Columns.Add("ID", Type.GetType("System.String"))
                        dt.Columns("ID").DefaultValue = ""

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Expiry"
                        dr.Item("ID") = "SAME"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Shortage"
                        dr.Item("ID") = "SAMH"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Excess"
                        dr.Item("ID") = "SAMX"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Breakage/Damage"
                        dr.Item("ID") = "SAMD"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Sample"
                        dr.Item("ID") = "SAMS"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Batch Transfer"
                        dr.Item("ID") = "SAMB"
                        ds.Tables(0).Rows.Add(dr)

                        If ds.Tables("docSubType").Rows.Count > 0 Then
                            cmbDocSubType.DataSource = ds.Tables("docSubType")
                            cmbDocSubType.ValueMember = "ID"
                            cmbDocSubType.DisplayMember = "Name"
                        End If

                    ' Same pattern as the S branch: a two-row fixed list whose ID column becomes
                    ' the combo value.
                    Case "F"
                        dt2 = ds.Tables.Add("DocSubType")
                        dt2.Columns.Add("Name", Type.GetType("System.String"))
                        dt2.Columns("Name").DefaultValue = ""
                        dt2.Columns.Add("ID", Type.GetType("System.String"))
                        dt2.Columns("ID").DefaultValue = ""

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Stand Alone FRC"
                        dr.Item("ID") = "SAMF"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "RGA FRC"
                        dr.Item("ID") = "SAMR"
                        ds.Tables(0).Rows.Add(dr)

                        If ds.Tables("docSubType").Rows.Count > 0 Then
                            cmbDocSubType.DataSource = ds.Tables("docSubType")
                            cmbDocSubType.ValueMember = "ID"
                            cmbDocSubType.DisplayMember = "Name"
                        End If

                    ' Sub-type IDs for type O mix a text code (CQBC) with the numbers 1, 2, 5 and
                    ' 6. cmdView tests CQBC and 5 by value to decide which amount columns stay
                    ' hidden.
                    Case "O"
                        dt3 = ds.Tables.Add("DocSubType")
                        dt3.Columns.Add("Name", Type.GetType("System.String"))
                        dt3.Columns("Name").DefaultValue = ""
                        dt3.Columns.Add("ID", Type.GetType("System.String"))
                        dt3.Columns("ID").DefaultValue = ""

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Cheque Bounce"
                        dr.Item("ID") = "CQBC"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "Overdue"
                        dr.Item("ID") = "1"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "CreditLimit"
                        dr.Item("ID") = "2"
                        ds.Tables(0).Rows.Add(dr)

                        dr = ds.Tables(0).NewRow
                        dr.Item("Name") = "DispatchLimit"
                        dr.Item("ID") = "5"
                        ds.Tables(0).Rows.Add(dr)

                        ' The sixth entry, ID 6, exists only when the free-limit parameter is
                        ' TRUE; cmdView switches headings and formula on the same test.
                        If gstrFreeLimitInHierarchyMaster = "TRUE" Then
                            dr = ds.Tables(0).NewRow
                            dr.Item("Name") = "Non Budgeted Free Limit"
                            dr.Item("ID") = "6"
                            ds.Tables(0).Rows.Add(dr)
                        End If

                        If ds.Tables("docSubType").Rows.Count > 0 Then
                            cmbDocSubType.DataSource = ds.Tables("docSubType")
                            cmbDocSubType.ValueMember = "ID"
                            cmbDocSubType.DisplayMember = "Name"
                        End If

                End Select
            End If

            ' Every type change leaves no sub-type selected. FillLocation, cmdView and
            ' cmdApproveOK then send an empty or Nothing sub-type, while cmdReject refuses that
            ' for every type except O.
            cmbDocSubType.SelectedIndex = -1
            ds = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when cmbLOB, cmbDocType or cmbDocSubType is validated. It fetches approval levels and
    ''' locations for the current selection and gstrUserId, rebinds cmbLocation and records
    ''' strLEVEL_ID. cmbLocation and cmbCustomer are unbound first, so an early exit or a failure
    ''' leaves them empty rather than listing values from an earlier selection.
    ''' </summary>
    Private Sub FillLocation()
        Try
            Dim objWsApp As BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim ds As DataSet
            Dim strDocSubTypeArray As String
            cmbLocation.DataSource = Nothing
            cmbCustomer.DataSource = Nothing

            If cmbLOB.SelectedItem Is Nothing Then Exit Sub
            If cmbDocType.SelectedItem Is Nothing Then Exit Sub

            ' Only type O turns a missing sub-type into an empty string. For other types
            ' SelectedValue is passed as it is, which is Nothing when no sub-type is selected.
            If cmbDocSubType.SelectedItem Is Nothing And cmbDocType.SelectedValue = "O" Then
                strDocSubTypeArray = ""
            Else
                strDocSubTypeArray = cmbDocSubType.SelectedValue
            End If

            objWsApp = New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ds = New DataSet
            ds = objWsApp.GetLevelsAndLocations(gStrCompCode, cmbLOB.SelectedValue, gStrLocCode, cmbDocType.SelectedValue, strDocSubTypeArray, gstrUserId)
            intNoOfLevels = ds.Tables("NoOfLevels").Rows.Count

            ' A gStrLocCode other than HDOF limits the list to that one location; for example X01
            ' gives the filter LOC_ID='X01'. HDOF sees every location returned.
            If gStrLocCode <> "HDOF" Then
                ds.Tables("Location").DefaultView.RowFilter = "LOC_ID='" & gStrLocCode & "'"
            Else
                ds.Tables("Location").DefaultView.RowFilter = ""
            End If

            If ds.Tables("Location").DefaultView.Count > 0 Then
                cmbLocation.DataSource = ds.Tables("Location").DefaultView.ToTable
                cmbLocation.DisplayMember = "LOC_NAME"
                cmbLocation.ValueMember = "LOC_ID"
                ' The LEVEL_ID of the first visible location row becomes the working level.
                ' cmbLocation_Validated later replaces it with the level of the location actually
                ' chosen.
                strLEVEL_ID = ds.Tables("Location").DefaultView(0).Item("LEVEL_ID")
            End If
            ' No location is preselected, so customers load only after the user picks one and
            ' leaves cmbLocation.
            cmbLocation.SelectedIndex = -1

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Changing LOB clears the results and puts cmbDocType back on its first entry, which rebuilds
    ''' the sub-type list when the index actually changes. Locations are refetched separately when
    ''' cmbLOB is validated.
    ''' </summary>
    Private Sub cmbLOB_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOB.SelectedIndexChanged
        Try
            dgDetails.DataSource = Nothing
            dgDetails.Columns.Clear()
            Panel3.SendToBack()

            If cmbDocType.Items.Count > 0 Then cmbDocType.SelectedIndex = 0
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' A new sub-type invalidates the grid and the detail panel; its locations are reloaded only
    ''' when cmbDocSubType is validated.
    ''' </summary>
    Private Sub cmbDocSubType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocSubType.SelectedIndexChanged
        Try
            dgDetails.DataSource = Nothing
            dgDetails.Columns.Clear()
            Panel3.SendToBack()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Validated fires whenever focus leaves the combo after validation, so locations are refetched
    ''' each time the user moves away, even if the value did not change.
    ''' </summary>
    Private Sub cmbLOB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLOB.Validated
        Try
            FillLocation()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same refresh as for cmbLOB, so a changed sub-type gets its own level and location list.
    ''' </summary>
    Private Sub cmbDocSubType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocSubType.Validated
        Try
            FillLocation()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same refresh for a changed document type, which may return a different set of levels and
    ''' locations.
    ''' </summary>
    Private Sub cmbDocType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocType.Validated
        Try
            FillLocation()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Picking another location discards the grid; customers are loaded only by
    ''' cmbLocation_Validated.
    ''' </summary>
    Private Sub cmbLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.SelectedIndexChanged
        dgDetails.DataSource = Nothing
        dgDetails.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Loads the customers that have documents at the chosen location. It calls
    ''' GetLevelsAndLocations again so that strLEVEL_ID comes from the Location row of the selected
    ''' LOC_ID, not from the first row FillLocation saw. It then queries GetCustomersAndDocNo at
    ''' that level.
    ''' </summary>
    Private Sub cmbLocation_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocation.Validated
        Try
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim ds As New DataSet
            Dim ds1 As DataSet
            Dim strLocName As String
            cmbCustomer.DataSource = Nothing
            If cmbLocation.SelectedItem Is Nothing Then Exit Sub

            ds1 = New DataSet
            ds1 = objWsApp.GetLevelsAndLocations(gStrCompCode, cmbLOB.SelectedValue, gStrLocCode, cmbDocType.SelectedValue, cmbDocSubType.SelectedValue, gstrUserId)
            intNoOfLevels = ds1.Tables("NoOfLevels").Rows.Count
            ds1.Tables("Location").DefaultView.RowFilter = "LOC_ID='" & cmbLocation.SelectedValue & "'"
            ' If the selected LOC_ID is not among the returned rows, strLEVEL_ID keeps the value
            ' FillLocation stored.
            If ds1.Tables("Location").DefaultView.Count > 0 Then strLEVEL_ID = ds1.Tables("Location").DefaultView(0).Item("LEVEL_ID")

            ' The condition is passed to the service as text. Single quotes in the value are
            ' doubled and & "" turns Nothing into an empty string, so a LOC_ID of A'B becomes
            ' 'A''B'.
            strLocName = " AND SndApproval.LOC_ID='" & Replace(cmbLocation.SelectedValue & "", "'", "''") & "'"

            ds = objWsApp.GetCustomersAndDocNo(gStrCompCode, cmbLOB.SelectedValue, gStrLocCode, cmbDocType.SelectedValue, cmbDocSubType.SelectedValue, strLEVEL_ID, strLocName)
            If ds.Tables("Customer").DefaultView.Count > 0 Then
                ' ToTable(True, ACC_ID, ACC_NAME) keeps distinct customer pairs. The same Customer
                ' table supplies one row per document to cmbDocNo and cmdView, so a customer with
                ' three documents would otherwise appear three times.
                cmbCustomer.DataSource = ds.Tables("Customer").DefaultView.ToTable(True, "ACC_ID", "ACC_NAME")
                cmbCustomer.DisplayMember = "ACC_NAME"
                cmbCustomer.ValueMember = "ACC_ID"
            End If

            ' No customer is preselected; cmdView treats an empty customer as no customer filter.
            cmbCustomer.SelectedIndex = -1

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Picking another customer discards the grid; document numbers load in cmbCustomer_Validated.
    ''' </summary>
    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.SelectedIndexChanged
        dgDetails.DataSource = Nothing
        dgDetails.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Narrows the list to one customer and binds cmbDocNo to that customer's documents, showing
    ''' USER_DOC_NO and keeping DOC_ID as the value. It uses the strLEVEL_ID left by the location
    ''' step.
    ''' </summary>
    Private Sub cmbCustomer_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomer.Validated
        Try
            Dim objWsApp As New BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim ds As New DataSet
            Dim strLocName As String
            cmbDocNo.DataSource = Nothing

            If cmbLocation.SelectedItem Is Nothing Then Exit Sub
            If cmbCustomer.SelectedItem Is Nothing Then Exit Sub

            ' Both values are quote-doubled the same way as in cmbLocation_Validated before being
            ' joined into the condition.
            strLocName = " AND SndApproval.LOC_ID='" & Replace(cmbLocation.SelectedValue & "", "'", "''") & "' AND SndApproval.ACC_ID='" & Replace(cmbCustomer.SelectedValue & "", "'", "''") & "'"
            ds = objWsApp.GetCustomersAndDocNo(gStrCompCode, cmbLOB.SelectedValue, gStrLocCode, cmbDocType.SelectedValue, cmbDocSubType.SelectedValue, strLEVEL_ID, strLocName)

            ' The returned rows are filtered again locally on LOC_ID and ACC_ID, so cmbDocNo lists
            ' only documents matching both selections.
            ds.Tables("Customer").DefaultView.RowFilter = "LOC_ID='" & cmbLocation.SelectedValue & "' AND ACC_ID='" & cmbCustomer.SelectedValue & "' "
            If ds.Tables("Customer").DefaultView.Count > 0 Then
                cmbDocNo.DataSource = ds.Tables("Customer").DefaultView.ToTable
                cmbDocNo.DisplayMember = "USER_DOC_NO"
                cmbDocNo.ValueMember = "DOC_ID"
            End If

            cmbDocNo.SelectedIndex = -1

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the documents for the current selection into dgDetails and shapes the grid either for
    ''' type O or for the other types. LOB, type and location are required; sub-type, customer and
    ''' document number are optional filters. Approve and reject are enabled, according to the
    ''' user's rights, only when rows come back.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            Dim objWsApp As BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim ds As DataSet
            Dim strDocNo, strDocDate, strDocSubTypeArray, strLocName As String
            Dim dblCrditLimitInc As Double
            Dim intLevel As Integer
            Dim dgColText As DataGridViewTextBoxColumn
            Dim dgColCmd, dgColCmdS As DataGridViewButtonColumn
            Dim dgCom1, dgCom2 As DataGridViewTextBoxColumn

            dgDetails.DataSource = Nothing
            dgDetails.Columns.Clear()
            strDocNo = ""
            strDocDate = ""
            strLocName = ""

            If cmbLOB.SelectedItem Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbLOB.Focus()
                Exit Sub
            End If
            If cmbDocType.SelectedItem Is Nothing Then
                MsgBox("Select Document Type", MsgBoxStyle.Information, "Message")
                cmbDocType.Focus()
                Exit Sub
            End If
            If cmbDocSubType.SelectedItem Is Nothing Then
                strDocSubTypeArray = ""
            Else
                strDocSubTypeArray = cmbDocSubType.SelectedValue
            End If
            If cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If

            ' Customer and document number add optional clauses. The location clause is put in
            ' front afterwards, giving for example AND SndApproval.LOC_ID='L1' AND
            ' SndApproval.ACC_ID = 'A7' when only a customer is picked.
            If Not cmbCustomer.SelectedItem Is Nothing Then
                strLocName = " AND SndApproval.ACC_ID = '" & Replace(cmbCustomer.SelectedValue & "", "'", "''") & "'"
            End If
            If Not cmbDocNo.SelectedItem Is Nothing Then
                strLocName = strLocName & " AND SndApproval.DOC_ID= '" & Replace(cmbDocNo.SelectedValue & "", "'", "''") & "'"
            End If

            objWsApp = New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ds = New DataSet

            strLocName = "AND SndApproval.LOC_ID='" & Replace(cmbLocation.SelectedValue & "", "'", "''") & "' " & strLocName
            ds = objWsApp.GetCustomersAndDocNo(gStrCompCode, cmbLOB.SelectedValue, gStrLocCode, cmbDocType.SelectedValue, strDocSubTypeArray, strLEVEL_ID, strLocName)

            ' Sorting the view by DOC_ID before ToTable makes the grid rows arrive in DOC_ID
            ' order.
            ds.Tables("Customer").DefaultView.Sort = "DOC_ID"

            If ds.Tables("Customer").DefaultView.Count > 0 Then
                dgDetails.DataSource = ds.Tables("Customer").DefaultView.ToTable
            Else
                dgDetails.DataSource = Nothing
            End If

            If Not dgDetails.DataSource Is Nothing Then
                ' For types other than O, unbound YN, APPROVED_BY, REMARKS and DETAILS columns are
                ' appended after the bound ones. ATTACHMENT is added as well for type R when the
                ' scan parameter is TRUE.
                If cmbDocType.SelectedValue <> "O" Then
                    dgCom2 = New DataGridViewTextBoxColumn
                    dgCom2.Name = "YN"
                    dgCom2.HeaderText = "Approve"
                    dgCom2.Width = 50
                    dgCom2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    dgDetails.Columns.Add(dgCom2)

                    dgColText = New DataGridViewTextBoxColumn
                    dgColText.Name = "APPROVED_BY"
                    dgColText.HeaderText = "Approved By"
                    dgColText.Width = 100
                    dgDetails.Columns.Add(dgColText)

                    dgCom1 = New DataGridViewTextBoxColumn
                    dgCom1.Name = "REMARKS"
                    dgCom1.HeaderText = "Remarks"
                    dgCom1.Width = 150
                    dgDetails.Columns.Add(dgCom1)

                    dgColCmd = New DataGridViewButtonColumn
                    dgColCmd.Name = "DETAILS"
                    dgColCmd.HeaderText = "Details"
                    dgColCmd.DefaultCellStyle.BackColor = Color.DarkGray
                    dgColCmd.Width = 50
                    dgDetails.Columns.Add(dgColCmd)

                    If cmbDocType.SelectedValue = "R" And AttachScanDocForRGA = "TRUE" Then
                        dgColCmdS = New DataGridViewButtonColumn
                        dgColCmdS.Name = "ATTACHMENT"
                        dgColCmdS.HeaderText = "Scan Doc"
                        dgColCmdS.DefaultCellStyle.BackColor = Color.DarkGray
                        dgColCmdS.Width = 50
                        dgDetails.Columns.Add(dgColCmdS)
                    End If
                End If

                ' For type O the result already holds REMARKS, REASON, APPROVED_BY and the amount
                ' columns. Here the amounts are right-aligned, made unsortable and given headings,
                ' and YN is inserted at position 14 instead of appended.
                If cmbDocType.SelectedValue = "O" Then
                    dgDetails.Columns("OUTSTANDING_AMOUNT").SortMode = DataGridViewColumnSortMode.NotSortable
                    dgDetails.Columns("OUTSTANDING_AMOUNT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgDetails.Columns("OUTSTANDING_AMOUNT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    dgDetails.Columns("ORDER_AMOUNT").SortMode = DataGridViewColumnSortMode.NotSortable
                    dgDetails.Columns("ORDER_AMOUNT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgDetails.Columns("ORDER_AMOUNT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    dgDetails.Columns("CREDIT_LIMIT_INCREMENT").SortMode = DataGridViewColumnSortMode.NotSortable
                    dgDetails.Columns("CREDIT_LIMIT_INCREMENT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgDetails.Columns("CREDIT_LIMIT_INCREMENT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


                    ' In free-limit mode each amount heading names two meanings, matching the
                    ' second formula applied to CREDIT_LIMIT_INCREMENT further down.
                    If gstrFreeLimitInHierarchyMaster = "TRUE" Then
                        dgDetails.Columns("ACTUAL_CREDIT_LIMIT").HeaderText = "Credit Limit/Doctor Limit"
                        dgDetails.Columns("ORDER_AMOUNT").HeaderText = "Invoice Value / Free Value"
                        dgDetails.Columns("TOTAL_OUTSTANDING").HeaderText = "Total OutStn"
                        dgDetails.Columns("OUTSTANDING_AMOUNT").HeaderText = "OutStn.Amt/Month Used Value"
                        dgDetails.Columns("CREDIT_LIMIT_INCREMENT").HeaderText = "Credit Limit Inc./Available Value"
                    Else
                        dgDetails.Columns("ACTUAL_CREDIT_LIMIT").HeaderText = "Credit Limit"

                        dgDetails.Columns("ORDER_AMOUNT").HeaderText = "Invoice Value"

                        dgDetails.Columns("TOTAL_OUTSTANDING").HeaderText = "Total OutStn."

                        dgDetails.Columns("CREDIT_LIMIT_INCREMENT").HeaderText = "Credit Limit Inc."

                        dgDetails.Columns("OUTSTANDING_AMOUNT").HeaderText = "OutStn.Amt"
                    End If

                    dgDetails.Columns("ACTUAL_CREDIT_LIMIT").SortMode = DataGridViewColumnSortMode.NotSortable
                    dgDetails.Columns("ACTUAL_CREDIT_LIMIT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgDetails.Columns("ACTUAL_CREDIT_LIMIT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    dgDetails.Columns("TOTAL_OUTSTANDING").SortMode = DataGridViewColumnSortMode.NotSortable
                    dgDetails.Columns("TOTAL_OUTSTANDING").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgDetails.Columns("TOTAL_OUTSTANDING").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    dgDetails.Columns("REMARKS").HeaderText = "Remarks"
                    dgDetails.Columns("REASON").HeaderText = "Details"

                    dgCom2 = New DataGridViewTextBoxColumn
                    dgCom2.Name = "YN"
                    dgCom2.HeaderText = "Approve"
                    dgCom2.Width = 50
                    dgCom2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    dgDetails.Columns.Insert(14, dgCom2)
                    dgColCmd = New DataGridViewButtonColumn
                    dgColCmd.Name = "DETAILS"
                    dgColCmd.HeaderText = "Details"
                    dgColCmd.DefaultCellStyle.BackColor = Color.DarkGray
                    dgColCmd.Width = 50
                    dgDetails.Columns.Add(dgColCmd)
                End If
                ' These headings are set for every type, so the result table must hold
                ' USER_DOC_NO, DOC_DATE, ACC_CODE, ACC_NAME, APPROVAL_NO and LEVEL1 to LEVEL10. If
                ' one is absent, Columns(name) returns Nothing and the handler stops at the error
                ' message with the grid only partly formatted.
                dgDetails.Columns("USER_DOC_NO").HeaderText = "Doc No."
                dgDetails.Columns("DOC_DATE").HeaderText = "Doc Date"
                dgDetails.Columns("ACC_CODE").HeaderText = "Customer Code"
                dgDetails.Columns("ACC_NAME").HeaderText = "Customer Name"
                dgDetails.Columns("APPROVAL_NO").HeaderText = "Approval No."
                dgDetails.Columns("APPROVED_BY").HeaderText = "Approved By"
                dgDetails.Columns("LEVEL1").HeaderText = "L1 Approved By"
                dgDetails.Columns("LEVEL2").HeaderText = "L2 Approved By"
                dgDetails.Columns("LEVEL3").HeaderText = "L3 Approved By"
                dgDetails.Columns("LEVEL4").HeaderText = "L4 Approved By"
                dgDetails.Columns("LEVEL5").HeaderText = "L5 Approved By"
                dgDetails.Columns("LEVEL6").HeaderText = "L6 Approved By"
                dgDetails.Columns("LEVEL7").HeaderText = "L7 Approved By"
                dgDetails.Columns("LEVEL8").HeaderText = "L8 Approved By"
                dgDetails.Columns("LEVEL9").HeaderText = "L9 Approved By"
                dgDetails.Columns("LEVEL10").HeaderText = "L10 Approved By"

                dgDetails.Columns("ACC_NAME").Width = 200

                Dim i As Integer
                ' Key, status and amount columns, and the column whose name equals strLEVEL_ID,
                ' are hidden; the rest size to their displayed cells.
                For i = 0 To dgDetails.Columns.Count - 1
                    With dgDetails.Columns(i)
                        If .Name = "COM_ID" Or .Name = "LOC_ID" Or .Name = "LOB_ID" Or .Name = "SENT_DATE" Or .Name = "SND_DOC_ID" Or .Name = "DOC_ID" Or .Name = "ACC_ID" _
                            Or .Name = "LEVEL_ID" Or .Name = "STOPSUPPLY_REASON" Or .Name = "COMP_DOC_ID" Or .Name = "STOPSUPPLY_REASON_DESC" Or .Name = "PENDING_STATUS" Or _
                            .Name = "CREDIT_LIMIT_INCREMENT" Or .Name = "OUTSTANDING_AMOUNT" Or .Name = "ORDER_AMOUNT" Or .Name = "ACTUAL_CREDIT_LIMIT" Or _
                            .Name = "TOTAL_OUTSTANDING" Or .Name = strLEVEL_ID Then
                            .Visible = False
                        Else
                            .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                        End If

                        ' Display columns and YN are made read-only, so YN is changed through the
                        ' double-click toggle rather than by typing. REMARKS, APPROVAL_NO and
                        ' APPROVED_BY are not made read-only here.
                        If .Name = "USER_DOC_NO" Or .Name = "DOC_DATE" Or .Name = "ACC_CODE" Or .Name = "ACC_NAME" Or .Name = "YN" Or .Name = "STOPSUPPLY_REASON" _
                            Or .Name = "COMP_DOC_ID" Or .Name = "STOPSUPPLY_REASON_DESC" Or .Name = "PENDING_STATUS" Or _
                            .Name = "CREDIT_LIMIT_INCREMENT" Or .Name = "OUTSTANDING_AMOUNT" Or .Name = "ORDER_AMOUNT" Or .Name = "ACTUAL_CREDIT_LIMIT" Or _
                            .Name = "TOTAL_OUTSTANDING" Then
                            .ReadOnly = True
                            .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                        End If
                    End With
                Next

                ' Takes strLEVEL_ID from its sixth character on as the current level number. With
                ' a value such as LEVEL3 this gives 3, and the loop below hides LEVEL3 to LEVEL10,
                ' leaving L1 and L2 Approved By visible.
                Dim intExceptPin As Integer = Mid(strLEVEL_ID, 6, Len(strLEVEL_ID))

                For i = 0 To dgDetails.Columns.Count - 1
                    With dgDetails.Columns(i)
                        If .Name = "LEVEL1" Or .Name = "LEVEL2" Or .Name = "LEVEL3" Or .Name = "LEVEL4" Or .Name = "LEVEL5" Or
                            .Name = "LEVEL6" Or .Name = "LEVEL7" Or .Name = "LEVEL8" Or .Name = "LEVEL9" Or .Name = "LEVEL10" Then
                            intLevel = Mid(.Name, 6, Len(.Name))
                            If Val(intLevel) >= Val(intExceptPin) Then .Visible = False
                        End If
                    End With
                Next

                ' For type O the amount columns hidden above are shown again, except for sub-types
                ' CQBC and 5, which keep them hidden.
                If cmbDocType.SelectedValue = "O" And (cmbDocSubType.SelectedValue <> "CQBC" And cmbDocSubType.SelectedValue <> "5") Then
                    For i = 0 To dgDetails.Columns.Count - 1
                        With dgDetails.Columns(i)
                            If .Name = "CREDIT_LIMIT_INCREMENT" Or .Name = "OUTSTANDING_AMOUNT" Or .Name = "ORDER_AMOUNT" Or .Name = "ACTUAL_CREDIT_LIMIT" Or _
                                .Name = "TOTAL_OUTSTANDING" Then
                                .Visible = True
                            End If
                        End With
                    Next
                End If

                ' Every row with a DOC_ID gets the logged-in user name as approver.
                ' dgDetails_Sorted repeats this after each sort.
                For i = 0 To dgDetails.Rows.Count - 1
                    If dgDetails.Rows(i).Cells("DOC_ID").Value <> "" Then
                        dgDetails.Rows(i).Cells("APPROVED_BY").Value = gstrUserName
                        If cmbDocType.SelectedValue = "O" And gstrFreeLimitInHierarchyMaster = "TRUE" Then
                            ' Free-limit mode: ACTUAL_CREDIT_LIMIT minus OUTSTANDING_AMOUNT, so
                            ' 1000 and 250 give 750.00, and TOTAL_OUTSTANDING is shown as 0. Val
                            ' treats an empty or non-numeric cell as 0.
                            dblCrditLimitInc = Format(Val(dgDetails.Rows(i).Cells("ACTUAL_CREDIT_LIMIT").Value) - Val(dgDetails.Rows(i).Cells("OUTSTANDING_AMOUNT").Value), ".00")
                            dgDetails.Rows(i).Cells("CREDIT_LIMIT_INCREMENT").Value = dblCrditLimitInc
                            dgDetails.Rows(i).Cells("TOTAL_OUTSTANDING").Value = 0
                        ElseIf cmbDocType.SelectedValue = "O" Then
                            ' Normal mode: ORDER_AMOUNT plus OUTSTANDING_AMOUNT minus
                            ' ACTUAL_CREDIT_LIMIT, so 500 + 300 - 600 gives 200.00. A negative
                            ' result means the order fits within the limit.
                            dblCrditLimitInc = Format(Val(dgDetails.Rows(i).Cells("ORDER_AMOUNT").Value) + _
                                               Val(dgDetails.Rows(i).Cells("OUTSTANDING_AMOUNT").Value) - Val(dgDetails.Rows(i).Cells("ACTUAL_CREDIT_LIMIT").Value), ".00")
                            dgDetails.Rows(i).Cells("CREDIT_LIMIT_INCREMENT").Value = dblCrditLimitInc
                        End If
                    End If
                Next

                ' Freezing USER_DOC_NO keeps it and every column to its left in view while
                ' scrolling right. REMARKS keeps its set width instead of auto-sizing.
                dgDetails.Columns("USER_DOC_NO").Frozen = True
                dgDetails.Columns("REMARKS").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                ' For type O the REASON text wraps within a fixed width rather than widening the
                ' column.
                If cmbDocType.SelectedValue = "O" Then
                    dgDetails.Columns("REASON").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgDetails.Columns("REASON").DefaultCellStyle.WrapMode = DataGridViewTriState.True
                End If

                cmdApproveOK.Enabled = mblnCanAdd
                cmdReject.Enabled = mblnCanDelete
            End If

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Public Property WrapMode As DataGridViewTriState

    ''' <summary>
    ''' Picking a document number clears the results; cmdView must be clicked again to load it.
    ''' </summary>
    Private Sub cmbDocNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDocNo.SelectedIndexChanged
        dgDetails.DataSource = Nothing
        dgDetails.Columns.Clear()

        Panel3.SendToBack()

    End Sub


    ''' <summary>
    ''' Handles the two button columns. DETAILS loads the document's lines into dgDocDetails and the
    ''' header text boxes, then shows Panel3. ATTACHMENT fetches the scanned pages for the row's
    ''' DOC_ID into objScanData and shows the first in Panel4. Header-row clicks and other columns
    ''' do nothing.
    ''' </summary>
    Private Sub dgDetails_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellClick
        Try
            Dim strDocID, strDocType As String
            Dim dsDetails As DataSet
            Dim objWsApp As BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim intCtr As Integer
            Dim objWSMain As BusServices.WsRetGoodAdv.WsRetGoodAdv
            Dim strScanDocId As String

            Dim myFilestream As System.IO.FileStream
            Dim scanData() As Byte
            Dim fileName As String

            If e.ColumnIndex = dgDetails.Columns("DETAILS").Index And e.RowIndex >= 0 Then
                If Not IsDBNull(dgDetails.Rows(e.RowIndex).Cells("DOC_ID").Value) Then
                    strDocID = dgDetails.Rows(e.RowIndex).Cells("DOC_ID").Value
                Else : strDocID = ""
                End If

                If strDocID <> "" Then
                    objWsApp = New BusServices.WsApprovalMatrix.WsApprovalMatrix
                    dsDetails = New DataSet
                    ' The detail lookup type is R for both R and P, matching the shared reason
                    ' list; other types use the selected sub-type.
                    If cmbDocType.SelectedValue = "R" Then
                        strDocType = cmbDocType.SelectedValue
                    Else
                        If cmbDocType.SelectedValue = "P" Then
                            strDocType = "R"
                        Else
                            strDocType = cmbDocSubType.SelectedValue
                        End If
                    End If

                    ' The value box is shown by default and hidden again for type O, whose value
                    ' text is set to 0.
                    txtDocValue.Visible = True
                    lblDocValue.Visible = True
                    dsDetails = objWsApp.GetDocumentDetails(gStrCompCode, cmbLOB.SelectedValue, cmbDocType.SelectedValue, strDocType, strDocID)
                    If dsDetails.Tables("Details").Rows.Count > 0 Then
                        Dim dt As DataTable
                        dt = dsDetails.Tables("Details")
                        txtCustCode.Text = dt.Rows(0).Item("ACC_CODE")
                        txtCustName.Text = dt.Rows(0).Item("ACC_NAME")
                        txtDocNo.Text = dt.Rows(0).Item("USER_DOC_NO")
                        txtDocDate.Text = Format(dt.Rows(0).Item("DOC_DATE"), "dd/MM/yyyy")
                        ' For other types DOC_VALUE is formatted with #.00, so 1234.5 shows as
                        ' 1234.50 and 0 shows as .00.
                        If cmbDocType.SelectedValue = "O" Then
                            txtDocValue.Visible = False
                            lblDocValue.Visible = False
                            txtDocValue.Text = "0"
                        Else : txtDocValue.Text = Format(Val(dt.Rows(0).Item("DOC_VALUE")), "#.00")
                        End If

                        txtRemarks.Text = dt.Rows(0).Item("REMARKS")

                        dgDocDetails.DataSource = dsDetails.Tables("Details")

                        ' Key, header and rate columns are hidden first, then some are shown again
                        ' by sub-type. DISC_RATE is shown for C000005 and the listed R reasons.
                        ' SALES TAX and NEW SALES TAX are shown, renamed TAX and NEW TAX, for
                        ' C000003 and D000003. PRICE DIFF is hidden for C000005, C000003 and
                        ' D000003.
                        For intCtr = 0 To dgDocDetails.Columns.Count - 1
                            With dgDocDetails.Columns(intCtr)
                                If .Name = "COM_ID" Or .Name = "LOC_ID" Or .Name = "LOB_ID" Or .Name = "DOC_ID" Or _
                                    .Name = "ACC_ID" Or .Name = "ACC_NAME" Or .Name = "ACC_CODE" Or .Name = "DOC_NO" Or _
                                    .Name = "DOC_DATE" Or .Name = "USER_DOC_NO" Or .Name = "DOC_VALUE" Or .Name = "REMARKS" Or _
                                    .Name = "SEQ_ID" Or .Name = "PROD_ID" Or .Name = "REASON_ID" Or .Name = "OCT_RATE" Or .Name = "STCK_MARGIN" Or _
                                    .Name = "BASE_OCT_RATE" Or .Name = "SP_PRICE" Or .Name = "DISC_RATE" Or .Name = "SALES TAX" Or .Name = "NEW SALES TAX" Or .Name = "MAIN_ID" Then

                                    .Visible = False
                                End If
                                If cmbDocSubType.SelectedValue = "C000005" Then
                                    If .Name = "DISC_RATE" Then
                                        .Visible = True
                                    ElseIf .Name = "PRICE DIFF" Then
                                        .Visible = False
                                    End If

                                ElseIf cmbDocSubType.SelectedValue = "R000001" Or cmbDocSubType.SelectedValue = "R000005" _
                                        Or cmbDocSubType.SelectedValue = "R000008" Or cmbDocSubType.SelectedValue = "R000002" Or cmbDocSubType.SelectedValue = "R000003" Or cmbDocSubType.SelectedValue = "R000004" Then
                                    If .Name = "DISC_RATE" Then
                                        .Visible = True
                                    End If

                                ElseIf cmbDocSubType.SelectedValue = "C000003" OrElse cmbDocSubType.SelectedValue = "D000003" Then
                                    If .Name = "SALES TAX" Or .Name = "NEW SALES TAX" Then
                                        .Visible = True
                                        If .Name = "SALES TAX" Then
                                            .HeaderText = "TAX"
                                        End If
                                        If .Name = "NEW SALES TAX" Then
                                            .HeaderText = "NEW TAX"
                                        End If
                                    ElseIf .Name = "PRICE DIFF" Then
                                        .Visible = False
                                    End If
                                End If
                            End With
                        Next
                        dgDocDetails.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                        dt = Nothing
                    Else
                        ' With no detail rows the line grid is unbound, but Panel3 still opens.
                        dgDocDetails.DataSource = Nothing
                    End If

                    Panel3.Visible = True
                    Panel3.BringToFront()
                End If
            ElseIf dgDetails.Columns("ATTACHMENT") IsNot Nothing AndAlso e.ColumnIndex = dgDetails.Columns("ATTACHMENT").Index And e.RowIndex >= 0 Then
                ' ATTACHMENT exists only for type R with the scan parameter TRUE, which is why its
                ' column is tested for Nothing before its Index is read.
                objWSMain = New BusServices.WsRetGoodAdv.WsRetGoodAdv
                If Not IsDBNull(dgDetails.Rows(e.RowIndex).Cells("DOC_ID").Value) Then
                    strScanDocId = dgDetails.Rows(e.RowIndex).Cells("DOC_ID").Value
                Else : strScanDocId = ""
                End If
                ' Each attachment click starts from the first page, index 0.
                IntImgCount = 0
                If strScanDocId <> "" Then
                    ' The pages are read from objScanData after this call, and cmdNext and cmdLast
                    ' use the same field.
                    objWSMain.GetScanDoc(strScanDocId, objScanData)
                    If Not objScanData Is Nothing Then
                        If objScanData.Tables(0).Rows.Count > 0 Then

                            scanData = CType(objScanData.Tables(0).Rows(IntImgCount).Item("ATTACHMENT"), Byte())
                            ' The bytes go to a file in the current directory, named from the
                            ' current time in file-time ticks. FileMode.CreateNew throws if that
                            ' name already exists, which ends in the error message.
                            fileName = Convert.ToString(Date.Now.ToFileTime())
                            myFilestream = New System.IO.FileStream(fileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                            myFilestream.Write(scanData, 0, scanData.Length)
                            myFilestream.Flush()
                            myFilestream.Close()
                            ' ShowScanImage loads the file into PictureBox1 and then deletes it.
                            ShowScanImage(fileName)

                            Panel4.Visible = True
                            Panel4.BringToFront()
                        End If
                    End If
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the YN header sets every row to the opposite of row 0's value: if row 0 is Y
    ''' all become N, otherwise all become Y. Double-clicking a YN cell toggles that one row, with
    ''' any value other than Y counting as N.
    ''' </summary>
    Private Sub dgDetails_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellDoubleClick
        Dim strCurrItem As String
        Try
            If e.RowIndex < 0 Then
                If e.ColumnIndex = dgDetails.Columns("YN").Index Then
                    strCurrItem = dgDetails.Rows(0).Cells("YN").Value
                    If strCurrItem = "Y" Then
                        strCurrItem = "N"
                    Else
                        strCurrItem = "Y"
                    End If
                    ' The loop stops at Rows.Count - 2, so the last grid row keeps its value.
                    For i As Integer = 0 To dgDetails.Rows.Count - 2
                        dgDetails.Rows(i).Cells(e.ColumnIndex).Value = strCurrItem
                    Next
                    Exit Sub
                End If
            End If
            If e.ColumnIndex = dgDetails.Columns("YN").Index Then
                If dgDetails.Rows(e.RowIndex).Cells("YN").Value = "Y" Then
                    dgDetails.Rows(e.RowIndex).Cells("YN").Value = "N"
                Else
                    dgDetails.Rows(e.RowIndex).Cells("YN").Value = "Y"
                End If
            End If

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the selection and requires remarks, an approval number and an approver on every row
    ''' marked Y that has a DOC_ID. It then sends the marked rows to the service's approve call. The
    ''' returned text is shown, and cmdView is clicked again to reload the grid with the same
    ''' filters.
    ''' </summary>
    Private Sub cmdApproveOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveOK.Click
        Try
            Dim objWsApp As BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim strMsg, strDocSubTypeArray As String

            If cmbLOB.SelectedItem Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbLOB.Focus()
                Exit Sub
            End If
            If cmbDocType.SelectedItem Is Nothing Then
                MsgBox("Select Document Type", MsgBoxStyle.Information, "Message")
                cmbDocType.Focus()
                Exit Sub
            End If
            ' Unlike cmdReject, approval accepts an empty sub-type for every type.
            If cmbDocSubType.SelectedItem Is Nothing Then
                strDocSubTypeArray = ""
            Else
                strDocSubTypeArray = cmbDocSubType.SelectedValue
            End If
            If cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If
            If dgDetails.Rows.Count = 0 Then
                MsgBox("No Data for Approval", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            'check for remarks should be entered if document are selected for approval - start
            For i As Integer = 0 To dgDetails.Rows.Count - 1
                ' A DBNull APPROVAL_NO counts as empty through IIf. A single incomplete marked row
                ' stops the whole batch before anything is sent.
                If dgDetails.Rows(i).Cells("DOC_ID").Value <> "" And dgDetails.Rows(i).Cells("YN").Value = "Y" Then
                    If dgDetails.Rows(i).Cells("REMARKS").Value = "" Or IIf(IsDBNull(dgDetails.Rows(i).Cells("APPROVAL_NO").Value), "", dgDetails.Rows(i).Cells("APPROVAL_NO").Value) = "" _
                        Or dgDetails.Rows(i).Cells("APPROVED_BY").Value = "" Then
                        MsgBox("Please Enter Details", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            Next
            'check for remarks should be entered if document are selected for approval - end
            Dim ds As New DataSet

            ' AddGridToDataset keeps only rows meeting the same conditions, so the count check
            ' below catches the case where no row is marked Y.
            ds = AddGridToDataset()

            If (ds Is Nothing) Or ds.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data for Approval", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The AppStarting cursor shows during the service call; the Catch restores the default
            ' cursor as well.
            Me.Cursor = Cursors.AppStarting

            objWsApp = New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ' Besides the selection and the marked rows, the call carries the session globals;
            ' approval also passes gStrLoginDate and gStrLocCode, which the reject call does not.
            strMsg = objWsApp.cmdApproveOK_Click(gStrCompCode, cmbLOB.SelectedValue, cmbLocation.SelectedValue, strLEVEL_ID, cmbDocType.SelectedValue, strDocSubTypeArray, ds, gStrLOBYear, gstrCurrency, gstrExchangeRate, gstrUserId, gstrSystemIPAddress, gstrSystemName, gStrLoginDate, gStrLocCode)

            MsgBox(strMsg, MsgBoxStyle.Information, "Message")
            Me.Cursor = Cursors.Default
            cmdView.PerformClick()
        Catch exp As Exception
            Me.Cursor = Cursors.Default
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the rows marked Y that have both a DOC_ID and an APPROVAL_NO, in grid order, into a
    ''' new single-table DataSet. The table has fixed string columns plus a DateTime APPROVAL_DATE.
    ''' Other rows are skipped without a message. When none qualify, an empty table is returned,
    ''' never Nothing.
    ''' </summary>
    Private Function AddGridToDataset() As DataSet
        Try
            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim intCtr As Integer
            Dim dr As DataRow
            dt.Columns.Add("COM_ID", Type.GetType("System.String"))
            dt.Columns.Add("LOB_ID", Type.GetType("System.String"))
            dt.Columns.Add("LOC_ID", Type.GetType("System.String"))
            dt.Columns.Add("DOC_TYPE", Type.GetType("System.String"))
            dt.Columns.Add("DOC_SUB_TYPE", Type.GetType("System.String"))
            dt.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dt.Columns.Add("ACC_ID", Type.GetType("System.String"))
            dt.Columns.Add("APPROVED_BY", Type.GetType("System.String"))
            dt.Columns.Add("APPROVAL_NO", Type.GetType("System.String"))
            dt.Columns.Add("APPROVAL_DATE", Type.GetType("System.DateTime"))
            dt.Columns.Add("REMARKS", Type.GetType("System.String"))
            dt.Columns.Add("CreditLimitInc", Type.GetType("System.String"))
            dt.Columns.Add("Reason", Type.GetType("System.String"))

            ds.Tables.Add(dt)

            For intCtr = 0 To dgDetails.Rows.Count - 1
                ' APPROVAL_NO & "" turns DBNull or Nothing into an empty string before the
                ' comparison.
                If dgDetails.Rows(intCtr).Cells("DOC_ID").Value <> "" And dgDetails.Rows(intCtr).Cells("APPROVAL_NO").Value & "" <> "" And dgDetails.Rows(intCtr).Cells("YN").Value = "Y" Then
                    dr = ds.Tables(0).NewRow
                    dr("COM_ID") = gStrCompCode
                    dr("LOB_ID") = dgDetails.Rows(intCtr).Cells("LOB_ID").Value
                    dr("LOC_ID") = dgDetails.Rows(intCtr).Cells("LOC_ID").Value
                    dr("DOC_TYPE") = cmbDocType.SelectedValue
                    ' For type O each row's own STOPSUPPLY_REASON is used as both sub-type and
                    ' reason; other types put the combo's sub-type on every row.
                    If cmbDocType.SelectedValue = "O" Then
                        dr("DOC_SUB_TYPE") = dgDetails.Rows(intCtr).Cells("STOPSUPPLY_REASON").Value
                    Else : dr("DOC_SUB_TYPE") = cmbDocSubType.SelectedValue
                    End If
                    dr("DOC_ID") = dgDetails.Rows(intCtr).Cells("DOC_ID").Value
                    dr("ACC_ID") = dgDetails.Rows(intCtr).Cells("ACC_ID").Value
                    dr("APPROVED_BY") = dgDetails.Rows(intCtr).Cells("APPROVED_BY").Value
                    dr("APPROVAL_NO") = dgDetails.Rows(intCtr).Cells("APPROVAL_NO").Value
                    ' APPROVAL_DATE is the session's login date, not the current clock time.
                    dr("APPROVAL_DATE") = gStrLoginDate
                    dr("REMARKS") = dgDetails.Rows(intCtr).Cells("REMARKS").Value

                    If cmbDocType.SelectedValue = "O" Then
                        ' Val returns 0 for an empty or non-numeric increment cell; the number is
                        ' then stored in the string column CreditLimitInc.
                        dr("CreditLimitInc") = Val(dgDetails.Rows(intCtr).Cells("CREDIT_LIMIT_INCREMENT").Value)
                        dr("Reason") = dgDetails.Rows(intCtr).Cells("STOPSUPPLY_REASON").Value
                    Else
                        dr("CreditLimitInc") = 0
                        dr("Reason") = ""
                    End If
                    ds.Tables(0).Rows.Add(dr)
                End If
            Next
            Return ds
        Catch ex As Exception
            ' Rethrown with the form and method name, so the approve or reject handler shows where
            ' packing failed.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name())
        End Try
    End Function

    ''' <summary>
    ''' Clears every selection and bound list and disables approve and reject, returning the form to
    ''' its state before any query; cmdReject calls it after a rejection.
    ''' </summary>
    Private Sub cmdApproveCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApproveCancel.Click
        Try
            ' cmbLOB is cleared first because its change handler selects cmbDocType's first entry;
            ' the next line then clears cmbDocType again.
            cmbLOB.SelectedIndex = -1
            cmbDocType.SelectedIndex = -1
            cmbDocSubType.SelectedIndex = -1
            cmbLocation.SelectedIndex = -1
            cmbCustomer.SelectedIndex = -1
            cmbDocNo.SelectedIndex = -1
            dgDetails.DataSource = Nothing
            cmbLocation.DataSource = Nothing
            cmbCustomer.DataSource = Nothing
            cmbDocNo.DataSource = Nothing
            cmdApproveOK.Enabled = False
            cmdReject.Enabled = False
            Panel3.Visible = False
            Panel3.SendToBack()
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same checks and packing as approval, except that a sub-type is required for every type but
    ''' O. After the service's reject call the form is reset through cmdApproveCancel instead of
    ''' reloading.
    ''' </summary>
    Private Sub cmdReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReject.Click
        Try
            Dim objWsApp As BusServices.WsApprovalMatrix.WsApprovalMatrix
            Dim strMsg, strDocSubTypeArray As String
            If cmbLOB.SelectedItem Is Nothing Then
                MsgBox("Select Team", MsgBoxStyle.Information, "Message")
                cmbLOB.Focus()
                Exit Sub
            End If
            If cmbDocType.SelectedItem Is Nothing Then
                MsgBox("Select Document Type", MsgBoxStyle.Information, "Message")
                cmbDocType.Focus()
                Exit Sub
            End If
            If cmbDocSubType.SelectedItem Is Nothing And cmbDocType.SelectedValue <> "O" Then
                MsgBox("Select Document Sub Type", MsgBoxStyle.Information, "Message")
                cmbDocSubType.Focus()
                Exit Sub
            End If
            If cmbDocSubType.SelectedItem Is Nothing And cmbDocType.SelectedValue = "O" Then
                strDocSubTypeArray = ""
            Else
                strDocSubTypeArray = cmbDocSubType.SelectedValue
            End If
            If cmbLocation.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLocation.Focus()
                Exit Sub
            End If
            If dgDetails.Rows.Count = 0 Then
                MsgBox("No Data for Approval", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            'check for remarks should be entered if document are selected for approval - start
            For i As Integer = 0 To dgDetails.Rows.Count - 1
                If dgDetails.Rows(i).Cells("DOC_ID").Value <> "" And dgDetails.Rows(i).Cells("YN").Value = "Y" Then
                    If dgDetails.Rows(i).Cells("REMARKS").Value = "" Or IIf(IsDBNull(dgDetails.Rows(i).Cells("APPROVAL_NO").Value), "", dgDetails.Rows(i).Cells("APPROVAL_NO").Value) = "" _
                        Or dgDetails.Rows(i).Cells("APPROVED_BY").Value = "" Then
                        MsgBox("Please Enter Details", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
            Next
            'check for remarks should be entered if document are selected for approval - end
            Dim ds As New DataSet

            ds = AddGridToDataset()

            If (ds Is Nothing) Or ds.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data for Approval", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            objWsApp = New BusServices.WsApprovalMatrix.WsApprovalMatrix
            ' Unlike the approve call, no login date or login location is sent.
            strMsg = objWsApp.cmdReject_Click(gStrCompCode, cmbLOB.SelectedValue, cmbLocation.SelectedValue, strLEVEL_ID, cmbDocType.SelectedValue, strDocSubTypeArray, ds, gStrLOBYear, gstrCurrency, gstrExchangeRate, gstrUserId, gstrSystemIPAddress, gstrSystemName)

            MsgBox(strMsg, MsgBoxStyle.Information, "Message")
            ' The reset clears the grid, so a second click finds no rows and reports no data.
            cmdApproveCancel.PerformClick()

        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses one editing TextBox across cells. The key handler is therefore removed first
    ''' so it is never attached twice, then added back only while a YN cell is being edited.
    ''' </summary>
    Private Sub dgDetails_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgDetails.EditingControlShowing
        Try
            Dim textBox1 As TextBox = TryCast(e.Control, TextBox)
            If textBox1 IsNot Nothing Then RemoveHandler textBox1.KeyPress, AddressOf TextBox_KeyPress
            If (dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("YN").Index) Then
                AddHandler textBox1.KeyPress, AddressOf TextBox_KeyPress
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetails.KeyDown
    End Sub

    ''' <summary>
    ''' Image.FromFile keeps its file locked while the image lives, so the picture is copied into a
    ''' new Bitmap inside Using. That releases the file so it can be deleted at the end. The
    ''' previous image is disposed only after PictureBox1 points at the new one.
    ''' </summary>
    Private Sub ShowScanImage(ByVal fileName As String)
        Dim oldImage As System.Drawing.Image = PictureBox1.Image
        Using img As System.Drawing.Image = System.Drawing.Image.FromFile(fileName)
            PictureBox1.Image = New System.Drawing.Bitmap(img)
        End Using
        If oldImage IsNot Nothing Then oldImage.Dispose()
        System.IO.File.Delete(fileName)
    End Sub

    ''' <summary>
    ''' Space (character code 32) toggles the current cell between Y and N, and Handled stops the
    ''' space from being typed into the cell; other keys pass through unchanged.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 32 Then
            If dgDetails.Rows(dgDetails.CurrentCell.RowIndex).Cells(dgDetails.CurrentCell.ColumnIndex).Value = "Y" Then
                dgDetails.Rows(dgDetails.CurrentCell.RowIndex).Cells(dgDetails.CurrentCell.ColumnIndex).Value = "N"
            Else
                dgDetails.Rows(dgDetails.CurrentCell.RowIndex).Cells(dgDetails.CurrentCell.ColumnIndex).Value = "Y"
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After any column sort, each row with a DOC_ID gets the current user name in APPROVED_BY
    ''' again, overwriting anything typed there.
    ''' </summary>
    Private Sub dgDetails_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetails.Sorted
        For i As Integer = 0 To dgDetails.Rows.Count - 1
            If dgDetails.Rows(i).Cells("DOC_ID").Value <> "" Then
                dgDetails.Rows(i).Cells("APPROVED_BY").Value = gstrUserName
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes the detail panel and unbinds dgDocDetails; the selections and dgDetails stay as they
    ''' were.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        dgDocDetails.DataSource = Nothing
        Panel3.Visible = False
        Panel3.SendToBack()
    End Sub

    ''' <summary>
    ''' Drops the scanned pages and resets the page index, so the next attachment click fetches them
    ''' again.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        IntImgCount = 0
        objScanData = Nothing

        Panel4.Visible = False
        Panel4.SendToBack()
    End Sub

    ''' <summary>
    ''' Shows the page after the current one, then advances IntImgCount. The test IntImgCount &lt;=
    ''' Count - 2 stops at the last page: with 3 pages the index goes 0, 1, 2, and a click at 2 does
    ''' nothing.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try


            Dim myFilestream As System.IO.FileStream
            Dim scanData() As Byte
            Dim fileName As String

            If Not objScanData Is Nothing Then
                If objScanData.Tables(0).Rows.Count > 0 And IntImgCount <= objScanData.Tables(0).Rows.Count - 2 Then

                    scanData = CType(objScanData.Tables(0).Rows(IntImgCount + 1).Item("ATTACHMENT"), Byte())
                    fileName = Convert.ToString(Date.Now.ToFileTime())
                    ' Same temporary-file step as in dgDetails_CellClick, with a name taken from
                    ' the current file time.
                    myFilestream = New System.IO.FileStream(fileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                    myFilestream.Write(scanData, 0, scanData.Length)
                    myFilestream.Flush()
                    myFilestream.Close()
                    ' The index moves only after the page is shown, so a failure while writing or
                    ' loading leaves IntImgCount on the page still in view.
                    ShowScanImage(fileName)

                    Panel4.Visible = True
                    Panel4.BringToFront()
                    '**************for Next Image Count******************
                    IntImgCount = IntImgCount + 1
                    '**************for Next Image Count******************
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the page before the current one and decrements IntImgCount. At index 0 it does
    ''' nothing, so the first page is the lower bound.
    ''' </summary>
    Private Sub cmdLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        Try
            Dim myFilestream As System.IO.FileStream
            Dim scanData() As Byte
            Dim fileName As String

            If Not objScanData Is Nothing Then
                If objScanData.Tables(0).Rows.Count > 0 And IntImgCount > 0 Then

                    ' Reads row IntImgCount - 1, which is at least 0 because of the test above.
                    scanData = CType(objScanData.Tables(0).Rows(IntImgCount - 1).Item("ATTACHMENT"), Byte())
                    fileName = Convert.ToString(Date.Now.ToFileTime())
                    myFilestream = New System.IO.FileStream(fileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                    myFilestream.Write(scanData, 0, scanData.Length)
                    myFilestream.Flush()
                    myFilestream.Close()
                    ShowScanImage(fileName)

                    Panel4.Visible = True
                    Panel4.BringToFront()
                    IntImgCount = IntImgCount - 1
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
