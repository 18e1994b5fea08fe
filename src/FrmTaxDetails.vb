#Region "Options and Imports"
Option Explicit On
Imports BusServices
Imports System.Windows.Forms
#End Region
''' <summary>
''' Form half of the tax-details dialog. The caller fills GridDst, HeaderDst, AddFlag,
''' gstrTransferMode and GRNTaxDetails before showing it, because the Load handler reads them at
''' once to choose between the editable view and the read-only view.
''' </summary>
Public Class FrmTaxDetails
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    Enum EnumTax
        firstcolumn
        EleNo
        EleName
        EleValue
        ElePer
        EleEffect
        ElePosition
        BASIS4CAL
        Lastcolumn
    End Enum
    ''' <summary>
    ''' Transfer mode. Only "P" combined with AddFlag gives the editable, recalculating view, and
    ''' only "P" triggers the non-positive net warning on OK.
    ''' </summary>
    Public gstrTransferMode As String
    ''' <summary>
    ''' Passed through unchanged as the second argument of InsertGrn.
    ''' </summary>
    Public gblnLocalsap As String
    ''' <summary>
    ''' Passed through unchanged as the third argument of InsertGrn.
    ''' </summary>
    Public gDocType As String
    ''' <summary>
    ''' Holds the element tables read during load (TaxDataProductWise, TaxDetails, Elements).
    ''' cmdOk_Click adds the grid's table to it, submits it and, after a success reply, empties it
    ''' and sets it to Nothing.
    ''' </summary>
    Dim dselements As New DataSet
    ''' <summary>
    ''' Product-wise tax rows, after the optional ELE_ID filter. LoadForm merges them into one row
    ''' per element and rate.
    ''' </summary>
    Private mdtTaxDataProductWise As New DataTable
    ''' <summary>
    ''' Parameter text read in Load. LoadForm tests it case-insensitively against FALSE, but against
    ''' the exact uppercase TRUE.
    ''' </summary>
    Private gblnPurchasegrnforSapImport As String

    ''' <summary>
    ''' Form-level scratch row reused by every NewRow/Rows.Add step in LoadForm. cmdOk_Click
    ''' declares its own local dr, which hides this one.
    ''' </summary>
    Private dr As DataRow
    ''' <summary>
    ''' Receipt lines. They are sent to BillingElements to compute taxes and to InsertGrn as the
    ''' lines to save.
    ''' </summary>
    Private _GridDst As New DataSet
    ''' <summary>
    ''' Receipt header. Row 0 must exist, because it supplies ACCID in LoadForm and every header
    ''' column read in cmdOk_Click.
    ''' </summary>
    Private _HeaderDst As New DataSet
    Private _docId As String
    Private _blnAddFlag As Boolean

    Private datagridtextBox As DataGridTextBoxColumn
    ''' <summary>
    ''' Set to False only by SetControl.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    ''' <summary>
    ''' Set to True only after InsertGrn reports success, so the caller can tell a saved receipt
    ''' from a cancelled one after the form closes.
    ''' </summary>
    Public blnIsTransaction As Boolean = False
    ''' <summary>
    ''' Tax tables supplied by the caller. They replace the BillingElements call when the parameter
    ''' is not FALSE, and they are the TaxDetails source for the read-only view.
    ''' </summary>
    Public GRNTaxDetails As New DataSet
    Public mShowProductTax As Boolean
#End Region
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
#Region "Properties"
    ''' <summary>
    ''' The setter replaces the default empty DataSet, so a caller that never sets it leaves
    ''' LoadForm without header or line tables.
    ''' </summary>
    Public Property GridDst() As DataSet
        Set(ByVal Value As DataSet)
            _GridDst = Value
        End Set
        Get
            Return (_GridDst)
        End Get
    End Property

    Public Property HeaderDst() As DataSet
        Set(ByVal Value As DataSet)
            _HeaderDst = Value
        End Set
        Get
            Return (_HeaderDst)
        End Get
    End Property

    Public Property docId() As String
        Set(ByVal Value As String)
            _docId = Value
        End Set
        Get
            Return (_docId)
        End Get
    End Property

    Public Property AddFlag() As Boolean
        Set(ByVal Value As Boolean)
            _blnAddFlag = Value
        End Set
        Get
            Return (_blnAddFlag)
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Asks for confirmation, builds the element set and optionally warns about a non-positive net.
    ''' It then submits header, lines and taxes in one InsertGrn call, and closes the form only when
    ''' the reply contains " Successfully".
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Answering No leaves the form open and sends nothing.
            If MsgBox("Save ?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.No Then
                Exit Sub
            End If
            If validateField() = True Then
                Dim ds As New DataSet
                Dim gobjGrn As New bsPurchaseGrn
                Dim frm As New FrmPurchase
                If Not dgElement.DataSource Is Nothing Then
                    ' Copies the grid's bound view into dselements as an extra table. ToTable
                    ' keeps only rows that pass the display filter, and it carries the "(+)"/"(-)"
                    ' EFFECT text and the NetValue column. The copy left by an earlier OK that
                    ' saved nothing is replaced.
                    If dselements.Tables.Contains("TaxData") Then dselements.Tables.Remove("TaxData")
                    dselements.Tables.Add(DirectCast(dgElement.DataSource, DataView).ToTable.Copy)
                End If
                If gstrTransferMode = "P" Then
                    ' Val reads the leading number of the box. An empty box gives 0, so a missing
                    ' net also raises the warning.
                    If Val(txtNetValue.Text) <= 0 Then
                        If MsgBox("Taxes will not be calculated for this GRN..." & vbNewLine & "Still want to Continue - ?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                Dim strLocAcc As String = ""
                ' Looks up the location's LOC_ACC_ID column value, which is passed to InsertGrn
                ' right after AccId.
                strLocAcc = gobjGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "LOC_ACC_ID")
                ' Header row 0 must hold every column named below. A missing column throws, and
                ' the Catch shows it as a message box.
                Dim dr As DataRow = HeaderDst.Tables(0).Rows(0)
                ' All arguments are positional, so their order must match InsertGrn's parameter
                ' list exactly. Header values pass as Object straight from the row, and DBNull
                ' values are passed on unchanged.
                Dim ResponseMSg As String = gobjGrn.InsertGrn(gstrTransferMode, gblnLocalsap, gDocType, "GR", False, gStrLocCode, dr("Source"), gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstrUserId, dr("Doc_Date"), _
                dr("Remark"), dr("Ref_No"), dr("Ref_Date"), dr("Gp_No"), dr("Gp_Date"), dr("GrnValue"), dr("Lr_No"), dr("Lr_Date"), dr("StnValue"), dr("NoofShippers"), dr("Transporter"), GridDst, dr("TaxableCharges"), dr("UnloadingRate"), dr("OtherCharges"), dselements, dr("AccId"), strLocAcc, dr("STNID"), gstrCurrency, gstrExchangeRate, dr("REASON_ID"))
                ' frm is a fresh FrmPurchase that this method never displays; only its Msg
                ' property is set.
                frm.Msg = ResponseMSg
                MsgBox(ResponseMSg, MsgBoxStyle.Information, "Message")
                ' Success is judged from the reply text alone, and the leading space is part of
                ' the match. "Saved Successfully" matches, but a reply that begins with
                ' "Successfully" does not.
                If ResponseMSg.Contains(" Successfully") = True Then
                    Me.Close()
                    ' The flag is set after Close is requested. Both run inside this handler, so
                    ' the caller sees the flag once the dialog returns.
                    blnIsTransaction = True
                    ' Removes tables from the last index down, so each RemoveAt leaves the earlier
                    ' indices unchanged. This runs only after a success reply: after a failure the
                    ' form keeps its tables, so OK can send the receipt again.
                    For i As Integer = dselements.Tables.Count - 1 To 0 Step -1
                        dselements.Tables.RemoveAt(i)
                    Next
                    dselements = Nothing
                End If
            End If
        Catch ex As Exception
            ' Errors from the service calls end here as a message box, and the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new, empty DataSet on every call. The Catch wraps any error the same way as the
    ''' other helpers.
    ''' </summary>
    Function AddgrdToDataset() As DataSet
        Dim dsReturn As New DataSet

        Try

            Return (dsReturn)


        Catch ex As Exception
            ' Rethrows as an ApplicationException whose message adds the form's type name and the
            ' name of the failing method, for the caller's message box.
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try


    End Function
    ''' <summary>
    ''' Returns True on every call, so cmdOk_Click always goes on to submission once the user
    ''' confirms.
    ''' </summary>
    Function validateField() As Boolean
        Try
            Dim blnSelect As Boolean = False
            Dim intCnt As Integer = 0

            validateField = True      ' return true if success
            Exit Function
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try


    End Function


#Region " Load Form"
    ''' <summary>
    ''' Reads the SAP-import parameter before LoadForm, because LoadForm branches on it. Any failure
    ''' is shown as a message and leaves the form open with an empty grid.
    ''' </summary>
    Private Sub FrmTaxDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim clsmisc As New BusServices.bsMiscelleanous

            ' The path is the shared parameter folder plus a fixed file name. returnParamValue is
            ' given the company, LOB and location codes plus the key.
            Dim strXmlFile As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            gblnPurchasegrnforSapImport = clsmisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPurchasegrnviewenableforSapImport", strXmlFile, "")
            LoadForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the grid in one of two modes. In add mode with transfer mode "P" or "N", it merges
    ''' product-wise taxes into one row per element and rate, adds the editable elements, computes a
    ''' running net with a rounding row and unlocks editable values. Otherwise FillDetails shows the
    ''' saved taxes read-only and OK is hidden.
    ''' </summary>
    Sub LoadForm()
        Try

            Dim objClbs As New WsPurchaseGrn.WsPurchaseGrn

            ' A non-saleable purchase (N) is saved only through this dialog, as a purchase is: it takes the
            ' purchase's billing elements (the read-only path below hides OK and finds no taxes to show).
            If AddFlag = True And (gstrTransferMode = "P" Or gstrTransferMode = "N") Then
                Dim strSupp As String
                ' ACCID from the header is the supplier account passed to BillingElements.
                strSupp = Me.HeaderDst.Tables(0).Rows(0)("ACCID")
                ' Any value other than FALSE, in any case, takes the caller-supplied GRNTaxDetails
                ' instead of calling the service.
                If UCase(gblnPurchasegrnforSapImport) = "FALSE" Then
                    dselements = objClbs.BillingElements(GridDst, _
                                                "", gStrLocCode, "", gStrLOBCode, gStrCompCode, gStrLOBYear, _
                                                strSupp, "")
                Else
                    dselements = GRNTaxDetails
                End If
                mdtTaxDataProductWise = New DataTable
                If gblnPurchasegrnforSapImport = "TRUE" And gstrTransferMode = "P" Then
                    ' In SAP-import mode, ELE_ID 10 and 01 are dropped from the product-wise rows.
                    ' The TaxDetails pass below adds them back, together with 02 and 03, as
                    ' separate rows.
                    dselements.Tables("TaxDataProductWise").DefaultView.RowFilter = "ELE_ID<>'10' and ELE_ID<>'01'"
                    mdtTaxDataProductWise = dselements.Tables("TaxDataProductWise").DefaultView.ToTable
                Else
                    ' Copy keeps the source table untouched by the filters applied later.
                    mdtTaxDataProductWise = dselements.Tables("TaxDataProductWise").Copy
                End If

                Dim dtCombineTax As New DataTable
                ' A filter that matches nothing makes ToTable return an empty table with the same
                ' columns. That empty table is the schema for the merged table.
                mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"
                dtCombineTax = mdtTaxDataProductWise.DefaultView.ToTable.Copy
                dtCombineTax.TableName = "TaxData"
                ' IsEditable, and later NetValue, become string columns, because Columns.Add with
                ' only a name defaults to String.
                dtCombineTax.Columns.Add("IsEditable")
                For Each drTax As DataRow In mdtTaxDataProductWise.Rows
                    ' Rows merge on ELE_ID and ELE_RATE together. For example, two products each
                    ' carrying ELE_ID 02 at rate 5, with values 10 and 15, give one row valued 25,
                    ' with BASED_ON summed as well.
                    dtCombineTax.DefaultView.RowFilter = "ELE_ID = '" & drTax("ELE_ID") & "' and ELE_RATE='" & drTax("ELE_RATE") & "'"
                    If dtCombineTax.DefaultView.Count = 0 Then
                        dr = dtCombineTax.NewRow
                        dr("ELE_ID") = drTax("ELE_ID")
                        dr("ELE_NAME") = drTax("ELE_NAME")
                        dr("ELE_POSITION") = drTax("ELE_POSITION")
                        dr("EFFECT") = drTax("EFFECT")
                        dr("ELE_TYPE") = drTax("ELE_TYPE")
                        dr("ELE_RATE") = drTax("ELE_RATE")
                        dr("BASED_ON") = drTax("BASED_ON")
                        dr("ELE_VALUE") = drTax("ELE_VALUE")
                        dr("FORMULA") = drTax("FORMULA")
                        dr("ACC_ID") = drTax("ACC_ID")

                        ' Clears the old filter before setting the new one. The Elements row
                        ' decides whether the user may edit this element, and an element missing
                        ' there is read-only.
                        dselements.Tables("Elements").DefaultView.RowFilter = ""
                        dselements.Tables("Elements").DefaultView.RowFilter = "ELE_ID = '" & drTax("ELE_ID") & "'"
                        If dselements.Tables("Elements").DefaultView.Count > 0 Then
                            dr("IsEditable") = dselements.Tables("Elements").DefaultView.Item(0)("IsEditable")
                        Else
                            dr("IsEditable") = "N"
                        End If
                        dtCombineTax.Rows.Add(dr)
                    Else
                        ' Item(0) is the single merged row that matches, because each ELE_ID and
                        ' rate pair is only ever added once.
                        Dim drViewTax As DataRowView = dtCombineTax.DefaultView.Item(0)
                        drViewTax("ELE_VALUE") += drTax("ELE_VALUE")
                        drViewTax("BASED_ON") += drTax("BASED_ON")
                    End If
                Next
                'Displays the individual SAP taxes instead of their total.
                If gblnPurchasegrnforSapImport = "TRUE" And gstrTransferMode = "P" Then
                    ' Only these four element ids are taken from TaxDetails, and FORMULA and
                    ' ACC_ID are left blank for them.
                    dselements.Tables("TaxDetails").DefaultView.RowFilter = "ELE_ID='02' or ELE_ID='03' or ELE_ID='10' or ELE_ID='01'"
                    For Each drTaxDetail As DataRow In dselements.Tables("TaxDetails").DefaultView.ToTable.Rows

                        dtCombineTax.DefaultView.RowFilter = "ELE_ID = '" & drTaxDetail("ELE_ID") & "' and ELE_RATE='" & drTaxDetail("ELE_RATE") & "'"
                        If dtCombineTax.DefaultView.Count = 0 Then
                            dr = dtCombineTax.NewRow
                            dr("ELE_ID") = drTaxDetail("ELE_ID")
                            dr("ELE_NAME") = drTaxDetail("ELE_NAME")
                            dr("ELE_POSITION") = drTaxDetail("ELE_POSITION")
                            dr("EFFECT") = drTaxDetail("EFFECT")
                            dr("ELE_TYPE") = drTaxDetail("ELE_TYPE")
                            dr("ELE_RATE") = drTaxDetail("ELE_RATE")
                            dr("BASED_ON") = drTaxDetail("BASED_ON")
                            dr("ELE_VALUE") = drTaxDetail("ELE_VALUE")
                            dr("FORMULA") = ""
                            dr("ACC_ID") = ""

                            dselements.Tables("Elements").DefaultView.RowFilter = ""
                            dselements.Tables("Elements").DefaultView.RowFilter = "ELE_ID = '" & drTaxDetail("ELE_ID") & "'"
                            If dselements.Tables("Elements").DefaultView.Count > 0 Then
                                dr("IsEditable") = dselements.Tables("Elements").DefaultView.Item(0)("IsEditable")
                            Else
                                dr("IsEditable") = "N"
                            End If
                            dtCombineTax.Rows.Add(dr)
                        Else
                            Dim drViewTax As DataRowView = dtCombineTax.DefaultView.Item(0)
                            drViewTax("ELE_VALUE") += drTaxDetail("ELE_VALUE")
                            drViewTax("BASED_ON") += drTaxDetail("BASED_ON")
                        End If

                    Next
                End If
                dselements.Tables("Elements").DefaultView.RowFilter = ""
                ' Every element flagged editable gets a row even when no tax was computed for it,
                ' so the user can type a value.
                dselements.Tables("Elements").DefaultView.RowFilter = "IsEditable='Y'" 'All Editable Elemnts
                For Each drElement As DataRow In dselements.Tables("Elements").DefaultView.ToTable.Rows
                    dtCombineTax.DefaultView.RowFilter = ""
                    ' Matches on ELE_ID only, so an editable element already present at any rate
                    ' is not added again.
                    dtCombineTax.DefaultView.RowFilter = "ELE_ID = '" & drElement("ELE_ID") & "' "
                    If dtCombineTax.DefaultView.Count = 0 Then
                        dr = dtCombineTax.NewRow
                        dr("ELE_ID") = drElement("ELE_ID")
                        dr("ELE_NAME") = drElement("ELE_NAME")
                        dr("ELE_POSITION") = drElement("ELE_POSITION")
                        dr("EFFECT") = drElement("EFFECT")
                        ' ELE_TYPE is filled from BASIS4CAL here, not from an ELE_TYPE column.
                        dr("ELE_TYPE") = drElement("BASIS4CAL")
                        dr("ELE_RATE") = 0
                        dr("BASED_ON") = 0
                        dr("ELE_VALUE") = 0
                        dr("FORMULA") = ""
                        dr("ACC_ID") = drElement("ACC_ID")
                        dr("IsEditable") = drElement("IsEditable")
                        dtCombineTax.Rows.Add(dr)
                    End If
                    dtCombineTax.DefaultView.RowFilter = ""
                Next
                dtCombineTax.Columns.Add("NetValue")
                ' The running total depends on this order. Rows are summed by ELE_POSITION, then
                ' ELE_ID, and the rounding row 98 rounds whatever was summed before it.
                dtCombineTax.DefaultView.Sort = "ELE_POSITION,ELE_ID"
                dtCombineTax.DefaultView.RowFilter = ""
                Dim dblprodvalue As Double
                ' Walks the sorted view, so each row's NetValue is the running total up to and
                ' including that row.
                For i As Integer = 0 To dtCombineTax.DefaultView.Count - 1

                    With dtCombineTax.DefaultView.Item(i)
                        ' Converts the stored A flag to display text. Every later calculation,
                        ' including dgElement_CellValueChanged, tests for "(+)" rather than A.
                        If .Item("EFFECT") = "A" Then
                            .Item("EFFECT") = "(+)"
                        Else
                            .Item("EFFECT") = "(-)"
                        End If
                        If .Item("ELE_ID") = "98" Then
                            ' Difference between the total rounded to whole units and to two
                            ' decimals. For example, 1234.56 gives 1235 - 1234.56 = 0.44, bringing
                            ' the net to 1235.00.
                            Dim Roundoff_Calc As Double = Math.Round(dblprodvalue, 0) - Math.Round(dblprodvalue, 2)
                            ' Math.Round rounds halves to even, so 1234.50 rounds to 1234 and
                            ' gives -0.5. This case is forced to +0.5, so the net becomes 1235
                            ' rather than 1234.
                            If Math.Round(Roundoff_Calc, 2) = -0.5 Then
                                .Item("ELE_VALUE") = 0.5
                            Else
                                .Item("ELE_VALUE") = System.Math.Round(Roundoff_Calc, 2)
                            End If

                            ' The rounding row always adds its value, whatever its stored effect,
                            ' because the sign is already carried in the value.
                            .Item("EFFECT") = "(+)"
                            dblprodvalue += .Item("ELE_VALUE")
                        Else
                            ' Element 10 is shown with its value but never enters the running
                            ' total.
                            If (.Item("ELE_ID") <> "10") Then
                                If .Item("EFFECT") = "(+)" Then
                                    dblprodvalue = dblprodvalue + .Item("ELE_VALUE")
                                Else
                                    dblprodvalue = dblprodvalue - .Item("ELE_VALUE")
                                End If
                            End If
                        End If
                        .Item("NetValue") = dblprodvalue
                    End With
                Next
                ' Set before the display filter is applied, so the net includes all rows, hidden
                ' ones as well.
                txtNetValue.Text = dblprodvalue
                ' Hides zero-valued rows the user cannot edit. Editable rows stay visible even at
                ' zero.
                dtCombineTax.DefaultView.RowFilter = "ELE_VALUE<>0 or IsEditable='Y'"
                dgElement.DataSource = dtCombineTax.DefaultView
                ' Every column is locked and made unsortable first, because sorting would break
                ' the order that the running NetValue follows.
                For intCol As Integer = 0 To dgElement.Columns.Count - 1
                    dgElement.Columns(intCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    dgElement.Columns(intCol).ReadOnly = True
                    dgElement.Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
                    With dgElement.Columns(intCol)
                        Select Case .Name
                            ' Key, formula and flag columns stay in the table for submission but
                            ' are hidden.
                            Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE", "FORMULA", "ACC_ID", "IsEditable"
                                .Visible = False

                            Case "ELE_NAME"
                                .HeaderText = "Element"

                            Case "ELE_RATE"
                                .HeaderText = "%"
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case "ELE_VALUE"
                                .HeaderText = "Value"
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case "EFFECT"
                                .HeaderText = ""

                            Case "NetValue"
                                .HeaderText = "Net Value"
                                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        End Select
                    End With
                Next
                For intRow As Integer = 0 To dgElement.RowCount - 1

                    ' After the columns are locked, only the ELE_VALUE cell of rows flagged Y is
                    ' opened for editing. A DBNull flag counts as N.
                    If IIf(IsDBNull(dgElement.Item("IsEditable", intRow).Value), "N", dgElement.Item("IsEditable", intRow).Value) = "Y" Then
                        dgElement.Item("ELE_VALUE", intRow).ReadOnly = False
                    End If
                Next
            Else
                ' Read-only path for viewing an existing receipt. OK is hidden, so nothing can be
                ' submitted again.
                Call FillDetails()
                cmdOk.Visible = False
            End If
        Catch ex As Exception
            ' Wraps the error with the form and method name; the Load handler shows it.
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the saved taxes from GRNTaxDetails.TaxDetails without merging or rounding. Without
    ''' that table, the grid binds to an empty table and the net is 0.
    ''' </summary>
    Public Sub FillDetails()
        Dim objNew As New bsGrnTaxData
        Dim dstFill As New DataSet
        Dim dstElements As New DataTable
        Try
            If GRNTaxDetails.Tables.Contains("TaxDetails") Then
                dstElements = GRNTaxDetails.Tables("TaxDetails").Copy
                dstFill.Tables.Add(dstElements)
            End If

            ' Only positive values are displayed, but the net below sums every row of the copy,
            ' including zero or negative ones.
            dstElements.DefaultView.RowFilter = "ELE_VALUE >0 "
            dgElement.DataSource = dstElements.DefaultView.ToTable
            Dim dblprodvalue As Double
            If dstFill.Tables.Count > 0 Then
                For i As Integer = 0 To dstFill.Tables(0).Rows.Count - 1
                    If dstFill.Tables(0).Rows(i)("ele_ID") <> "10" Then
                        ' Effect A adds the value and any other effect subtracts it; for example,
                        ' 100 with A and 5 with another effect give 95. Element 10 is skipped, as
                        ' in LoadForm.
                        dblprodvalue = dblprodvalue + IIf(Trim(dstFill.Tables(0).Rows(i)("Effect")) = "A", dstFill.Tables(0).Rows(i)("ele_value"), 0 - dstFill.Tables(0).Rows(i)("ele_value"))
                    End If
                Next
            End If
            txtNetValue.Text = dblprodvalue
            For intCol As Integer = 0 To dgElement.Columns.Count - 1
                dgElement.Columns(intCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgElement.Columns(intCol).ReadOnly = True
                dgElement.Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgElement.Columns(intCol)
                    Select Case .Name
                        ' DOC_ID is hidden in this list, and IsEditable is not listed.
                        Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE", "FORMULA", "ACC_ID", "DOC_ID"
                            .Visible = False

                        Case "ELE_NAME"

                            .HeaderText = "Element"

                        Case "ELE_RATE"
                            .HeaderText = "%"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case "ELE_VALUE"
                            .HeaderText = "Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case "EFFECT"

                            .HeaderText = ""

                        Case "NetValue"
                            .HeaderText = "Net Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    End Select
                End With
            Next
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Empty handler with no Handles clause.
    ''' </summary>
    Private Sub txtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler. It passes the key
    ''' event to AllowNumbersOnly.
    ''' </summary>
    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        AllowNumbersOnly(e)
    End Sub
    ''' <summary>
    ''' Positions Control over cell iRow, iCol of the late-bound flx object, which must expose Row,
    ''' Col, top, left and the Cell* measures. Each cell measure is divided by 15 before use, and
    ''' blnIsInEnterCell is cleared first.
    ''' </summary>
    Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            blnIsInEnterCell = False
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + flx.CellTop / 15
            Control.Left = flx.left + flx.CellLeft / 15
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes without submitting, so blnIsTransaction stays False.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Whenever a value changes in an editable row, recalculates the running net and the rounding
    ''' row in the same order and by the same rules as LoadForm, then rebinds the grid.
    ''' </summary>
    Private Sub dgElement_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgElement.CellValueChanged
        Try
            Dim dblprodvalue As Double = 0
            ' Header cells report row -1 and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            If AddFlag = True And (gstrTransferMode = "P" Or gstrTransferMode = "N") Then
                Dim dvtax As New DataView
                Dim dvViewTax As New DataView
                ' LoadForm binds the grid to the merged table's DefaultView, so
                ' dvtax.Table.DefaultView below is that same view, with its display filter still
                ' applied.
                dvViewTax = DirectCast(dgElement.DataSource, DataView)
                dvtax = DirectCast(dgElement.DataSource, DataView)
                dvtax.Table.DefaultView.Sort = "ELE_POSITION,ELE_ID"
                ' Only edits in rows flagged Y trigger the recalculation.
                If IIf(IsDBNull(dgElement.Item("IsEditable", e.RowIndex).Value), "N", dgElement.Item("IsEditable", e.RowIndex).Value) = "Y" Then

                    For i As Integer = 0 To dvtax.Table.DefaultView.Count - 1

                        With dvtax.Table.DefaultView.Item(i)

                            ' Same rounding as LoadForm. For example, a running total of 999.70
                            ' gives 1000 - 999.70 = 0.30, for a net of 1000.00.
                            If .Item("ELE_ID") = "98" Then
                                Dim Roundoff_Calc As Double = Math.Round(dblprodvalue, 0) - Math.Round(dblprodvalue, 2)
                                If Math.Round(Roundoff_Calc, 2) = -0.5 Then
                                    .Item("ELE_VALUE") = 0.5
                                Else
                                    .Item("ELE_VALUE") = System.Math.Round(Roundoff_Calc, 2)
                                End If
                                .Item("EFFECT") = "(+)"
                                dblprodvalue += .Item("ELE_VALUE")
                            Else
                                If (.Item("ELE_ID") <> "10") Then
                                    If .Item("EFFECT") = "(+)" Then
                                        dblprodvalue = dblprodvalue + .Item("ELE_VALUE")
                                    Else
                                        dblprodvalue = dblprodvalue - .Item("ELE_VALUE")
                                    End If
                                End If
                            End If
                            .Item("NetValue") = dblprodvalue
                        End With
                    Next
                    txtNetValue.Text = dblprodvalue
                    ' A net of zero or less is refused by unbinding the grid entirely. The net box
                    ' still shows the computed value.
                    If dblprodvalue <= 0 Then
                        MsgBox("Invalid Document Value!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
                        dgElement.DataSource = Nothing
                    Else
                        ' Unbinding and then rebinding regenerates the columns, which is why the
                        ' column layout and the editable cells are set up again below.
                        dgElement.DataSource = Nothing
                        dgElement.DataSource = dvtax
                    End If
                    For intCol As Integer = 0 To dgElement.Columns.Count - 1
                        dgElement.Columns(intCol).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        dgElement.Columns(intCol).ReadOnly = True
                        dgElement.Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
                        With dgElement.Columns(intCol)
                            Select Case .Name
                                Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE", "FORMULA", "ACC_ID", "IsEditable"
                                    .Visible = False

                                Case "ELE_NAME"

                                    .HeaderText = "Element"

                                Case "ELE_RATE"
                                    .HeaderText = "%"
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                                Case "ELE_VALUE"
                                    .HeaderText = "Value"
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                                Case "EFFECT"
                                    .HeaderText = ""

                                Case "NetValue"
                                    .HeaderText = "Net Value"
                                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                            End Select
                        End With
                    Next
                    For intRow As Integer = 0 To dgElement.RowCount - 1

                        ' Reopens the ELE_VALUE cells of editable rows, because the column loop
                        ' above has locked every column again.
                        If IIf(IsDBNull(dgElement.Item("IsEditable", intRow).Value), "N", dgElement.Item("IsEditable", intRow).Value) = "Y" Then
                            dgElement.Item("ELE_VALUE", intRow).ReadOnly = False
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Wraps the error with the form and method name before passing it on.
            Throw New System.ApplicationException(ex.Message & Microsoft.VisualBasic.vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
End Class
