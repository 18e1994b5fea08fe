Imports BusServices.WsUserRights
Imports System.Math
Imports Utilities.DataSetRelated
''' <summary>
''' Shows the GroupLocation rows of one location in flxGroup and lets the user flip each row's YN
''' value. Callers must set mdataset, mstrLocationID and mflag before showing the form. Load fills
''' the grid from a filtered DefaultView, and double-clicks change only the grid text. Cancel copies
''' the dataset's YN values back into the grid, while OK writes the grid's values into the dataset
''' through SaveGroups. cmdCancel.Enabled also serves as the edit switch, and mchangeN reports
''' whether the user confirmed that every group was deselected.
''' </summary>
Public Class frmUserGroup
    Public mdataset As DataSet
    Public mstrLocationID As String
    Public mstrUserID As String
    Public mflag As Boolean
    Public mchangeN As Boolean
    ''' <summary>
    ''' Values match grid column indexes: FirstColumn 0 is the fixed column, LocationID through YN
    ''' are 1 to 5, and LastColumn equals 6, the column count flxSettingLoad sets.
    ''' </summary>
    Private Enum enGroup
        FirstColumn
        LocationID
        GroupID
        GroupName
        GroupDescription
        YN
        LastColumn
    End Enum
    Private Sub frmUserGroup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.EnableMenus(Me)
    End Sub
    Private Sub frmUserGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ObjBusiness As New WsUserRights
        Dim lngTotalRow As Long
        Dim dv As DataRowView
        Try
            ' On a 1920x1080 screen this places the form at Top 270 and Left 64.
            Me.Top = Screen.GetBounds(Me).Height / 4
            Me.Left = Screen.GetBounds(Me).Width / 30

            cmdOK.Enabled = True
            cmdCancel.Enabled = True
            flxSettingLoad()

            'check if update is allowed
            If Not mflag Then
                cmdCancel.Enabled = False
                cmdCancel.Hide()
            End If

            ' This filter stays on the shared DefaultView until SaveGroups or cmdCancel_Click
            ' replaces it.
            mdataset.Tables("GroupLocation").DefaultView.RowFilter = "Loc_ID = '" & mstrLocationID & "'"

            For lngTotalRow = 0 To mdataset.Tables("GroupLocation").DefaultView.Count - 1
                dv = mdataset.Tables("GroupLocation").DefaultView.Item(lngTotalRow)
                ' Grid row n+1 holds view item n because row 0 is the heading. For example, three
                ' matching rows leave Rows at 4.
                flxGroup.Rows = lngTotalRow + 2
                flxGroup.TextMatrix(lngTotalRow + 1, 1) = dv.Item("Loc_ID").ToString
                flxGroup.TextMatrix(lngTotalRow + 1, 2) = dv.Item("Group_ID").ToString
                flxGroup.TextMatrix(lngTotalRow + 1, 3) = dv.Item("GroupName").ToString
                flxGroup.TextMatrix(lngTotalRow + 1, 4) = dv.Item("GroupDescription").ToString
                flxGroup.TextMatrix(lngTotalRow + 1, 5) = dv.Item("YN").ToString
                dv = Nothing
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SaveGroups()
        'Saves the changes in groups to the dataset
        Dim DataTable As DataTable
        Dim lngTotalRow As Long
        Dim TotalRows As Long
        Dim intTempCount As Integer = 0
        Dim MsgBoxRes As MsgBoxResult
        Dim SaveEx As Exception = Nothing

        Try
            ' The loop is skipped when row 1 has no group id, which is the case when Load added no
            ' rows.
            If flxGroup.TextMatrix(1, 2) <> "" Then
                'Check whether the user is also allocated to any other groups.If yes, save the state

                For lngTotalRow = 1 To flxGroup.Rows - 1

                    DataTable = mdataset.Tables("GroupLocation")
                    With DataTable
                        ' The filter narrows the view to a single location/group pair. If no row
                        ' matches, Item(0) throws, and the error is rethrown below.
                        .DefaultView.RowFilter = "Loc_ID = '" & flxGroup.TextMatrix(lngTotalRow, 1) & "' and Group_ID = '" & flxGroup.TextMatrix(lngTotalRow, 2) & "'"
                        .DefaultView.Item(0)("YN") = flxGroup.TextMatrix(lngTotalRow, 5)

                        If flxGroup.TextMatrix(lngTotalRow, 5) = "N" Then
                            intTempCount = intTempCount + 1
                        End If
                    End With
                Next
            End If

            TotalRows = flxGroup.Rows - 1

            ' For example, three rows that are all "N" give intTempCount = TotalRows = 3 and
            ' trigger the prompt. The dataset has already been updated whatever the user answers;
            ' only mchangeN records the choice.
            If intTempCount = TotalRows Then
                MsgBoxRes = MsgBox("This will lead to deleting of the present location", MsgBoxStyle.OkCancel)

                Select Case MsgBoxRes
                    Case MsgBoxResult.Ok
                        mchangeN = True
                    Case MsgBoxResult.Cancel
                        mchangeN = False
                End Select
            End If

        Catch ex As Exception
            SaveEx = ex
        End Try
        ' The exception is rethrown with the class name and failing method name added. cmdOK_Click
        ' has no handler, so the form then stays open.
        If Not SaveEx Is Nothing Then
            Throw New ApplicationException(SaveEx.Message & vbCrLf & TypeName(Me) & ":" & SaveEx.TargetSite.Name)
        End If
        SaveEx = Nothing
    End Sub
    ''' <summary>
    ''' SaveGroups runs only when editing is allowed, so a read-only view closes without touching
    ''' the dataset.
    ''' </summary>
    Public Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If mflag Then
            SaveGroups()
        End If
        Me.Close()
    End Sub
    Private Sub flxSettingLoad()
        With flxGroup
            .Cols = 6
            .ColWidth(0) = 250
            ' Widths are in twips. Zero width hides LocationID and GroupID, which still supply the
            ' keys for the filters in SaveGroups and cmdCancel_Click.
            .ColWidth(enGroup.YN) = 1000
            .ColWidth(enGroup.LocationID) = 0
            .ColWidth(enGroup.GroupID) = 0
            .ColWidth(enGroup.GroupName) = 2500
            .ColWidth(enGroup.GroupDescription) = 3500
            'Put headings now
            .TextMatrix(0, enGroup.GroupName) = "Group Name"
            .TextMatrix(0, enGroup.GroupDescription) = "Group Description"
            .TextMatrix(0, enGroup.YN) = "Y/N"

            'Modify Alignments so that they are centered
            .ColAlignment(enGroup.GroupName) = 1
            .ColAlignment(enGroup.GroupDescription) = 1
            .ColAlignment(enGroup.YN) = 4
        End With
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim i As Integer
        Dim DataTable As DataTable
        Dim MsgBoxRes As MsgBoxResult
        Dim ex As Exception

        Try
            MsgBoxRes = MsgBox(" Do you want to cancel? You will lose your changes ", _
                                MsgBoxStyle.YesNo, "Message")

            Select Case MsgBoxRes
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' Each row's YN is restored from the dataset. Only OK writes there, so the
                    ' dataset still holds the values that were loaded or last saved. The form
                    ' stays open afterwards.
                    For i = 1 To flxGroup.Rows - 1
                        DataTable = mdataset.Tables("GroupLocation")
                        With DataTable
                            .DefaultView.RowFilter = "Loc_ID = '" & flxGroup.TextMatrix(i, 1) & "' and Group_ID = '" & flxGroup.TextMatrix(i, 2) & "' "
                            flxGroup.TextMatrix(i, 5) = .DefaultView.Item(0)("YN").ToString
                        End With
                    Next
            End Select
        Catch ex
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub flxGroup_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxGroup.DblClick
        If cmdCancel.Enabled Then
            If flxGroup.MouseCol = enGroup.YN Then
                ChangeYN(flxGroup, enGroup.YN)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The method works on the current cell, not the cell under the mouse, and exits unless the
    ''' current column is intYNCol. Any value other than "Y", including empty, becomes "Y".
    ''' </summary>
    Public Sub ChangeYN(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intYNCol As Integer)
        With flx
            If .Col <> intYNCol Then
                Exit Sub
            End If
            If .TextMatrix(.Row, intYNCol) = "Y" Then
                .TextMatrix(.Row, intYNCol) = "N"
            Else
                .TextMatrix(.Row, intYNCol) = "Y"
            End If
        End With
    End Sub

End Class
