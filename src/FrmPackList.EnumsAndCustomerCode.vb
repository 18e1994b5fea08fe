Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.Office.Interop
Partial Public Class FrmPackList
    Inherits System.Windows.Forms.Form

    Private Enum EnumFlxOrd
        FirstCol
        Com_Doc_ID
        DocID
        LOBID
        LOBName
        ProdID
        freeProdID

        ProdCODE
        ProdName
        BatchID
        UOM
        MfgDate
        ExpDate
        ExpDateNew
        DelDate
        MRP
        Rate
        Rate1
        OrdQty
        OrdRefQty
        AvlQty
        FreeQty
        FREEProdQty
        AlocQty
        TotAlocQty

        'gracePeriod 24Feb2010
        GracePeriod
        DiscRate
        DiscPrice
        InstSpPrice
        isNearExpiry
        SchemeSpPrice
        SchemeNo
        SchemeType
        UCP

        TaxRate
        OctRate
        ISTpg

        Rate2
        Rate3
        Rate4
        Rate5
        Rate6
        Rate7
        Rate8
        Rate9
        nrp
        UED
        TRF

        IfNearExpAll
        stnFreeQty
        IfSpPrice
        Stck_Margin 'stock transfer margin
        SplDisc

        LastColumn

    End Enum

    ''' <summary>
    ''' Gives every row of a run of adjacent rows with the same ProdId the run's total AllocFreeQty
    ''' in TotAllocFreeQty. It works in two passes. Example: rows A,A,B with 2,3,4 get running
    ''' totals 2,5,4 going down, then 5,5,4 going up. Rows of one product that are not adjacent get
    ''' separate totals. Flx is late-bound.
    ''' </summary>
    Public Sub CalculateAllocatedQty(ByVal Flx)
        ' Val returns a Double, and Option Strict Off lets it go into a Long, so fractional
        ' quantities are rounded.
        Dim TotalAllocFreeQty As Long
        Dim i As Integer

        ' The first data row starts the running total without a comparison, since the row above it
        ' is a fixed header row.
        TotalAllocFreeQty = Val(Flx.TextMatrix(Flx.FixedRows, EnumFlx.AllocFreeQty))
        Flx.TextMatrix(Flx.FixedRows, EnumFlx.TotAllocFreeQty) = TotalAllocFreeQty
        For i = Flx.FixedRows + 1 To Flx.Rows - 1
            ' Rows with a blank ProdId are skipped and keep whatever TotAllocFreeQty they already
            ' had.
            If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) <> "" Then
                ' Same product as the row above, so the running total grows and this row holds the
                ' sum so far.
                If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) = Trim(Flx.TextMatrix(i - 1, EnumFlx.ProdId)) Then ' same product
                    TotalAllocFreeQty = TotalAllocFreeQty + Val(Flx.TextMatrix(i, EnumFlx.AllocFreeQty))
                    Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotalAllocFreeQty
                Else
                    ' A new product starts here, so the total restarts from this row's own
                    ' quantity.
                    TotalAllocFreeQty = Val(Flx.TextMatrix(i, EnumFlx.AllocFreeQty))
                    Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotalAllocFreeQty
                End If
            End If
        Next

        ' The bottom row already holds its group's full total after the forward pass, so the
        ' upward pass starts from it.
        TotalAllocFreeQty = Val(Flx.TextMatrix(Flx.Rows - 1, EnumFlx.TotAllocFreeQty))
        For i = Flx.Rows - 2 To Flx.FixedRows Step -1
            ' Same product as the row below, so this row takes the group total carried up from
            ' below.
            If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) = Trim(Flx.TextMatrix(i + 1, EnumFlx.ProdId)) Then ' same product
                Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotalAllocFreeQty
            Else
                ' A group boundary: this row's forward-pass value is already its group's full
                ' total, so it is carried up to the rows above.
                TotalAllocFreeQty = Val(Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Column positions used by CalculateAllocatedQty, numbered from 0 in declaration order, so
    ''' ProdId is 4, AllocFreeQty 14 and TotAllocFreeQty 15. Inserting a member shifts every later
    ''' index.
    ''' </summary>
    Private Enum EnumFlx

        ' For Order Preperation
        FirstCol
        LOBID
        LOBName
        MainProdId
        ProdId
        ProdCODE
        ProdName

        BatchID
        ProdUOM
        MfgDate
        ExpDate
        Rate
        OrdFreeQty
        AvlQty
        AllocFreeQty
        TotAllocFreeQty
        UCP
        Rate1
        Rate2
        Rate3
        Rate4
        Rate5
        Rate6
        Rate7
        Rate8
        Rate9
        MRP
        nrp

        UED
        TRF
        TaxRate

        LASTCOLUMN
    End Enum



    ''' <summary>
    ''' Members take consecutive values from 0 in declaration order, so reordering them changes
    ''' every later value.
    ''' </summary>
    Private Enum EnumFlxPkl
        FirstCol
        SeqID
        LOB_ID
        ProdID
        ProdCODE
        ProdName

        BatchID
        exp_date
        Qty
        FreeQty
        Shippers

        Rate
        DiscPerc
        LastCol
    End Enum

    Private Sub cmbOrdCustCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbOrdCustCode.KeyDown
        ' Delete clears both text and selection. With no selected item, the selection handler's
        ' Else branch resets the name, order number and grid.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
            cmbOrdCustCode.Text = ""
            cmbOrdCustCode.SelectedIndex = -1

        End If

    End Sub


    ''' <summary>
    ''' Fills CmbOrderNo with the chosen customer's documents from FillCmbOrderNo. Login data comes
    ''' from the global session values. The order grid is cut back to its header row first, so a new
    ''' customer never shows the previous customer's lines.
    ''' </summary>
    Private Sub cmbOrdCustCode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbOrdCustCode.SelectedIndexChanged
        Try

            Dim FC As New BusServices.bsPackList
            Dim objUt As New Utilities.Utilities
            Dim objLogin As New BusServices.WsPackList.fnaLoginData
            Dim dsCombo As DataSet
            Dim strstr() As String
            With objLogin
                .CompCode = gStrCompCode
                .LocCode = gStrLocCode
                .LOB = gStrLOBCode
                .LogDate = gStrLoginDate
                .UserId = gstrUserId
                .LogYear = gStrLOBYear
            End With

            flxOrd.Rows = 1
            TxtValue.Visible = False

            If Not cmbOrdCustCode.SelectedItem Is Nothing Then
                ' Assumes the code combo's items are in the same order as its SourceDataTable
                ' rows, so the selected index also addresses the right ACC_NAME row.
                CmbOrdCustName.Text = cmbOrdCustCode.SourceDataTable.Rows(cmbOrdCustCode.SelectedIndex)("ACC_NAME")

                ' Orders are fetched only when setting the name text has resolved to an item whose
                ' col1 is not empty.
                If CmbOrdCustName.SelectedItem.col1 <> "" Then

                    ' The login date is converted to UI format before the call. The selected code
                    ' item's col2 is passed together with the form's type settings.
                    dsCombo = FC.FillCmbOrderNo(objLogin.CompCode, objLogin.LocCode, objUt.DateInUIFormat(objLogin.LogDate), cmbOrdCustCode.SelectedItem.col2, Me.TranType, gstrDocType, gstrSubTranType)
                    CmbOrderNo.Items.Clear()
                    ' Column names handed to Fill_IBISCombo in this order.
                    strstr = New String() {"DOC_NO", "DOC_DATE", "DOCUMENTID", "INST_ID"}
                    objUt.Fill_IBISCombo(CmbOrderNo, dsCombo, strstr)
                End If

            Else

                CmbOrdCustName.Text = ""
                CmbOrdCustName.SelectedIndex = -1
                CmbOrderNo.Items.Clear()
                CmbOrderNo.Text = ""
                flxOrd.Rows = 1
            End If 'ord

            objLogin = Nothing
            objUt = Nothing
            FC = Nothing
            dsCombo = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
        End Try
    End Sub

    Private Sub cmbPklCustcode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbPklCustcode.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
            cmbPklCustcode.Text = ""
            cmbPklCustcode.SelectedIndex = -1

        End If

    End Sub

    ''' <summary>
    ''' Fills CmbPklNo with the customer's packing lists. The document type is chosen from TranType
    ''' and gstrSubTranType: STN gives SOST, INV with CM gives SOCM, and other INV gives SOIN. The
    ''' pending-orders grid is always reset to its header row first.
    ''' </summary>
    Private Sub cmbPklCustcode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPklCustcode.SelectedIndexChanged
        Try

            ' Shows a busy cursor while the service call runs. It is put back to Default after the
            ' branches.
            Me.Cursor = Cursors.AppStarting

            flxPendingOrders.Rows = 1

            Dim FC As New BusServices.bsPackList
            Dim objUT As New Utilities.Utilities
            Dim objLogin As New BusServices.WsPackList.fnaLoginData
            Dim dsCombo As DataSet
            Dim strstr() As String

            With objLogin
                .CompCode = ModGlobal.gStrCompCode
                .LocCode = ModGlobal.gStrLocCode
                .LOB = ModGlobal.gStrLOBCode
                .LogDate = ModGlobal.gStrLoginDate
                .UserId = ModGlobal.gstrUserId
                .LogYear = ModGlobal.gStrLOBYear
            End With
            If Not cmbPklCustcode.SelectedItem Is Nothing Then
                cmbPklCustName.Text = cmbPklCustcode.SourceDataTable.Rows(cmbPklCustcode.SelectedIndex)("ACC_NAME")

                If cmbPklCustName.SelectedItem.col1 <> "" Then
                    ' For a TranType other than STN or INV, no fetch is made and dsCombo stays
                    ' Nothing.
                    If TranType = "STN" Then
                        dsCombo = FC.FillCmbPklNo(objLogin.CompCode, objLogin.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOST", gstrSubTranType)
                    ElseIf TranType = "INV" Then

                        If gstrSubTranType = "CM" Then
                            dsCombo = FC.FillCmbPklNo(objLogin.CompCode, objLogin.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOCM", gstrSubTranType)
                        Else
                            dsCombo = FC.FillCmbPklNo(objLogin.CompCode, objLogin.LocCode, TranType, cmbPklCustcode.SelectedItem.col2, "SOIN", gstrSubTranType)
                        End If

                    End If
                    CmbPklNo.Items.Clear()
                    strstr = New String() {"DOC_NO", "DOC_DATE", "DOC_ID", ""}
                    objUT.Fill_IBISCombo(CmbPklNo, dsCombo, strstr)

                End If

            Else
                ' No customer selected, so the name, the packing-list numbers and the code combo
                ' itself are all emptied.
                cmbPklCustName.Text = ""
                cmbPklCustName.SelectedIndex = -1


                CmbPklNo.Items.Clear()
                cmbPklCustcode.Text = ""
                cmbPklCustcode.SelectedIndex = -1

            End If 'pkl
            Me.Cursor = Cursors.Default
            objLogin = Nothing
            objUT = Nothing
            FC = Nothing
            dsCombo = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows every list item's ToString on its own indented line under a "Packlist Value" heading,
    ''' all in one message box. It is Shared and uses no form state.
    ''' </summary>
    Public Shared Sub PrintIndexAndValues(myList As ArrayList)
        Dim i As Integer = 0

        Dim strValues As String = ""
        For Each obj As Object In myList
            i += 1
            strValues &= "  " & obj.ToString() & vbCrLf
        Next
        MsgBox("Packlist Value" & vbCrLf & strValues)
    End Sub
    ''' <summary>
    ''' Totals the grid's value per division. The grid is first copied into a DataSet through
    ''' GetDataSet and InsertDS_FlxOrd. Each row's AlocQty times Rate goes into dt1, and SUM(total)
    ''' is then computed for each distinct LobId. Example: (D1,10,2.5), (D1,4,5) and (D2,3,10) give
    ''' "Div :D1 Total: 35" and "Div :D2 Total: 30".
    ''' </summary>
    Private Sub CmdPacklistValue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdPacklistValue.Click
        Dim objNavData As New BusServices.WsPackList.fnaPackList
        Dim TotalRate As Double = 0
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Try
            objNavData.FlxOrd = New DataSet
            GetDataSet(objNavData.FlxOrd)
            InsertDS_FlxOrd(objNavData.FlxOrd, "")

            dt1.Columns.Add("LobId", GetType(String))
            dt1.Columns.Add("AlocQty", GetType(Double))
            dt1.Columns.Add("Rate", GetType(Double))
            dt1.Columns.Add("total", GetType(Double))
            For i As Integer = 0 To objNavData.FlxOrd.Tables(0).DefaultView.Count - 1
                ' The product is formed on late-bound values, so Option Strict Off decides the
                ' conversion of AlocQty and Rate.
                dt1.Rows.Add(objNavData.FlxOrd.Tables(0).DefaultView(i)("LobId"), objNavData.FlxOrd.Tables(0).DefaultView(i)("AlocQty"), objNavData.FlxOrd.Tables(0).DefaultView(i)("Rate"), objNavData.FlxOrd.Tables(0).DefaultView(i)("AlocQty") * objNavData.FlxOrd.Tables(0).DefaultView(i)("Rate"))
            Next
            ' The True argument keeps only distinct LobId values, so each division is reported
            ' once.
            dt2 = objNavData.FlxOrd.Tables(0).DefaultView.ToTable(True, "LobId")
            Dim list As New ArrayList()
            For rowcount As Integer = 0 To dt2.Rows.Count - 1
                Dim strDiv As String = "Div :" & dt2.Rows(rowcount)("LobId")
                ' Every LobId in dt2 comes from the same rows, so each filter matches at least one
                ' dt1 row and the sum is never empty.
                Dim strTotal As String = "Total: " & dt1.Compute("SUM(total)", "LobId='" + dt2.Rows(rowcount)("LobId") + "'")
                list.Add(strDiv & " " & strTotal)
            Next
            PrintIndexAndValues(list)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
        End Try
    End Sub

End Class
