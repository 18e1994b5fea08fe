Imports System.Data
Imports System.IO


''' <summary>
''' Each Browse handler checks the chosen image and writes its path into its own read-only box. OK
''' copies the filled boxes into a table held by dsFileName and closes the form. Cancel clears
''' dsFileName, so the caller should read it only after the form has closed.
''' </summary>
Public Class FrmRGAScan

    ''' <summary>
    ''' After OK this holds one single-column table of paths. After Cancel it is Nothing, which lets
    ''' the caller tell a cancel apart from an OK with no files, since that case gives a table with
    ''' zero rows.
    ''' </summary>
    Public dsFileName As New DataSet

    Private Sub cmdFile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile1.Click
        Try
            Dim strfile1Path As String
            OpenFileDlg.Filter = "Images(*.JPG)| *.jpg"
            ' If the user cancels the dialog, the handler leaves without a message and the box
            ' keeps its previous value.
            OpenFileDlg.FileName = "File1"
            If OpenFileDlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            strfile1Path = OpenFileDlg.FileName
            If OpenFileDlg.FileName = "" Then
                MsgBox("Select File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The existence check runs before the extension check, so a missing file reports
            ' "Select Valid File" even when its name is not a JPG.
            If Not File.Exists(strfile1Path) Then
                MsgBox("Select Valid File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The extension comparison is exact and case-sensitive. For example, "scan.jpg" and
            ' "scan.JPG" pass, but "scan.Jpg" and "scan.jpeg" are rejected.
            If System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".jpg" And System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".JPG" Then
                MsgBox("Select Only JPG File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            ' The box is read-only, so this line is the only way it gets a value. A rejected
            ' choice leaves any earlier path in the box.
            txtFile1.Text = strfile1Path
        Catch ex As Exception
            ' Any exception is shown to the user and the box keeps its previous value.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub
   
    ''' <summary>
    ''' This handler follows the same steps as cmdFile1_Click, but its preset name is "File2" and it
    ''' writes to txtFile2.
    ''' </summary>
    Private Sub cmdFile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile2.Click
        Try
            Dim strfile2Path As String
            OpenFileDlg.Filter = "Images(*.JPG)| *.jpg"
            OpenFileDlg.FileName = "File2"
            If OpenFileDlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            strfile2Path = OpenFileDlg.FileName
            If OpenFileDlg.FileName = "" Then
                MsgBox("Select File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If Not File.Exists(strfile2Path) Then
                MsgBox("Select Valid File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".jpg" And System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".JPG" Then
                MsgBox("Select Only JPG File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            txtFile2.Text = strfile2Path
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try


    End Sub

    ''' <summary>
    ''' This handler follows the same steps as cmdFile1_Click, but its preset name is "File3" and it
    ''' writes to txtFile3.
    ''' </summary>
    Private Sub cmdFile3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile3.Click
        Try
            Dim strfile3Path As String
            OpenFileDlg.Filter = "Images(*.JPG)| *.jpg"
            OpenFileDlg.FileName = "File3"
            If OpenFileDlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            strfile3Path = OpenFileDlg.FileName
            If OpenFileDlg.FileName = "" Then
                MsgBox("Select File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If Not File.Exists(strfile3Path) Then
                MsgBox("Select Valid File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".jpg" And System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".JPG" Then
                MsgBox("Select Only JPG File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            txtFile3.Text = strfile3Path
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' This handler follows the same steps as cmdFile1_Click, but its preset name is "File4" and it
    ''' writes to txtFile4.
    ''' </summary>
    Private Sub cmdFile4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile4.Click
        Try
            Dim strfile4Path As String
            OpenFileDlg.Filter = "Images(*.JPG)| *.jpg"
            OpenFileDlg.FileName = "File4"
            If OpenFileDlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            strfile4Path = OpenFileDlg.FileName
            If OpenFileDlg.FileName = "" Then
                MsgBox("Select File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If Not File.Exists(strfile4Path) Then
                MsgBox("Select Valid File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".jpg" And System.IO.Path.GetExtension(OpenFileDlg.FileName) <> ".JPG" Then
                MsgBox("Select Only JPG File", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            txtFile4.Text = strfile4Path
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    ''' <summary>
    ''' Rows are added in box order and empty boxes are skipped, so a row's index need not match its
    ''' box number. For example, filling only boxes 1 and 3 gives rows 0 and 1.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim dtfileName As DataTable = New DataTable
            ' Callers find each path by the column name "FILE".
            dtfileName.Columns.Add("FILE", Type.GetType("System.String"))
            Dim drRow As DataRow
            If txtFile1.Text <> "" Then
                drRow = dtfileName.NewRow
                drRow("FILE") = txtFile1.Text
                dtfileName.Rows.Add(drRow)
                drRow = Nothing
            End If
            If txtFile2.Text <> "" Then
                drRow = dtfileName.NewRow
                drRow("FILE") = txtFile2.Text
                dtfileName.Rows.Add(drRow)
                drRow = Nothing
            End If
            If txtFile3.Text <> "" Then
                drRow = dtfileName.NewRow
                drRow("FILE") = txtFile3.Text
                dtfileName.Rows.Add(drRow)
                drRow = Nothing
            End If
            If txtFile4.Text <> "" Then
                drRow = dtfileName.NewRow
                drRow("FILE") = txtFile4.Text
                dtfileName.Rows.Add(drRow)
                drRow = Nothing
            End If
            ' The new table is added without a name. The form closes only if every earlier step
            ' succeeded.
            dsFileName.Tables.Add(dtfileName)
            dtfileName = Nothing
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting this to Nothing is what marks the dialog as cancelled, as opposed to confirmed
        ' with an empty table.
        dsFileName = Nothing
        Me.Close()
    End Sub
End Class
