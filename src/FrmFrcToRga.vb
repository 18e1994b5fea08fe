Imports BusServices
Imports System.Windows.Forms
''' <summary>
''' Dialog that lists a customer's pending RGAs and lets the user pick some. Load sets up the
''' columns and then fills the grid. Each double-click toggles one row and updates the running
''' total. Close copies the picked rows into dsRga.
''' </summary>
Public Class FrmFrcToRga

    ''' <summary>
    ''' Grid column indexes, assigned in ColumnName. They stay 0 until it runs, so every other
    ''' method depends on ColumnName having run during Load.
    ''' </summary>
    Public pintcolRGA_ID, pintcolRGA_No, pintcolRGA_Date, pintcolRGA_Val, pintcolRGA_Tot_Adj, pintcolRGA_YN As Integer
    Public pintcolRGA_Cur_Adj, pintcolRGA_Bal_Val As Integer
    Public pintcolRGA_APPROVED As Integer
    ''' <summary>
    ''' Passed to GetRGAs as the customer filter. Nothing in this class assigns it, so it must be
    ''' set before the form loads.
    ''' </summary>
    Public StrCust_ID As String
    ''' <summary>
    ''' Running total of the Current Adjusted amounts of rows marked Y. It is kept in step with
    ''' lblTotRGAValue by every toggle.
    ''' </summary>
    Public dblRGAValue As Double
    ''' <summary>
    ''' Holds one row per RGA marked Y, with its ID and current adjusted amount. It stays Nothing
    ''' until Close is clicked.
    ''' </summary>
    Public dsRga As DataSet
    Private Sub FrmFrcToRga_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dblRGAValue = 0
        lblTotRGAValue.Text = ""
        ' ColumnName must run before FillRGAs, because FillRGAs writes cells through the column
        ' indexes.
        ColumnName()

        FillRGAs()
    End Sub
    Private Sub ColumnName()

        ' The indexes are chained from 1, leaving column 0 as the fixed row-header column. That
        ' gives ID=1, No=2, Date=3, Val=4, Tot_Adj=5, Cur_Adj=6, Bal_Val=7, YN=8 and APPROVED=9,
        ' so Cols is 10.
        pintcolRGA_ID = 1
        pintcolRGA_No = pintcolRGA_ID + 1
        pintcolRGA_Date = pintcolRGA_No + 1
        pintcolRGA_Val = pintcolRGA_Date + 1
        pintcolRGA_Tot_Adj = pintcolRGA_Val + 1
        pintcolRGA_Cur_Adj = pintcolRGA_Tot_Adj + 1
        pintcolRGA_Bal_Val = pintcolRGA_Cur_Adj + 1
        pintcolRGA_YN = pintcolRGA_Bal_Val + 1
        pintcolRGA_APPROVED = pintcolRGA_YN + 1
        With FgrRGA
            .Cols = pintcolRGA_APPROVED + 1
            .set_ColWidth(0, 250)
            ' A width of 0 hides the ID and approval columns, but DblClick and Close still read
            ' their text.
            .set_ColWidth(pintcolRGA_ID, 0)
            .set_ColWidth(pintcolRGA_No, 1000)
            .set_ColWidth(pintcolRGA_Date, 1000)
            .set_ColWidth(pintcolRGA_Val, 1500)
            .set_ColWidth(pintcolRGA_Tot_Adj, 1400)
            .set_ColWidth(pintcolRGA_Cur_Adj, 1400)
            .set_ColWidth(pintcolRGA_Bal_Val, 1400)
            .set_ColWidth(pintcolRGA_YN, 600)
            .set_ColWidth(pintcolRGA_APPROVED, 0)

            .set_TextMatrix(0, pintcolRGA_No, "RGA No")
            .set_TextMatrix(0, pintcolRGA_ID, "RGA ID")
            .set_TextMatrix(0, pintcolRGA_Date, "RGA Date")
            .set_TextMatrix(0, pintcolRGA_Bal_Val, "Balance Value")
            .set_TextMatrix(0, pintcolRGA_Val, "RGA Value")
            .set_TextMatrix(0, pintcolRGA_Cur_Adj, "Current Adjusted")
            .set_TextMatrix(0, pintcolRGA_Tot_Adj, "Adjusted Value")
            .set_TextMatrix(0, pintcolRGA_YN, "Y/N")

            .set_ColAlignment(pintcolRGA_ID, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(pintcolRGA_No, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(pintcolRGA_Date, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(pintcolRGA_Val, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(pintcolRGA_Tot_Adj, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(pintcolRGA_Cur_Adj, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(pintcolRGA_Bal_Val, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .set_ColAlignment(pintcolRGA_YN, MSFlexGridLib.AlignmentSettings.flexAlignCenterTop)


        End With
    End Sub
    Private Sub FillRGAs()
        Dim bsFrcToRga1 As New bsFrcToRga
        Dim dsRgaData As New DataSet
        Dim drRga As DataRow
        Dim IntRCnt As Integer
        Dim dblvalue As Double
        ' If GetRGAs returns Nothing or an empty table, the grid keeps only its header row.
        dsRgaData = bsFrcToRga1.GetRGAs(gStrCompCode, gStrLocCode, gStrLOBCode, StrCust_ID)

        If Not dsRgaData Is Nothing Then
            If dsRgaData.Tables("RGAData").Rows.Count > 0 Then
                With FgrRGA
                    ' Each pass writes into the last row and then appends a spare row; the spare
                    ' is removed after the loop. With 3 records, Rows goes 2, 3, 4, 5 and ends at
                    ' 4: the header plus 3 data rows.
                    .Rows = 2

                    For IntRCnt = 0 To dsRgaData.Tables("RGADATA").Rows.Count - 1

                        drRga = dsRgaData.Tables("RGADATA").Rows(IntRCnt)
                        dblvalue = dblvalue + Val(drRga("rga_frc_value") - drRga("frc_value"))

                        .set_TextMatrix(.Rows - 1, pintcolRGA_ID, drRga("DOC_ID"))
                        .set_TextMatrix(.Rows - 1, pintcolRGA_No, drRga("RGA_NO"))
                        .set_TextMatrix(.Rows - 1, pintcolRGA_Val, Format(drRga("RGA_FRC_VALUE"), "#.00"))
                        .set_TextMatrix(.Rows - 1, pintcolRGA_YN, "")
                        .set_TextMatrix(.Rows - 1, pintcolRGA_Tot_Adj, Format(drRga("FRC_VALUE"), "#.00"))
                        ' Every row starts unchosen, with a blank Y/N cell and nothing adjusted
                        ' yet.
                        .set_TextMatrix(.Rows - 1, pintcolRGA_Cur_Adj, "0")
                        ' The balance is the RGA value minus the amount already adjusted, for
                        ' example 1000 - 400 = 600. It is written without the #.00 format used by
                        ' the other amount cells.
                        .set_TextMatrix(.Rows - 1, pintcolRGA_Bal_Val, Val(drRga("RGA_FRC_VALUE") - drRga("FRC_VALUE")))
                        .set_TextMatrix(.Rows - 1, pintcolRGA_Date, Format(drRga("RGA_DATE"), "dd/MM/yyyy"))
                        ' The approval flag is stored in the hidden column for DblClick to check.
                        .set_TextMatrix(.Rows - 1, pintcolRGA_APPROVED, drRga("APPROVAL_STATUS"))

                        .Rows = .Rows + 1

                    Next
                    .Rows = .Rows - 1
                End With

            End If
        End If
    End Sub

    Private Sub FgrRGA_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrRGA.DblClick
        With FgrRGA
            ' Only the exact text N blocks selection; any other value, blank included, is allowed.
            If .get_TextMatrix(.Row, pintcolRGA_APPROVED) = "N" Then
                MsgBox("HO Approval is Required to Raise FRC against this RGA", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' Deselect path. The total is reduced while Cur_Adj still holds the chosen amount, and
            ' only then is the row reset. With Val 1000, Tot_Adj 400 and Cur_Adj 600, the balance
            ' becomes 600 and Cur_Adj becomes 1000 - 400 - 600 = 0.
            If .get_TextMatrix(.Row, pintcolRGA_YN) = "Y" Then
                .set_TextMatrix(.Row, pintcolRGA_YN, "N")
                lblTotRGAValue.Text = Format(Val(lblTotRGAValue.Text) - Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), "#.00")
                ' Format returns a string, which is converted back to Double on assignment, so the
                ' total is rounded to two decimals.
                dblRGAValue = Format(Val(dblRGAValue) - Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), ".00")
                .set_TextMatrix(.Row, pintcolRGA_Bal_Val, Format(Val(.get_TextMatrix(.Row, pintcolRGA_Val)) - Val(.get_TextMatrix(.Row, pintcolRGA_Tot_Adj)), "#.00"))
                .set_TextMatrix(.Row, pintcolRGA_Cur_Adj, Format(Val(.get_TextMatrix(.Row, pintcolRGA_Val)) - Val(.get_TextMatrix(.Row, pintcolRGA_Tot_Adj)) - Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), "#.00"))
            Else
                ' Select path. Cur_Adj takes the full remaining balance first, so the balance
                ' computed next comes to zero: 1000 - 400 = 600 adjusted, then 1000 - 400 - 600 =
                ' 0. Only after that is the 600 added to the totals.
                .set_TextMatrix(.Row, pintcolRGA_YN, "Y")
                .set_TextMatrix(.Row, pintcolRGA_Cur_Adj, Format(Val(.get_TextMatrix(.Row, pintcolRGA_Val)) - Val(.get_TextMatrix(.Row, pintcolRGA_Tot_Adj)), "#.00"))
                .set_TextMatrix(.Row, pintcolRGA_Bal_Val, Format(Val(.get_TextMatrix(.Row, pintcolRGA_Val)) - Val(.get_TextMatrix(.Row, pintcolRGA_Tot_Adj)) - Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), "#.00"))
                lblTotRGAValue.Text = Format(Val(lblTotRGAValue.Text) + Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), "#.00")
                dblRGAValue = Format(Val(dblRGAValue) + Val(.get_TextMatrix(.Row, pintcolRGA_Cur_Adj)), ".00")
            End If
        End With
    End Sub

    ''' <summary>
    ''' The loop starts at row 1 to skip the header. Because cmdClose has DialogResult Cancel, the
    ''' form closes after this handler. If an error is shown, dsRga may hold only some of the chosen
    ''' rows.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim lngCnt As Integer
        Dim myNewRow As DataRow
        Try
            dsRga = New DataSet
            dsRga = RGADataSet()
            For lngCnt = 1 To FgrRGA.Rows - 1
                If FgrRGA.get_TextMatrix(lngCnt, pintcolRGA_YN) = "Y" Then
                    myNewRow = dsRga.Tables(0).NewRow()
                    With myNewRow
                        .Item("RGA_ID") = FgrRGA.get_TextMatrix(lngCnt, pintcolRGA_ID)
                        ' The column is named Cur_Adj_Value in RGADataSet; DataColumnCollection
                        ' matches names without regard to case.
                        .Item("CUR_ADJ_Value") = FgrRGA.get_TextMatrix(lngCnt, pintcolRGA_Cur_Adj)
                    End With
                    dsRga.Tables(0).Rows.Add(myNewRow)
                End If

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds an empty data set with one table, RGADetails, whose two string columns default to "".
    ''' Close adds rows to it.
    ''' </summary>
    Private Function RGADataSet() As DataSet
        Dim myDataSet As New DataSet
        Dim myTable As DataTable
        myTable = myDataSet.Tables.Add("RGADetails")
        Try

            With myTable.Columns
                .Add("RGA_ID", Type.GetType("System.String"))
                myTable.Columns("RGA_ID").DefaultValue = ""
                .Add("Cur_Adj_Value", Type.GetType("System.String"))
                myTable.Columns("Cur_Adj_Value").DefaultValue = ""
            End With
            RGADataSet = myDataSet
            myTable = Nothing
            myDataSet = Nothing
        Catch ex As Exception
            ' The error is rethrown with the form's type name and the name of the failing method
            ' appended to the message.
            Throw New System.ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
End Class
