Option Explicit On 


Imports System.Windows.Forms.Form
Imports VB = Microsoft.VisualBasic
Imports System
Imports BusServices


''' <summary>
''' Lists stock batches in an MSFlexGrid, one row per batch, with each product's summed batch
''' quantity repeated on its rows. The caller sets strStateID, strProdIDIn, Customer_ID and
''' Customer_Type, then loads the form. Load lays out the columns, then changes the checkbox. That
''' change fires the checkbox handlers, which run FillFGR. FillFGR queries bsBatch.GetAvailBatchs,
''' writes the rows in product-name order, marks near-expiry batches in red and fills the totals.
''' Double-clicking a header passes the grid to FlexSort, and key presses pass the grid,
''' lblSearchCriteria and the key code to FlexFind.
''' </summary>
Public Class FrmSlStockStatus


    '+++++Variable Declaration+++++

    Dim mstrCustomer_ID As String
    ''' <summary>
    ''' Backing field for Customer_Type. FillFGR checks its "01" to "09" codes only when Customer_ID
    ''' starts with "D".
    ''' </summary>
    Dim mstrCustType As String

    ''' <summary>
    ''' FillFGR fills nothing while this is Nothing, so the caller must set it before the form
    ''' loads.
    ''' </summary>
    Public strStateID As String
    ''' <summary>
    ''' Passed unchanged to GetAvailBatchs as its sixth argument on every fill.
    ''' </summary>
    Public strProdIDIn As String

    ''' <summary>
    ''' Grid column indexes. LastCol is 12 and is used as the column count, so the real columns are
    ''' 0 to 11.
    ''' </summary>
    Private Enum EnumFlx
        firstCol = 0
        LOB_NAME
        Prod_Short_Name
        Prod_Id
        Prod_Name
        Batch_no
        EXP_DATE
        Batch_Qty
        Alloc_Qty
        Rate
        Special_Rate
        Tot_Qty
        LastCol
    End Enum
#Region "Property Customer_ID"
    ''' <summary>
    ''' FillFGR reads only the first character: "D" selects the Customer_Type branch, and anything
    ''' else selects the parameter-file branch.
    ''' </summary>
    Public Property Customer_ID() As String
        Get
            Customer_ID = mstrCustomer_ID
        End Get
        Set(ByVal value As String)
            mstrCustomer_ID = value
        End Set
    End Property

    Public Property Customer_Type() As String
        Get
            Customer_Type = mstrCustType
        End Get
        Set(ByVal value As String)
            mstrCustType = value
        End Set
    End Property
#End Region

#Region "Form Level Functions"

    ''' <summary>
    ''' The checkbox change below is what first fills the grid, so the columns must be laid out
    ''' before it.
    ''' </summary>
    Private Sub FrmSlStockStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FgColName()

            ' The designer starts the box checked, so this raises both CheckedChanged and
            ' CheckStateChanged, and each of them calls FillFGR.
            chkExcludeZero.Checked = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


#End Region

#Region "Grid related functions"

    ''' <summary>
    ''' Sets the grid to 12 columns, then sets the widths, header texts, alignments and merge flags
    ''' by EnumFlx index.
    ''' </summary>
    Private Sub FgColName()
        With FgrStock
            .Cols = EnumFlx.LastCol
            ' Widths are in twips. A width of 0 hides Prod_Id, Rate and Special_Rate, but FillFGR
            ' still reads the hidden Prod_Id to group the totals.
            .set_ColWidth(EnumFlx.firstCol, 250)
            .set_ColWidth(EnumFlx.Prod_Id, 0)
            .set_ColWidth(EnumFlx.Prod_Name, 2700)
            .set_ColWidth(EnumFlx.Prod_Short_Name, 1000)
            .set_ColWidth(EnumFlx.Batch_no, 1000)
            .set_ColWidth(EnumFlx.EXP_DATE, 750)
            .set_ColWidth(EnumFlx.LOB_NAME, 1500)
            .set_ColWidth(EnumFlx.Batch_Qty, 800)
            .set_ColWidth(EnumFlx.Alloc_Qty, 800)
            .set_ColWidth(EnumFlx.Rate, 0)
            .set_ColWidth(EnumFlx.Special_Rate, 0)
            .set_ColWidth(EnumFlx.Tot_Qty, 800)

            .set_TextMatrix(0, EnumFlx.Prod_Id, "Prod No.")
            .set_TextMatrix(0, EnumFlx.Prod_Short_Name, "Prod Code.")
            .set_TextMatrix(0, EnumFlx.Prod_Name, "Product Name")
            .set_TextMatrix(0, EnumFlx.LOB_NAME, "TEAM ")
            .set_TextMatrix(0, EnumFlx.Batch_no, "Batch")
            .set_TextMatrix(0, EnumFlx.Batch_Qty, "Batch Qty")
            .set_TextMatrix(0, EnumFlx.Alloc_Qty, "Pkl Qty")
            .set_TextMatrix(0, EnumFlx.Rate, "Rate")
            .set_TextMatrix(0, EnumFlx.Special_Rate, "Sp Rate")
            .set_TextMatrix(0, EnumFlx.Tot_Qty, "Total Qty")
            .set_TextMatrix(0, EnumFlx.EXP_DATE, "Exp Date")

            ' Alignment 1 is left-centre and 7 is right-centre, so text columns sit left and
            ' quantity columns sit right.
            .set_ColAlignment(EnumFlx.Prod_Id, 1)
            .set_ColAlignment(EnumFlx.Prod_Short_Name, 1)
            .set_ColAlignment(EnumFlx.Prod_Name, 1)
            .set_ColAlignment(EnumFlx.Batch_no, 1)
            .set_ColAlignment(EnumFlx.Batch_Qty, 7)
            .set_ColAlignment(EnumFlx.Alloc_Qty, 7)
            .set_ColAlignment(EnumFlx.Rate, 7)
            .set_ColAlignment(EnumFlx.Special_Rate, 7)
            .set_ColAlignment(EnumFlx.Tot_Qty, 7)
            ' In the flagged columns, runs of identical adjacent values merge into one cell,
            ' subject to the cells on their left. This lets a product's name, team and total show
            ' once across its batch rows.
            .MergeCells = MSFlexGridLib.MergeCellsSettings.flexMergeRestrictColumns

            .set_MergeCol(EnumFlx.Prod_Id, True)
            .set_MergeCol(EnumFlx.Prod_Short_Name, True)
            .set_MergeCol(EnumFlx.Prod_Name, True)
            .set_MergeCol(EnumFlx.Special_Rate, True)
            .set_MergeCol(EnumFlx.LOB_NAME, True)
            .set_MergeCol(EnumFlx.Tot_Qty, True)
        End With
    End Sub

    Private Sub chkExcludeZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExcludeZero.CheckedChanged
        Try
            FillFGR()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Like the handler above, this refills the grid, so one change to the box runs FillFGR twice.
    ''' </summary>
    Private Sub chkExcludeZero_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExcludeZero.CheckStateChanged
        Try
            FillFGR()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a new query each time it is called. Any exception ends the fill and
    ''' is shown in a message box.
    ''' </summary>
    Private Sub FillFGR()
        Dim objbsBatch As BusServices.bsBatch
        Dim DtStock As New DataSet
        Dim dtTotDtls As New DataSet

        Dim strRateName As String
        Dim strRateStk As String
        Dim strSTNRate As String
        Dim objMisc As BusServices.bsMiscelleanous
        Try
            objbsBatch = New bsBatch
            Me.Cursor = Cursors.AppStarting
            objMisc = New bsMiscelleanous
            ' Reads the gstrSTNRate value from IbisParameters.xml on every fill. Only the non-"D"
            ' branch below looks at it.
            strSTNRate = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrSTNRate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")
            strRateStk = "%"
            ' When strStateID is Nothing, the grid is left as it was and only the cursor is reset.
            If strStateID IsNot Nothing Then

                ' Both branches make the same GetAvailBatchs call. Only the checkbox state changes
                ' its third argument: checked passes False and unchecked passes True.
                If Mid(Customer_ID, 1, 1) = "D" Then
                    Select Case Customer_Type
                        Case "01"
                            strRateName = "Rate1"
                        Case "02"
                            strRateName = "Rate2"
                        Case "03"
                            strRateName = "Rate3"
                        Case "04"
                            strRateName = "Rate4"
                        Case "05"
                            strRateName = "Rate5"
                        Case "06"
                            strRateName = "Rate6"
                        Case "07"
                            strRateName = "Rate7"
                        Case "08"
                            strRateName = "Rate8"
                        Case "09"
                            strRateName = "Rate9"
                    End Select

                    If chkExcludeZero.Checked = True Then
                        DtStock = objbsBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, False, False, True, strProdIDIn, strRateStk, "%", "%")
                    Else
                        DtStock = objbsBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, True, False, True, strProdIDIn, strRateStk, "%", "%")
                    End If

                Else
                    Select Case strSTNRate
                        Case "1"
                            strRateName = "Rate1"
                        Case "2"
                            strRateName = "Rate2"
                        Case "3"
                            strRateName = "Rate3"
                        Case "4"
                            strRateName = "Rate4"
                        Case "5"
                            strRateName = "Rate5"
                        Case "6"
                            strRateName = "Rate6"
                        Case "7"
                            strRateName = "Rate7"
                        Case "8"
                            strRateName = "Rate8"
                        Case "9"
                            strRateName = "Rate9"
                        Case "M"
                            strRateName = "MRP"
                        Case "T"
                            strRateName = "TRF"
                        Case "N"
                            strRateName = "NRP"
                    End Select
                    If chkExcludeZero.Checked = True Then
                        DtStock = objbsBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, False, False, True, strProdIDIn, strRateStk, "%", "%")
                    Else
                        DtStock = objbsBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, True, False, True, strProdIDIn, strRateStk, "%", "%")
                    End If
                End If

                With FgrStock
                    ' Setting Rows to 1 drops every data row, and setting it to 2 adds back one
                    ' blank row. An empty result leaves just the header and that blank row.
                    .Rows = 1
                    .Rows = 2
                    ' Sorting by product name places each product's batches next to each other.
                    ' The merged columns and the total loop below rely on that.
                    DtStock.Tables(0).DefaultView.Sort = "PROD_NAME"


                    If DtStock.Tables(0).Rows.Count = 0 Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Dim i As Long
                    ' Data row i goes to grid row i + 1 because row 0 is the header. Rows grows by
                    ' one before each write, so one blank row always stays at the bottom. For
                    ' example, 3 batches give Rows = 5.
                    For i = 0 To DtStock.Tables(0).DefaultView.Count - 1
                        With DtStock.Tables(0).DefaultView(CInt(i))
                            FgrStock.Rows = FgrStock.Rows + 1
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Prod_Id, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("prod_id")), DtStock.Tables(0).DefaultView(CInt(i)).Item("prod_id"), "")))
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Prod_Short_Name, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("Prod_CODE")), DtStock.Tables(0).DefaultView(CInt(i)).Item("Prod_CODE"), "")))
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Prod_Name, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("prod_name")), DtStock.Tables(0).DefaultView(CInt(i)).Item("prod_name"), "")))
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Batch_no, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("batch_id")), DtStock.Tables(0).DefaultView(CInt(i)).Item("batch_id"), "")))
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Batch_Qty, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("AvlQty")), DtStock.Tables(0).DefaultView(CInt(i)).Item("AvlQty"), "")))
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.Alloc_Qty, CStr(IIf(Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("ALLOCATE_QTY")), DtStock.Tables(0).DefaultView(CInt(i)).Item("ALLOCATE_QTY"), "")))
                            ' A null expiry leaves the cell empty, and the empty text below skips
                            ' the red check for that row.
                            If Not IsDBNull(DtStock.Tables(0).DefaultView(CInt(i)).Item("exp_date")) Then
                                FgrStock.set_TextMatrix(i + 1, EnumFlx.EXP_DATE, Format(DtStock.Tables(0).DefaultView(CInt(i)).Item("exp_date"), "MM/yyyy"))
                            Else
                                FgrStock.set_TextMatrix(i + 1, EnumFlx.EXP_DATE, "")
                            End If
                            If FgrStock.get_TextMatrix((i + 1), EnumFlx.EXP_DATE) <> "" Then
                                ' Moves the expiry back by PROD_NEAR_EXP_MONTH months and compares
                                ' that to gStrLoginDate. For example, with 3 months, a batch turns
                                ' red once the login date passes the point three months before its
                                ' expiry.
                                If DateTime.Compare(DateAdd("M", CDbl(0 - DtStock.Tables(0).DefaultView(CInt(i)).Item("PROD_NEAR_EXP_MONTH")), DtStock.Tables(0).DefaultView(CInt(i)).Item("exp_date")), gStrLoginDate) < 0 Then
                                    ' CellForeColor acts on the current cell, so Row and Col are
                                    ' set first for each cell that is coloured.
                                    FgrStock.Row = i + 1
                                    FgrStock.Col = EnumFlx.EXP_DATE
                                    FgrStock.CellForeColor = Color.Red
                                    FgrStock.Col = EnumFlx.Batch_no
                                    FgrStock.CellForeColor = Color.Red
                                End If
                            End If
                            FgrStock.set_TextMatrix(i + 1, EnumFlx.LOB_NAME, CStr(DtStock.Tables(0).DefaultView(CInt(i)).Item("LOB_NAME")))

                        End With
                    Next i


                    Dim k As Integer
                    Dim j As Integer
                    Dim strProdID As String
                    Dim mintTotQty As Double

                    ' Runs once over the rows. The first row of each new Prod_Id sums Batch_Qty
                    ' over that row and every later row with the same id, and each of that
                    ' product's rows then gets the total. For example, batches of 10 and 5 both
                    ' show 15.
                    For j = 1 To .Rows - 1
                        If strProdID <> .get_TextMatrix((j), EnumFlx.Prod_Id) And .get_TextMatrix((j), EnumFlx.Prod_Id) <> "" Then
                            strProdID = .get_TextMatrix((j), EnumFlx.Prod_Id)
                            mintTotQty = 0
                            For k = j To .Rows - 1
                                If strProdID = .get_TextMatrix((k), EnumFlx.Prod_Id) Then
                                    ' A null AvlQty was written as an empty string, and CDbl of
                                    ' that throws, which ends the fill through the Catch.
                                    mintTotQty = mintTotQty + CDbl(.get_TextMatrix(k, EnumFlx.Batch_Qty))
                                End If
                            Next k
                        End If
                        ' The blank last row has no Prod_Id, so it gets no total.
                        If Trim(.get_TextMatrix((j), EnumFlx.Prod_Id)) <> "" Then
                            .set_TextMatrix(j, EnumFlx.Tot_Qty, CStr(mintTotQty))
                        End If
                    Next j


                    If .Rows > 1 Then
                        .Row = 1
                        j = .CellLeft
                        Me.Cursor = Cursors.Default
                    End If

                End With

            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FgrStock_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrStock.DblClick
        ' Only a double-click on a header cell outside the fixed first column reaches FlexSort.
        ' The grid is hidden for the duration of that call.
        If (FgrStock.MouseRow = 0) And (FgrStock.MouseCol <> 0) Then
            With FgrStock
                FgrStock.Visible = False
                FlexSort(FgrStock)
                FgrStock.Visible = True
            End With
        Else

        End If
    End Sub

    Private Sub FgrStock_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles FgrStock.KeyPressEvent
        ' Before the first fill this depends on the grid's initial row count. After any fill, Rows
        ' is at least 2.
        If FgrStock.Rows > 1 Then
            lblSearch.Visible = True
            lblSearchCriteria.Visible = True
            Call FlexFind(FgrStock, lblSearchCriteria, e.keyAscii)
            ' Only the "Searching For :" caption is hidden here. lblSearchCriteria stays visible
            ' with empty text.
            If Len(lblSearchCriteria.Text) = 0 Then
                lblSearch.Visible = False
            End If
        End If
    End Sub

#End Region

End Class
