' Runs a claim settlement screen: it loads the supplier invoice lines that can be claimed for a
' chosen reason and date range, lets the user tick lines and saves them as one credit or debit
' note through the WsClaimSettlement service. The same screen finds saved notes, shows their
' lines, opens their tax details and exports the invoice grid to an Excel file. ClearForm is the
' shared reset, run at load, by Cancel and after every save attempt. Add must run before the grid
' can be loaded and saved, because only Add enables View and Save. Find sets mstrDocType, which
' Save then passes on as the note type.
Imports BusServices
Imports Utilities
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Directory
Imports System.IO.File

Public Class FrmClaimSettlement
    ''' <summary>
    ''' Built at construction from the global parameter folder; ValidateData builds the same path
    ''' again rather than reading this field.
    ''' </summary>
    Dim xmlfilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
    ''' <summary>
    ''' True only between a successful Add and the next ClearForm; the Save error path uses it to
    ''' decide whether Save is enabled again.
    ''' </summary>
    Private mblnAddFlag As Boolean
    Public gstrCDReasonType As String
    ''' <summary>
    ''' Passed to bsCDMiscelleanous.setbsProperties when saving and to FrmTax as its blnCn, so the
    ''' caller sets it before the form is used.
    ''' </summary>
    Public gblnCN As Boolean
    Public gblnCNDNRequest As Boolean
    ''' <summary>
    ''' The seven mblnCan flags are passed to SetRightsAndlabels1 during Load, after which Add, Find
    ''' and Save check them before doing anything.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Menu key handed to SetRightsAndlabels1 at load; it must be set before the form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Sent unchanged as the sub transaction type argument of InsertCNDN.
    ''' </summary>
    Public gstrSubTranType As String
    ''' <summary>
    ''' Note type sent to InsertCNDN; within this form it is only assigned by Find, so a save uses
    ''' the value left by the last Find or set by the caller.
    ''' </summary>
    Public mstrDocType As String
    ''' <summary>
    ''' Re-enables the application menus when this screen closes.
    ''' </summary>
    Private Sub FrmClaimSettlement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Maps control characters to the toolbar actions; Add, Save and Find are run only while their
    ''' buttons are visible, and each handler then checks its own rights and enabled state.
    ''' </summary>
    Private Sub FrmClaimSettlement_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then 'Ctrl+A
            If cmdAdd.Visible = True Then
                cmdAdd_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 19 Then 'Ctrl+S
            If CmdSave.Visible = True Then
                CmdSave_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 6 Then 'Ctrl+F
            If cmdFind.Visible = True Then
                cmdFind_Click(sender, e)
            End If
        ElseIf Asc(e.KeyChar) = 18 Then 'Ctrl+R
            ' Ctrl+R runs the reset with no visibility check, so it works in every state of the
            ' form.
            CmdCancel_Click(sender, e)

        End If
    End Sub

    ''' <summary>
    ''' Load order matters: rights first, then the reason list, then the reset, so ClearForm clears
    ''' the combo selection that FillCombo just bound. Any failure is shown in the information box
    ''' instead of stopping the form.
    ''' </summary>
    Private Sub FrmClaimSettlement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim oServices As New bsMiscelleanous, oMisc As New bsMiscelleanous
            Dim strFilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"

            SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            FillCombo()
            ' Cancel's handler only calls ClearForm, so this puts the form into its idle state:
            ' Find and Add on, Save and View off.
            CmdCancel_Click(sender, e)
        Catch ex As Exception
            txtInformation.Text = ex.Message
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Call ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns every control to the idle state. The dates are reset to the login date and then
    ''' unchecked, so BuildString adds no date filter until the user ticks a date again.
    ''' </summary>
    Public Sub ClearForm()
        Try
            dtpDocDate.Value = gStrLoginDate
            dtpDocDate.Checked = False
            dtpRefDate.Value = gStrLoginDate
            dtpRefDate.Checked = False
            dtpToDate.Value = gStrLoginDate
            dtpToDate.Checked = False
            dtpFromDate.Value = gStrLoginDate
            dtpFromDate.Checked = False
            txtDocNo.Clear()
            txtRefNo.Clear()
            ' Unbinding both grids drops any loaded or found rows, including the chk filter a
            ' failed save may leave on the invoice table.
            dgInvoicedtls.DataSource = Nothing
            dgview.DataSource = Nothing
            tpCNDN.SelectedTab = tpDetails
            txtInformation.Clear()
            cmdTaxDetails.Enabled = False
            mblnAddFlag = False
            CmdSave.Enabled = False
            cmdFind.Enabled = True
            cmdAdd.Enabled = True
            cmbReason.Text = ""
            cmbReason.SelectedIndex = -1
            txtAmount.Text = ""
            txtRemark.Text = ""
            cmdView.Enabled = False
            ' Unlocks the reason and date range that View locks once invoice lines are loaded.
            cmbReason.Enabled = True
            dtpToDate.Enabled = True
            dtpFromDate.Enabled = True
            ' The amount box is only shown after a saved note is opened from the View tab.
            txtAmount.Visible = False
            lblAmount.Visible = False
        Catch ex As Exception
            ' Errors are re-thrown with the form type and failing method name so the calling
            ' handler can display them.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the reason combo to the DocSubType table returned by GetDocSubType for "L", showing
    ''' Reason_Name and using Reason_id as the value that View, Find and Save send to the service.
    ''' </summary>
    Public Sub FillCombo()
        Dim objSL As New WsApprovalMatrix.WsApprovalMatrix
        Dim oMisc As New bsMiscelleanous, ds As New DataSet
        Try

            ds = objSL.GetDocSubType("L")  'to fill reason name
            ' If no rows come back the combo keeps its old binding and stays empty at first load.
            If ds.Tables("DocSubType").Rows.Count > 0 Then

                cmbReason.DataSource = ds.Tables("DocSubType")
                cmbReason.ValueMember = "Reason_id"
                cmbReason.DisplayMember = "Reason_Name"
                ' No reason is preselected, so the user must choose one before View or Find.
                cmbReason.SelectedIndex = -1
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the claimable invoice lines for the chosen reason and date range into the details
    ''' grid. It checks input in order and stops at the first failure, with focus on the control to
    ''' correct.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim ds As New DataSet, oBSCn As New WsClaimSettlement.WsClaimSettlement
        Dim Cnt As Integer, strDate As String
        Try
            ' With And, the prompt appears only when the text is empty and no value is selected
            ' together.
            If cmbReason.Text = "" And cmbReason.SelectedValue Is Nothing Then
                MsgBox("Please Select Reason Name", MsgBoxStyle.Information, "Message")
                cmbReason.Focus()
                Exit Sub
            End If
            If dtpFromDate.Checked = False Then
                MsgBox("Please Select From Date", MsgBoxStyle.Information, "Message")
                dtpFromDate.Focus()
                Exit Sub
            End If
            If dtpToDate.Checked = False Then
                MsgBox("Please Select To Date.", MsgBoxStyle.Information, "Message")
                dtpToDate.Focus()
                Exit Sub
            End If
            ' The range may span at most 16 days. For example, from day 1 to day 17 gives 16 and
            ' is accepted, while day 1 to day 18 gives 17 and is refused.
            If DateDiff("d", dtpFromDate.Value, dtpToDate.Value) > 16 Then
                MsgBox("Please Proper Date Range for Claim", MsgBoxStyle.Information, "Message")
                dtpToDate.Focus()
                Exit Sub
            End If
            ' The service returns an empty string when the From date is allowed; any other text is
            ' the reason it is refused and is shown as is.
            strDate = oBSCn.ValidateLastDayForClaim(gStrLocCode, dtpFromDate.Value)
            If strDate <> "" Then
                MsgBox(strDate, MsgBoxStyle.Information, "Error Message")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            oBSCn.Timeout = -1
            ' Invoice lines are fetched for the login location and user. The result must hold a
            ' table named InvoiceDtls, or the row count check below throws and is reported by the
            ' catch.
            ds = oBSCn.GetInvoiceDetails(gStrLocCode, dtpFromDate.Value, dtpToDate.Value, cmbReason.SelectedValue, gstrUserId)
            If ds.Tables("InvoiceDtls").Rows.Count > 0 Then
                dgInvoicedtls.DataSource = ds.Tables("InvoiceDtls")
                setgrid()
                ' Once lines are loaded the criteria are locked so the grid always matches them;
                ' Cancel or a save unlocks them through ClearForm.
                cmbReason.Enabled = False
                dtpToDate.Enabled = False
                dtpFromDate.Enabled = False
                cmdView.Enabled = False
            Else
                MsgBox("Invoice details not available  for FromDate : " & Trim(dtpFromDate.Value.ToShortDateString) & " ToDate : " & Trim(dtpToDate.Value.ToShortDateString), MsgBoxStyle.Information, "Message")
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Formats the details grid. Every column named here must exist in the bound table, or the
    ''' lookup throws. This runs for freshly loaded invoice lines and for the cndndtls lines of a
    ''' saved note, so both tables need the same columns.
    ''' </summary>
    Sub setgrid()

        With dgInvoicedtls
            .Columns("CHK").HeaderText = "Select Invoice"
            .Columns("CHK").Width = 70
            ' CHK is the only editable column; Save sends only the rows ticked in it.
            .Columns("CHK").ReadOnly = False
            .Columns("LOC_ID").Visible = False
            .Columns("LOB_ID").Visible = False
            .Columns("ACC_ID").Visible = False
            .Columns("DOC_ID").Visible = False
            .Columns("ACC_CODE").HeaderText = "Supplier Code"
            .Columns("ACC_CODE").Width = 100
            .Columns("ACC_CODE").ReadOnly = True
            .Columns("ACC_NAME").HeaderText = "Supplier Name"
            .Columns("ACC_NAME").Width = 200
            .Columns("ACC_NAME").ReadOnly = True
            .Columns("DOC_NO").HeaderText = "SAP Invoice No"
            .Columns("DOC_NO").Width = 90
            .Columns("DOC_NO").ReadOnly = True
            .Columns("DOC_DATE").HeaderText = "SAP Invoice Date"
            .Columns("DOC_DATE").Width = 70
            .Columns("DOC_DATE").ReadOnly = True
            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").Width = 90
            .Columns("PROD_CODE").ReadOnly = True
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").Width = 150
            .Columns("PROD_NAME").ReadOnly = True
            .Columns("BATCH_ID").HeaderText = "Batch No"
            .Columns("BATCH_ID").Width = 90
            .Columns("BATCH_ID").ReadOnly = True
            .Columns("PTD").HeaderText = "PTD"
            .Columns("PTD").Width = 90
            .Columns("PTD").ReadOnly = True
            .Columns("FREE_BILLED_QTY").HeaderText = "Billed Qty"
            .Columns("FREE_BILLED_QTY").Width = 90
            .Columns("FREE_BILLED_QTY").ReadOnly = True

            .Columns("value").HeaderText = "Value"
            .Columns("value").Width = 90
            .Columns("value").ReadOnly = True
            .Columns("MRP").HeaderText = "MRP"
            .Columns("MRP").Width = 90
            .Columns("MRP").ReadOnly = True
            .Columns("CGST").HeaderText = "CGST(%)"
            .Columns("CGST").Width = 70
            .Columns("CGST").ReadOnly = True
            .Columns("SGST").HeaderText = "SGST(%)"
            .Columns("SGST").Width = 70
            .Columns("SGST").ReadOnly = True
            .Columns("IGST").HeaderText = "IGST(%)"
            .Columns("IGST").Width = 70
            .Columns("IGST").ReadOnly = True
            .Columns("PTS").HeaderText = "PTS"
            .Columns("PTS").Width = 90
            .Columns("PTS").ReadOnly = True

            .Columns("CGSTAMT").HeaderText = "CGST AMT"
            .Columns("CGSTAMT").Width = 90
            .Columns("CGSTAMT").ReadOnly = True
            .Columns("SGSTAMT").HeaderText = "SGST AMT"
            .Columns("SGSTAMT").Width = 90
            .Columns("SGSTAMT").ReadOnly = True
            .Columns("IGSTAMT").HeaderText = "IGST AMT"
            .Columns("IGSTAMT").Width = 90
            .Columns("IGSTAMT").ReadOnly = True
            .Columns("DOCVALUE").HeaderText = "Claim Value"
            .Columns("DOCVALUE").Width = 90
            .Columns("DOCVALUE").ReadOnly = True
            .Columns("MARGIN").HeaderText = "Margin"
            .Columns("MARGIN").Width = 50
            .Columns("MARGIN").ReadOnly = True
            .Columns("MARGIN_LESS_CN_VALUE").HeaderText = "Margin Less Value"
            .Columns("MARGIN_LESS_CN_VALUE").Width = 70
            .Columns("MARGIN_LESS_CN_VALUE").ReadOnly = True
            .Columns("MARGIN_AMT").HeaderText = "Margin Value"
            .Columns("MARGIN_AMT").Width = 70
            .Columns("MARGIN_AMT").ReadOnly = True
            .Columns("INV_NO").HeaderText = "Invoice No"
            .Columns("INV_NO").Width = 70
            .Columns("INV_NO").ReadOnly = True
            ' Ids and quantities stay in the table and go to the service with the ticked rows even
            ' though they are hidden here.
            .Columns("INV_ID").Visible = False
            .Columns("PURCHASE_QTY").Visible = False
            .Columns("CLAIM_QTY").Visible = False
            .Columns("CRDR").Visible = False
            .Columns("ALLOC_QTY").Visible = False
            .Columns("cndnid").Visible = False
            .Columns("uid").Visible = False
        End With
        ' Rows cannot be added, deleted or resized, so the bound table keeps exactly the rows the
        ' service returned.
        dgInvoicedtls.AllowUserToAddRows = False
        dgInvoicedtls.AllowUserToDeleteRows = False
        dgInvoicedtls.AllowUserToResizeColumns = False
    End Sub

    ''' <summary>
    ''' Formats the grid of notes found by Find. The reason, type and id columns stay hidden but
    ''' remain in the table, and the row click reads DOC_ID from them.
    ''' </summary>
    Sub setViewgrid()
        With dgview
            .Columns("LOC_ID").Visible = False
            .Columns("LOB_ID").Visible = False
            .Columns("ACC_ID").Visible = False
            .Columns("DOC_ID").Visible = False
            .Columns("reason_id").Visible = False
            .Columns("Doc_type").Visible = False
            .Columns("Doc_sub_type").Visible = False
            .Columns("ACC_CODE").HeaderText = "Supplier Code"
            .Columns("ACC_CODE").Width = 200
            .Columns("ACC_CODE").ReadOnly = True

            .Columns("ACC_NAME").HeaderText = "Supplier Name"
            .Columns("ACC_NAME").Width = 200
            .Columns("ACC_NAME").ReadOnly = True

            .Columns("USER_DOC_NO").HeaderText = "Document No"
            .Columns("USER_DOC_NO").Width = 100
            .Columns("USER_DOC_NO").ReadOnly = True

            .Columns("DOC_DATE").HeaderText = "Document Date"
            .Columns("DOC_DATE").Width = 90
            .Columns("DOC_DATE").ReadOnly = True

            .Columns("Ref_no").HeaderText = "Ref No."
            .Columns("ref_no").Width = 90
            .Columns("ref_no").ReadOnly = True

            .Columns("Ref_date").HeaderText = "Ref Date"
            .Columns("Ref_date").Width = 90
            .Columns("Ref_Date").ReadOnly = True
            .Columns("REASON_NAME").HeaderText = "Reason Name"
            .Columns("REASON_NAME").Width = 200
            .Columns("REASON_NAME").ReadOnly = True
            .Columns("DOC_VALUE").HeaderText = "Claim Value"
            .Columns("DOC_VALUE").Width = 130
            .Columns("DOC_VALUE").ReadOnly = True
        End With

        dgview.AllowUserToAddRows = False
        dgview.AllowUserToDeleteRows = False
        dgview.AllowUserToResizeColumns = False
    End Sub
    ''' <summary>
    ''' Starts a new note. It does nothing without add rights or while Add is disabled, refuses the
    ''' HDOF location, and asks the service whether the login date can be used as a document date.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim blnAddFlag As Boolean = True, curDocDate As Date
        If (mblnCanAdd = False) Or (cmdAdd.Enabled = False) Then
            Exit Sub
        End If
        ' View is enabled before the checks, so it stays enabled even if a check below stops the
        ' add.
        cmdView.Enabled = True
        Dim utils As New Utilities.Utilities, oMisc As New bsMiscelleanous
        Dim strErrMsg As String

        If gStrLocCode = "HDOF" Then
            MsgBox("Transaction entries are not allowed at Head Office ....", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A non-empty message blocks the add; curDocDate is shown after it in the UI date
            ' format.
            strErrMsg = oMisc.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, curDocDate, gStrLOBCode)
            If strErrMsg <> "" Then
                Me.Cursor = Cursors.Arrow
                MsgBox(strErrMsg & "" & utils.DateInUIFormat(curDocDate), MsgBoxStyle.Information, "Error Message")
                Exit Sub
            End If
            ' The form is cleared first, then put into add mode, so no rows or criteria from an
            ' earlier note carry over.
            ClearForm()
            mblnAddFlag = True
            txtDocNo.Text = "New"
            dtpDocDate.Value = gStrLoginDate
            dtpRefDate.Value = gStrLoginDate
            dtpDocDate.Checked = True
            ' Save is enabled only when the user also has save rights.
            CmdSave.Enabled = blnAddFlag And mblnCanSave
            cmdView.Enabled = True
            cmdFind.Enabled = False
            cmdAdd.Enabled = False
            txtDocNo.ReadOnly = True
            txtRefNo.Focus()

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub


    ''' <summary>
    ''' Searches saved notes. The note type comes from the reason text and the other filled fields
    ''' become extra filter clauses from BuildString. A reason must be chosen first.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFind.Click

        If (mblnCanFind = False) Or (cmdFind.Enabled = False) Then
            Exit Sub
        End If
        Dim oDs As New DataSet, oBSCn As New WsClaimSettlement.WsClaimSettlement
        Try
            If cmbReason.Text = "" Then
                MsgBox("Please Reason", MsgBoxStyle.Information, "Message")
                cmbReason.Focus()
                Exit Sub
            End If

            ' Only these two reason names map to the credit note type; every other reason searches
            ' debit notes.
            If cmbReason.Text = "RGA-FREE" Or cmbReason.Text = "RGA-NPDCN" Then
                mstrDocType = "CRNT"

            Else
                mstrDocType = "DBNT"
            End If
            ' An empty document number is sent as the wildcard "%"; a typed number is sent here
            ' and also added as an exact match by BuildString.
            oDs = oBSCn.OpenCNDN(mstrDocType, gStrLOBCode, gStrCompCode, gStrLocCode, IIf(txtDocNo.Text = "", "%", Trim(txtDocNo.Text)), BuildString())

            ' Matches are shown on the View tab; with none, only the information box changes and
            ' the grids stay as they were.
            If oDs.Tables("CNDN").Rows.Count > 0 Then

                dgview.DataSource = oDs.Tables("CNDN")
                tpCNDN.SelectedTab = tpView
                setViewgrid()

            Else
                txtInformation.Text = "No record present"
            End If

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Opens the clicked note. Its lines come from Docsource by DOC_ID, and its header comes from
    ''' the found table filtered to the same DOC_ID.
    ''' </summary>
    Private Sub dgView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgview.Click
        Dim dftView As DataView, ds As New DataSet, ds2 As New DataSet, ds3 As New DataSet, dt As New DataTable
        dt = dgview.DataSource
        Dim objCN As New WsClaimSettlement.WsClaimSettlement
        Try
            ' Reads DOC_ID from the current row, so a click with no current row throws and is
            ' reported by the catch.
            ds2 = objCN.Docsource(dgview.CurrentRow.Cells("DOC_ID").Value.ToString)
            If dt.Rows.Count > 0 Then
                dftView = New DataView(dt)
                ' DOC_ID is compared as quoted text; FillHeader then uses the first matching row.
                dftView.RowFilter = "DOC_ID = '" & dgview.CurrentRow.Cells("DOC_ID").Value.ToString & "'"
                ' Header and lines are replaced only when the service returned lines; otherwise
                ' the Details tab keeps its old content.
                If ds2.Tables(0).Rows.Count > 0 Then
                    FillHeader(dftView)
                    tpCNDN.SelectedTab = tpDetails
                    dgInvoicedtls.DataSource = ds2.Tables("cndndtls")
                    setgrid()
                End If
                ' Tax details are enabled whenever the found table has rows, and they use the
                ' document id FillHeader stored in txtDocNo.Tag.
                cmdTaxDetails.Enabled = True
            Else
                cmdTaxDetails.Enabled = False
            End If
            txtAmount.Visible = True
            lblAmount.Visible = True

        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try



    End Sub

    ''' <summary>
    ''' Copies one found note into the header controls. The note's document date also fills the From
    ''' and To dates, and the id goes into txtDocNo.Tag for the tax form.
    ''' </summary>
    Sub FillHeader(ByVal dftView As DataView)

        Try
            With dftView.Item(0)
                txtDocNo.Text = .Item("USER_DOC_NO")
                txtDocNo.Tag = .Item("doc_id")
                dtpDocDate.Value = CDate(.Item("doc_date"))
                dtpFromDate.Value = CDate(.Item("doc_date"))
                dtpToDate.Value = CDate(.Item("doc_date"))

                dtpDocDate.Checked = True
                ' A null reference number shows as empty text.
                txtRefNo.Text = IIf(IsDBNull(.Item("ref_no")), "", (.Item("ref_no")))

                ' A null reference date shows the login date but ends unchecked, so BuildString
                ' adds no reference date filter for it.
                dtpRefDate.Value = CDate(IIf(IsDBNull(.Item("ref_date")), gStrLoginDate, (.Item("ref_date"))))
                If Not IsDBNull(.Item("ref_date")) Then
                    dtpRefDate.Checked = True
                Else
                    dtpRefDate.Checked = True
                    dtpRefDate.Checked = False
                End If
                ' The amount is shown with two decimals, for example 1234.5 becomes "1234.50".
                txtAmount.Text = Format(.Item("Doc_Value"), ".00")
                txtRemark.Text = .Item("Remarks")
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try


    End Sub
    ''' <summary>
    ''' Returns False, after a message, when the From date is earlier than the same day and month
    ''' one year before the login date. For example, a login on day 15 of month 6 accepts From dates
    ''' from day 15 of month 6 of the year before.
    ''' </summary>
    Public Function ValidatingDate() As Boolean
        Dim oDate As New BusServices.bsCDMiscelleanous

        Try
            ValidatingDate = False
            If System.DateTime.Compare(dtpFromDate.Value, DateSerial(Year(gStrLoginDate) - 1, Month(gStrLoginDate), gStrLoginDate.Day)) < 0 Then
                MsgBox("Entered Date cannot be Less than " & DateSerial(Year(gStrLoginDate) - 1, Month(gStrLoginDate), gStrLoginDate.Day), MsgBoxStyle.Critical, "Message")
                Exit Function
            End If
            ValidatingDate = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Saves the ticked invoice lines as one note. Save is disabled at the start to block a second
    ''' click, then enabled again on each early exit. After the service call the form is always
    ''' cleared, whether or not it succeeded.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim strMessage As String
        Dim oDs As DataSet
        Dim dtHead As DataTable, dtInv As DataTable

        If (mblnCanSave = False) Or (CmdSave.Enabled = False) Then
            Exit Sub
        End If
        CmdSave.Enabled = False
        ' Saving stops if the system date format check fails; the dates below are passed as short
        ' date strings.
        If isSystemDateFormatDDMMYYYY(False) = False Then
            CmdSave.Enabled = True
            Return
        End If
        Dim oMiscellaneous As New bsCDMiscelleanous
        Dim oCN As New WsClaimSettlement.WsClaimSettlement

        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    Me.Cursor = Cursors.WaitCursor

                    ' The remark rule is checked only after the user confirms.
                    If Not ValidateData() Then
                        Me.Cursor = Cursors.Arrow
                        CmdSave.Enabled = True
                        Exit Sub
                    End If
                    With oMiscellaneous
                        ' setbsProperties returns the object that is kept for the rest of the
                        ' save.
                        oMiscellaneous = .setbsProperties(gblnCN, gblnCNDNRequest)

                        oDs = New DataSet
                        dtHead = New DataTable
                        dtInv = New DataTable
                        ' dtHead is the table bound to the grid, so the filter below also changes
                        ' what the grid shows.
                        dtHead = dgInvoicedtls.DataSource
                        ' The user's last tick is still an edit of the grid: it is taken before the filter.
                        dgInvoicedtls.EndEdit()
                        Me.BindingContext(dtHead).EndCurrentEdit()

                        ' Only rows whose CHK value is true pass, and ToTable copies them into a
                        ' new table, leaving the bound table unchanged.
                        dtHead.DefaultView.RowFilter = "chk=TRUE"
                        dtInv = dtHead.DefaultView.ToTable.Copy

                        ' The DataSet is new, so this check only guards against a table of that
                        ' name being added twice.
                        If oDs.Tables.Contains("InvoiceDtls") Then
                            oDs.Tables.Remove("InvoiceDtls")
                        End If
                        oDs.Tables.Add(dtInv)
                        Dim userdocno As String = "%"
                        If oDs.Tables(0).Rows.Count > 0 Then
                            ' Sends the copied rows with the login context, remark, reason value
                            ' and reference data. The reference date is sent as Nothing when
                            ' unchecked.
                            strMessage = oCN.InsertCNDN(gStrCompCode, gStrLOBCode, gStrLocCode, mstrDocType, gstrSubTranType, gStrLOBYear, gStrLoginDate, txtRemark.Text.Trim, gstrUserId, cmbReason.SelectedValue, IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), IIf(dtpRefDate.Checked, dtpRefDate.Value.ToShortDateString, Nothing), gstrCurrency, gstrExchangeRate, oDs)
                        Else
                            MsgBox("Please select invoice", MsgBoxStyle.Information, "Message")
                            ' With nothing ticked, the filter is removed so the grid shows all
                            ' lines again before the user retries.
                            dtHead.DefaultView.RowFilter = ""
                            Me.Cursor = Cursors.Arrow
                            CmdSave.Enabled = True
                            Exit Sub
                        End If

                        ' The reply is only checked for the word "Successfully"; any other text is
                        ' shown in the information box.
                        If strMessage.Contains("Successfully") Then
                            MsgBox(strMessage, MsgBoxStyle.Information, "Message")
                            Call ClearForm()
                        Else
                            MsgBox("Fail to Save Records!!! Please check whether data is already saved", MsgBoxStyle.Information, "Message")
                            txtInformation.Text = strMessage
                            Call ClearForm()
                        End If
                    End With
                    oDs = Nothing
                Case MsgBoxResult.No
                    CmdSave.Enabled = True
                    Exit Sub
            End Select

            Me.Cursor = Cursors.Arrow

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ' After an exception Save comes back only if the form is still in add mode.
            CmdSave.Enabled = mblnAddFlag
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        oMiscellaneous = Nothing
    End Sub

    ''' <summary>
    ''' Returns False after prompting when the location parameter gstrRemarksMandatoryForCNDN is
    ''' "TRUE" in any letter case and the remark is blank; any other parameter value lets the save
    ''' go on.
    ''' </summary>
    Public Function ValidateData() As Boolean
        Dim oMisc As New bsMiscelleanous
        Dim strErrMsg As String
        Dim blnGridDataValid As Boolean = False
        Dim omiscellaneous As New bsCDMiscelleanous
        Try
            ValidateData = False
            'Check whether a remark is mandatory for credit/debit notes
            If UCase(oMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRemarksMandatoryForCNDN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then
                If txtRemark.Text.Trim = "" Then
                    MsgBox("Enter Remark ", MsgBoxStyle.Information, "Message")
                    txtRemark.Focus()
                    Exit Function
                End If
            End If
            ValidateData = True
            omiscellaneous = Nothing
            oMisc = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try

    End Function
    ''' <summary>
    ''' Builds extra SQL conditions for Find. Each clause starts with " AND" so it can be added
    ''' after existing conditions, and single quotes in typed text are doubled. When no field is
    ''' filled the result is Nothing.
    ''' </summary>
    Private Function BuildString() As String
        Dim utils As New Utilities.Utilities
        If txtDocNo.Text <> "" Then
            BuildString = BuildString & " AND   [SndDocument].[USER_DOC_NO]= '" & Strings.Replace(Trim(txtDocNo.Text), "'", "''") & "'"
        End If

        If dtpDocDate.Checked Then
            ' Dates are written month first, MM/dd/yyyy, whatever the local display format is.
            BuildString = BuildString & " AND   [SndDocument].[DOC_DATE]= '" & dtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
        End If

        If txtRefNo.Text <> "" Then
            BuildString = BuildString & " AND   [SndCNDN].[REF_NO]= '" & Strings.Replace(Trim(txtRefNo.Text), "'", "''") & "'"
        End If
        If dtpRefDate.Checked Then
            BuildString = BuildString & " AND   SndCndn.[REF_DATE]= '" & dtpRefDate.Value.ToString("MM/dd/yyyy") & "'"
        End If
        If cmbReason.Text <> "" Then
            ' The reason filter uses the selected value, not the displayed name; appending ""
            ' turns an empty selection into an empty string.
            BuildString = BuildString & " AND   SndCndn.[Reason_ID]= '" & Strings.Replace(CStr(cmbReason.SelectedValue & ""), "'", "''") & "'"
        End If
        Return BuildString
    End Function

    ''' <summary>
    ''' Double-clicking any cell of the Chk column ticks every row; any error here is ignored.
    ''' </summary>
    Private Sub dgInvoicedtls_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgInvoicedtls.CellDoubleClick
        Try
            If dgInvoicedtls.CurrentCell.ColumnIndex = dgInvoicedtls.Columns("Chk").Index Then
                For Cnt As Integer = 0 To dgInvoicedtls.RowCount - 1
                    dgInvoicedtls.Rows(Cnt).Cells("chk").Value = "TRUE"
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the loaded invoice lines, so lines loaded for one reason cannot be saved under
    ''' another.
    ''' </summary>
    Private Sub cmbReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If dgInvoicedtls.Rows.Count > 0 Then
            dgInvoicedtls.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Exports a copy of the details grid's table to a new Excel workbook. A header row, bold and
    ''' centred, is frozen and the columns are autofitted. The file is saved where the user chooses
    ''' and, if the user agrees, Excel is shown.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Dim FILE_NAME As String = "Claim_Debit_Note", dsData As New DataSet, dtExp As New DataTable, xlWorksheet As Excel.Worksheet, xlWorkbook As Excel.Workbook, x As Integer, strError As String
        Dim blnFlag As Boolean, rngToInsert As Excel.Range
        Dim strdate As Date
        dgInvoicedtls.EnableHeadersVisualStyles = False
        Try


            ' When the grid is unbound the table is Nothing and only a message is shown.
            dtExp = dgInvoicedtls.DataSource

            If Not IsNothing(dtExp) Then
                dsData.Tables.Add(dtExp.Copy)
                blnFlag = False

                Dim dsToExcel As DataSet = Nothing, strErr As String = String.Empty
                Try


                    dsToExcel = dsData
                    Dim objExcel As Excel.Application = Nothing
                    Dim objBook As Excel.Workbook = Nothing
                    Dim objSheet As Excel.Worksheet = Nothing, objRange As Excel.Range = Nothing
                    Dim str As String, str1 As String, str2 As String, strPath As String
                    Dim oMissing As Object = System.Reflection.Missing.Value
                    Try
                        Dim FromDate As Date
                        Dim ToDate As Date

                        'Instantiate Excel and start a new workbook.
                        objExcel = New Excel.Application
                        ' Alerts are turned off, so SaveAs would overwrite without asking; the
                        ' File.Exists check below refuses existing names instead.
                        objExcel.AlertBeforeOverwriting = False
                        objExcel.DisplayAlerts = False
                        objBook = objExcel.Workbooks.Add

                        'Get the reference of first sheet. By default its name is Sheet1.
                        'Store its reference to worksheet
                        objSheet = objExcel.ActiveWorkbook.ActiveSheet

                        'Add header row
                        str = "A1"
                        ' Converts the column count to its Excel letters. For example, 30 columns
                        ' and 5 rows give the range A1 to AD6, one header row plus the data rows.
                        str1 = GetExcelColumnName(dsToExcel.Tables(0).Columns.Count)
                        str2 = str1 & (dsToExcel.Tables(0).Rows.Count + 1).ToString
                        ' The whole block is written in one assignment from the array built by
                        ' GetData; its size matches this range.
                        objRange = objSheet.Range(str, str2)
                        'populate array into the Range
                        objRange.Value2 = GetData(dsToExcel.Tables(0))

                        'to select the first row (header row)
                        objSheet.Range("A1", str1 & "1").Font.Bold = True
                        'Freeze panes
                        objSheet.Activate()
                        ' Splitting below row 1 and freezing keeps the header visible while
                        ' scrolling.
                        objSheet.Application.ActiveWindow.SplitRow = 1
                        objSheet.Application.ActiveWindow.FreezePanes = True

                        'Autofit
                        objSheet.Range("A1", Type.Missing).Select()
                        objExcel.Selection.Columns.AutoFit()
                        objSheet.Range("A1", Type.Missing).Select()

                        'header center alignment
                        objSheet.Range("A1", str1 & "1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

                        ' Autofits every column covered by the data range.
                        objSheet.Range(str, str2).EntireColumn.AutoFit()

                        'Give file name and path if not given.
                        If String.IsNullOrEmpty(strPath) Then
                            objExcel.Caption = "untitled"
                        Else
                            objExcel.Caption = strPath
                        End If
                        'Display the saveas dialog box.
                        SaveDailog.Filter = "(*.xls)|*.xls|All files (*.*)|*.*"

                        ' The suggested name joins day, month and year with no separators, so its
                        ' date part is not always the same length.
                        str1 = "Calim Settlement _" & cmbReason.Text & "_" & Today.Day & Today.Month & Today.Year & ".xls"

                        SaveDailog.FileName = str1
                        If SaveDailog.ShowDialog() <> DialogResult.OK Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        'User give path for file to save.
                        str1 = SaveDailog.FileName

                        ' An existing file is never overwritten; the export stops and the finally
                        ' block below still closes Excel.
                        If File.Exists(str1) = True Then
                            MsgBox("File Already Exsist ! Rename / Delete / Move the File", MsgBoxStyle.Information, "Message")
                            objExcel.Visible = False
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        objBook.SaveAs(str1, Type.Missing, Type.Missing, Type.Missing, Type.Missing, _
                                       Type.Missing, Excel.XlSaveAsAccessMode.xlNoChange, Type.Missing, Type.Missing, _
                                       Type.Missing, Type.Missing, Type.Missing)

                        ' Yes only makes Excel visible; the finally block below still closes the
                        ' workbook and quits Excel.
                        If MsgBox("Excel File SuccessFully Generated in " & str1 & ".", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                            objExcel.Visible = True
                        Else
                            objExcel.Visible = False
                        End If
                        Me.Cursor = Cursors.Default
                        blnFlag = True
                    Catch ex As COMException
                        ' Specific COM error codes are turned into the messages written here; any
                        ' other COM error keeps its message and code.
                        If ex.ErrorCode = -2147221164 Then
                            strErr = "Error in export: Please install Microsoft Office (Excel) to use the Export to Excel feature."
                        ElseIf ex.ErrorCode = -2146827284 Then
                            strErr = "Error in export: Excel allows only 65,536 maximum rows in a sheet."
                        Else
                            strErr = "Error in export: " & ex.Message & Environment.NewLine & " Error: " & ex.ErrorCode
                        End If
                    Catch ex As Exception
                        strErr = "Error in export: " & ex.Message
                    Finally
                        ' Runs on every exit from the Try, including the early Exit Sub calls,
                        ' closing the workbook and quitting Excel before each COM object is
                        ' released. Errors during cleanup are ignored.
                        Try
                            If Not objBook Is Nothing Then
                                objBook.Close(Nothing, Nothing, Nothing) 'to fix exit excel issue
                            End If
                            objExcel.Workbooks.Close()

                            objExcel.Quit()
                            If Not objRange Is Nothing Then
                                releaseObject(objRange)
                            End If
                            If Not objSheet Is Nothing Then
                                releaseObject(objSheet)
                            End If
                            If Not objBook Is Nothing Then
                                releaseObject(objBook)
                            End If
                            If Not objExcel Is Nothing Then
                                releaseObject(objExcel)
                            End If
                        Catch
                        End Try

                        objSheet = Nothing
                        objBook = Nothing
                        objExcel = Nothing

                        ' Collecting and waiting for finalizers frees the remaining COM wrappers,
                        ' so the Excel process can end.
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                    End Try


                Catch ex As Exception
                    strErr = "Error in export: " & ex.Message
                End Try
            Else
                MsgBox("No Data for Export", MsgBoxStyle.Information, Nothing)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Releases one COM wrapper through Marshal.ReleaseComObject and ignores any failure. Setting
    ''' obj to Nothing only clears this local copy, because obj is passed ByVal.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Turns a 1-based column number into Excel letters by base-26 digits with no zero. For
    ''' example, 28 gives (27 Mod 26) = 1, which is "B"; then (28 - 1) \ 26 = 1 gives "A", so the
    ''' result is "AB". For 26 the result is "Z". Zero or less returns "".
    ''' </summary>
    Private Function GetExcelColumnName(ByVal intColumn As Integer) As String
        Dim strName As String = String.Empty
        While intColumn > 0
            ' Subtracting 1 first maps 1 to 26 onto A to Z, so 26 stays "Z" and does not roll over
            ' to another letter.
            Dim intMod As Integer = (intColumn - 1) Mod 26
            strName = Chr(65 + intMod) & strName
            intColumn = (intColumn - intMod) \ 26
        End While
        Return strName
    End Function

    ''' <summary>
    ''' Builds a 2-D array for one Excel range write: row 0 holds the column captions and rows 1 to
    ''' N hold the data.
    ''' </summary>
    Private Function GetData(ByVal a_dtData As DataTable) As Object(,)

        ' VB array bounds are upper indexes, so this has Rows.Count + 1 rows (room for the header)
        ' and Columns.Count columns.
        Dim objData(a_dtData.Rows.Count, a_dtData.Columns.Count - 1) As Object
        Dim iRow As Integer, iCol As Integer

        Try

            'Copy the DataTable to an object array
            'First copy the column names to the first row of the object array
            For iCol = 0 To a_dtData.Columns.Count - 1
                objData(0, iCol) = a_dtData.Columns(iCol).Caption
            Next

            'Copy the values to the object array
            Dim tmpDate As DateTime = Nothing
            Dim tmpString As String = String.Empty
            For iRow = 1 To a_dtData.Rows.Count
                For iCol = 0 To a_dtData.Columns.Count - 1
                    ' DateTime columns become text in the form MM/dd/yy hh:mm tt; null values are
                    ' copied as DBNull.
                    If a_dtData.Columns(iCol).DataType Is tmpDate.GetType Then
                        If Not (a_dtData.Rows(iRow - 1)(iCol) Is DBNull.Value) Then
                            DateTime.TryParse(a_dtData.Rows(iRow - 1)(iCol).ToString, tmpDate)
                            objData(iRow, iCol) = tmpDate.ToString("MM/dd/yy hh:mm tt")
                        Else
                            objData(iRow, iCol) = a_dtData.Rows(iRow - 1)(iCol)
                        End If
                    ElseIf a_dtData.Columns(iCol).DataType Is tmpString.GetType Then
                        If Not (a_dtData.Rows(iRow - 1)(iCol) Is DBNull.Value) Then
                            ' Line feeds are removed from text so each value stays on one line in
                            ' its cell.
                            tmpString = a_dtData.Rows(iRow - 1).Item(iCol).ToString.Replace(vbLf, "")
                            objData(iRow, iCol) = tmpString
                        Else
                            objData(iRow, iCol) = a_dtData.Rows(iRow - 1)(iCol)
                        End If
                    Else
                        objData(iRow, iCol) = a_dtData.Rows(iRow - 1)(iCol)
                    End If

                Next
            Next

        Catch ex As Exception
            ' A failure is only shown, and the partly filled array is still returned and written.
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try


        Return objData

    End Function

    ''' <summary>
    ''' Opens the tax details dialog for the note last opened from the View tab, using the id
    ''' FillHeader stored in txtDocNo.Tag and the form's credit note flag.
    ''' </summary>
    Private Sub cmdTaxDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaxDetails.Click
        Dim oTaxForm As New FrmTax
        Try
            oTaxForm.Doc_Id = txtDocNo.Tag
            oTaxForm.blnCn = gblnCN
            oTaxForm.ShowDialog()
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class
