Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.office.Interop.excel.DataConsolidateFunction


''' <summary>
''' Form code behind the due-date screen. Load fills the division and location lists and applies
''' rights. Get Invoices binds the invoice list to dgView. Double-clicks on Status recompute a due
''' date, and double-clicks on Details load the invoice lines. A masked box floats over Due Date
''' cells for typing. Update gathers rows marked Y and sends them to the web service.
''' </summary>
Public Class FrmDueDate

#Region "Private Declartion"

    ''' <summary>
    ''' Read only once, by SetRightsAndlabels1 in Load, so setting it after the form has loaded does
    ''' not change the rights.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Of these flags, only mblnCanSave and mblnCanFind are read in this class, to enable Update
    ''' and Get Invoices in Load.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Holds the last GetInvoices result. Its first table is bound to dgView, so grid edits land in
    ''' that table's rows.
    ''' </summary>
    Dim dsInvoices As New DataSet
    ''' <summary>
    ''' Location and division codes that the invoices in dsInvoices were loaded for.
    ''' </summary>
    Private mstrInvLocCode As String
    Private mstrInvLOBCode As String

#End Region

#Region "Form Events"

    Private Sub FrmDueDate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmDueDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim objclsLoginData As New BusServices.bsLoginData
            Dim objClsFun As New Utilities.Utilities
            Dim strCombo() As String
            Dim strLocCombo() As String
            Dim dVouchers As New DataSet
            Dim dSBatches As New DataSet

            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)

            ' Rights are applied before the lists are filled.
            btnUpdate.Enabled = mblnCanSave
            btnView.Enabled = mblnCanFind

            ' Both lookups are made for the company in gStrCompCode; the combos are filled only
            ' when the first table has rows.
            dVouchers = objclsLoginData.GetLOBInfo(gStrCompCode, "%")
            dSBatches = objclsLoginData.GetLocationInfo(gStrCompCode, "%")

            If dVouchers.Tables(0).Rows.Count > 0 Then
                ' The four names match the combos' ColumnNum of 4, and the designer's ColumnWidth
                ' of 276;0;0;0 shows only the first one.
                strCombo = New String() {"Lob_Name", "LOB_ID", "", ""}
                objClsFun.Fill_IBISCombo(cmbLOB, dVouchers, strCombo)
            End If

            If dSBatches.Tables(0).Rows.Count > 0 Then
                strLocCombo = New String() {"Loc_Name", "LOC_ID", "", ""}
                objClsFun.Fill_IBISCombo(cmbLOC, dSBatches, strLocCombo)
            End If

            ' A user whose global location code equals HDOF may pick any location; everyone else
            ' has the list locked to their own location name.
            If gStrLocCode = "HDOF" Then
                cmbLOC.Text = ""
                cmbLOC.Enabled = True
            Else
                cmbLOC.Text = gstrLocationName
                cmbLOC.Enabled = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            Dim wssnd As New BusServices.wsStkOpBalNew.wsStkOpBalNew

            ' The pickers display dd/MM/yyyy, but the service is sent the dates in MM/dd/yyyy
            ' order.
            dsInvoices = wssnd.GetInvoices(cmbLOC.SelectedItem.col2, gStrCompCode, cmbLOB.SelectedItem.col2, Format(CType(Me.dtpFromDate.Value, Date), "MM/dd/yyyy"), Format(CType(Me.dtpToDate.Value, Date), "MM/dd/yyyy"))
            mstrInvLocCode = cmbLOC.SelectedItem.col2
            mstrInvLOBCode = cmbLOB.SelectedItem.col2

            ' The column names here and in the handlers below must match the table the service
            ' returns. OLD_DUE_DATE is hidden but still read by the Status toggle and by Update.
            If dsInvoices.Tables(0).Rows.Count > 0 Then
                dgView.DataSource = dsInvoices.Tables(0)
                dgView.Columns("DOC_ID").Visible = False
                dgView.Columns("YEAR_ID").Visible = False
                dgView.Columns("ACC_ID").Visible = False
                dgView.Columns("DOC_NO").Visible = False
                dgView.Columns("OLD_DUE_DATE").Visible = False
                dgView.Columns("Invoice No").Width = 80
                dgView.Columns("Invoice Date").Width = 70
                dgView.Columns("Credit Days").Width = 30
                dgView.Columns("Customer Code").Width = 60
                dgView.Columns("Customer Name").Width = 200
                dgView.Columns("LR Date").Width = 70
                dgView.Columns("Due Date").Width = 70
                dgView.Columns("Status").Width = 35
                dgView.Columns("Details").Width = 35
            Else
                dgView.DataSource = Nothing
            End If

            ' The overlay and the details grid are reset so nothing from the previous list stays
            ' on screen.
            mskDueDate.Text = "__/__/____"
            mskDueDate.Visible = False

            dgInvDetails.DataSource = Nothing

        Catch ex As Exception
            ' Scrolled back first, as in Update: Mono keeps the scroll when unbound and throws while painting.
            If dgView.Rows.Count > 0 Then Me.dgView.Columns(0).Visible = True : Me.dgView.CurrentCell = Me.dgView(0, 0)
            dgView.DataSource = Nothing
            mskDueDate.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Sub dgView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellDoubleClick
        Try

            ' Toggling Status requires nonzero credit days, even when switching off. Val turns
            ' text such as abc into 0, so that is rejected too.
            If e.ColumnIndex = dgView.Columns("Status").Index Then
                If Val(txtCRDays.Text) = 0 Then
                    MsgBox("Enter Credit Days", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                ' Any value other than Y, including an empty cell, becomes Y.
                If dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Y" Then
                    dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "N"
                Else
                    dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Y"
                End If

                If dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Y" Then
                    ' The LR date is formatted as dd/MM/yyyy text, DateAdd adds Val(credit days)
                    ' days to it, and the result is written back as dd/MM/yyyy. With 30 credit
                    ' days, the due date becomes the LR date plus 30 days.
                    dgView.Rows(e.RowIndex).Cells("DUE DATE").Value = Format(DateAdd("d", Val(txtCRDays.Text), Format(dgView.Rows(e.RowIndex).Cells("LR DATE").Value, "dd/MM/yyyy")), "dd/MM/yyyy")
                Else
                    ' Switching Status off restores the due date that came from the service.
                    dgView.Rows(e.RowIndex).Cells("DUE DATE").Value = dgView.Rows(e.RowIndex).Cells("OLD_DUE_DATE").Value
                End If

            ElseIf e.ColumnIndex = dgView.Columns("Details").Index Then
                Dim wssnd As New BusServices.wsStkOpBalNew.wsStkOpBalNew
                Dim ds As New DataSet
                ' Loads the lines of the double-clicked invoice, found by its hidden DOC_ID, for
                ' the currently selected location and division.
                ds = wssnd.GetInvoiceDeails(cmbLOC.SelectedItem.col2, gStrCompCode, cmbLOB.SelectedItem.col2, dgView.Rows(e.RowIndex).Cells("DOC_ID").Value)
                If ds.Tables(0).Rows.Count > 0 Then
                    dgInvDetails.DataSource = Nothing
                    dgInvDetails.DataSource = ds.Tables(0)
                    dgInvDetails.Columns("PROD_ID").Visible = False
                    dgInvDetails.Columns("PROD_CODE").Width = 50
                    dgInvDetails.Columns("PROD_NAME").Width = 130
                    dgInvDetails.Columns("BATCH_ID").Width = 65

                Else
                    dgInvDetails.DataSource = Nothing
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellEndEdit
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgView_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellEnter
        Try

            ' Column and cell names are matched without regard to case, so Due date, Due Date and
            ' DUE DATE all find the same column.
            If e.ColumnIndex = dgView.Columns("Due Date").Index Then
                mskDueDate.Text = "__/__/____"
                mskDueDate.Visible = False
                ' Both controls sit in Panel2, so the cell rectangle is shifted by dgView's
                ' offset. The +5 equals dgView's Left in the designer, so it must change if the
                ' grid moves.
                mskDueDate.Top = Me.dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Top + Me.dgView.Top
                mskDueDate.Left = Me.dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Left + 5
                mskDueDate.Size = Me.dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Size
                mskDueDate.Visible = True
                ' Focus fires GotFocus, which applies the mask. Select(0, 10) then highlights the
                ' whole dd/MM/yyyy text.
                mskDueDate.Text = dgView.Rows(e.RowIndex).Cells("Due Date").Value
                mskDueDate.Focus()
                mskDueDate.Select(0, 10)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mskDueDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDueDate.GotFocus
        ' The mask is applied only on focus. Two digits, two digits and four digits fit a
        ' 10-character dd/MM/yyyy date.
        mskDueDate.Mask = "##/##/####"
    End Sub

    Private Sub mskDueDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDueDate.LostFocus
        Try
            ' Only text that IsDate accepts is written back, and writing it also marks the current
            ' row's Status as Y.
            If IsDate(mskDueDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("Due Date").Value = mskDueDate.Text
                dgView.Rows(dgView.CurrentRow.Index).Cells("Status").Value = "Y"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mskDueDate_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles mskDueDate.MaskInputRejected

    End Sub

    ''' <summary>
    ''' Rows are collected first, then validated, then sent. A failed validation sends nothing, but
    ''' Status values set by the loop stay in the grid.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try

            Dim dsDueDate As New DataSet
            Dim dtDueDate As New DataTable
            Dim wssnd As New BusServices.wsStkOpBalNew.wsStkOpBalNew

            Dim strResult As String
            Dim drRow As DataRow

            ' Both columns are strings, so the service receives DOC_ID and the due date as text.
            dtDueDate.Columns.Add("DOC_ID", Type.GetType("System.String"))
            dtDueDate.Columns.Add("DUE_DATE", Type.GetType("System.String"))
            dsDueDate.Tables.Add(dtDueDate)

            For intcnt As Integer = 0 To dgView.Rows.Count - 1
                With dgView
                    ' A row whose due date differs from OLD_DUE_DATE is forced to Y, so typed
                    ' edits are sent even if Status was never toggled.
                    If dgView.Rows(intcnt).Cells("Due date").Value <> dgView.Rows(intcnt).Cells("OLD_DUE_DATE").Value Then
                        dgView.Rows(intcnt).Cells("Status").Value = "Y"
                    End If
                    If dgView.Rows(intcnt).Cells("Status").Value = "Y" Then
                        drRow = dsDueDate.Tables(0).NewRow
                        drRow("DOC_ID") = .Rows(intcnt).Cells("DOC_ID").Value
                        ' The due date goes out in MM/dd/yyyy order, the same order GetInvoices is
                        ' sent.
                        drRow("DUE_DATE") = Format(.Rows(intcnt).Cells("Due Date").Value, "MM/dd/yyyy")
                        dsDueDate.Tables(0).Rows.Add(drRow)
                    End If
                End With
            Next

            If ValidateDueDate() = False Then
                Exit Sub
            Else
                If dsDueDate.Tables(0).Rows.Count > 0 Then
                    ' Uses the location and division codes that the displayed invoices were
                    ' loaded for.
                    strResult = wssnd.UpdateDueDate(mstrInvLocCode, gStrCompCode, mstrInvLOBCode, dsDueDate)
                    ' A non-empty reply is shown and the grid is cleared, so the user must press
                    ' Get Invoices again. An empty reply shows an empty critical message.
                    If strResult <> "" Then
                        MsgBox(strResult, MsgBoxStyle.Information, "Message")
                        ' Mono's grid counts the hidden columns when it scrolls to a cell and keeps
                        ' that scroll when unbound, then throws while painting: the first cell,
                        ' shown, made current scrolls it back.
                        Me.dgView.Columns(0).Visible = True : Me.dgView.CurrentCell = Me.dgView(0, 0)
                        Me.dgView.DataSource = Nothing
                        mskDueDate.Visible = False

                    Else
                        MsgBox(strResult, MsgBoxStyle.Critical, "Message")
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mskDueDate_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDueDate.ModifiedChanged
        Try
            ' Copies the masked text into the current row's Due Date each time the box's Modified
            ' flag changes, with the same IsDate check that LostFocus applies.
            If IsDate(mskDueDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("Due Date").Value = mskDueDate.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mskDueDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDueDate.TextChanged

    End Sub

#End Region


#Region "Function"
    ''' <summary>
    ''' Returns True only when every row marked Y has a due date not less than both its Invoice Date
    ''' and its LR Date. On the first failing row it shows a message, and Exit Try skips the True
    ''' assignment, so the result stays False.
    ''' </summary>
    Private Function ValidateDueDate()

        Dim objExp As Exception
        ValidateDueDate = Nothing
        Try
            ValidateDueDate = False
            For I As Integer = 0 To dgView.RowCount - 1
                Dim dRow As DataGridViewRow
                If dgView.Rows(I).Cells("Status").Value = "Y" Then
                    dRow = dgView.Rows(I)
                    If (dRow.Cells("Due Date").Value < dRow.Cells("Invoice Date").Value) Or (dRow.Cells("Due Date").Value < dRow.Cells("LR Date").Value) Then
                        MsgBox("Due date Should Not be less than Invoice Date / LR Date", MsgBoxStyle.Information, "Message")
                        Exit Try
                    End If
                    dRow = Nothing
                End If
            Next

            ValidateDueDate = True

        Catch ex As Exception
            objExp = ex
        End Try

        If Not objExp Is Nothing Then
            ' Any error is rethrown as an ApplicationException carrying the message, the form's
            ' type name and the method where the error arose. btnUpdate_Click catches it and shows
            ' it.
            Throw New ApplicationException(objExp.Message & vbNewLine & TypeName(Me) & ":" & objExp.TargetSite.Name)
        End If

        objExp = Nothing

    End Function

#End Region
End Class
