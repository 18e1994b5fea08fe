Imports System.Data.SqlClient
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports BusVouchers
Imports BusServices
Imports Utilities
Imports DosPrinting.Print

Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form


#Region "Calculate Functions"

    ''' <summary>
    ''' Fills TotAllocFreeQty on each row with the AllocFreeQty sum for its run of consecutive rows
    ''' sharing a ProdId. A forward pass builds running totals, then a backward pass copies each
    ''' run's final total upward. Rows A=2, A=3, B=5 end as 5, 5, 5.
    ''' </summary>
    Public Sub CalculateAllocatedQty(ByVal Flx As Object)

        Dim i As Int32
        Dim TotAllocQty As Long

        ' The first data row opens the first run, so the loop can always compare a row with the
        ' row before it.
        TotAllocQty = Val(Flx.TextMatrix(Flx.FixedRows, EnumFlx.AllocFreeQty))
        Flx.TextMatrix(Flx.FixedRows, EnumFlx.TotAllocFreeQty) = TotAllocQty

        For i = Flx.FixedRows + 1 To Flx.Rows - 1
            ' Rows with a blank product are skipped and keep whatever total they already held.
            If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) <> "" Then

                ' Only adjacent rows are grouped, so the same product split by another product
                ' forms separate runs.
                If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) = Trim(Flx.TextMatrix(i - 1, EnumFlx.ProdId)) Then
                    TotAllocQty = TotAllocQty + Val(Flx.TextMatrix(i, EnumFlx.AllocFreeQty))
                    Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotAllocQty
                Else
                    TotAllocQty = Val(Flx.TextMatrix(i, EnumFlx.AllocFreeQty))
                    Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotAllocQty
                End If



            End If
        Next
        ' The last row's running total is already the full sum of its run.
        TotAllocQty = Val(Flx.TextMatrix(Flx.Rows - 1, EnumFlx.TotAllocFreeQty))

        For i = Flx.Rows - 2 To Flx.FixedRows Step -1
            ' Walking upward, a row that matches the row below takes the run total, while a new
            ' product loads its own end-of-run total.
            If Trim(Flx.TextMatrix(i, EnumFlx.ProdId)) = Trim(Flx.TextMatrix(i + 1, EnumFlx.ProdId)) Then

                Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty) = TotAllocQty
            Else
                TotAllocQty = Val(Flx.TextMatrix(i, EnumFlx.TotAllocFreeQty))
            End If

        Next


    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when every non-blank grid row still matches the service's available
    ''' quantity for its product, batch and LOB. Otherwise strmess describes the first mismatch.
    ''' </summary>
    Private Function checkForAvlQty(ByVal dsgrid As DataSet, ByVal fnalogindata As fnaLoginData, ByRef strmess As String) As Boolean
        Dim bsbatch As New bsBatch
        Dim j As Integer = 1
        Dim checkflag As Boolean = False
        Dim tempds As New DataSet
        Try
            Dim temprow1 As DataRow
            Dim strprodid As String
            Dim prodstr As String = "'"
            For i As Integer = 0 To dsgrid.Tables(0).Rows.Count - 1
                j = IIf(i = 0, 1, i)
                ' Row 0 has no previous row, so a placeholder makes sure it is added.
                strprodid = IIf(i = 0, "toskip", dsgrid.Tables(0).Rows(j - 1).Item("ProdId"))
                If strprodid <> dsgrid.Tables(0).Rows(i).Item("ProdId") And dsgrid.Tables(0).Rows(i).Item("ProdId") <> "" Then
                    prodstr += dsgrid.Tables(0).Rows(i).Item("ProdId") + "','"
                End If
            Next
            ' For products A then B, the list becomes 'A','B','' with an empty final entry.
            prodstr += "'"


            Dim objbatch As New WsBatch.WsBatch
            objbatch.Check_AvlQty(fnalogindata.CompCode, fnalogindata.LocCode, fnalogindata.LOB, "%", "%", prodstr, tempds)

            For Each temprow1 In dsgrid.Tables(0).Rows
                If Not Trim(temprow1.Item("prodid")) = "" Then
                    tempds.Tables(0).DefaultView.RowFilter = "Prod_Id = '" + temprow1.Item("prodid") + "' AND Batch_Id = '" + temprow1.Item("batchid") + "' AND LOB_ID = '" + temprow1.Item("lobid") + "'"
                    ' A batch missing from the service result is also reported as changed.
                    If tempds.Tables(0).DefaultView.Count <> 0 Then
                        If Val(temprow1.Item("avlqty") <> tempds.Tables(0).DefaultView.Item(0).Item("avl_qty")) <> 0 Then
                            strmess = "Available qty For Product :" + temprow1.Item("ProdName") + " and batchid : " + temprow1.Item("batchid") + " changed" & vbCrLf & " Refreshing for actual available qty."
                            ' Jumping to leave1 skips setting checkflag, so the function returns
                            ' False.
                            GoTo leave1
                        End If
                    Else : strmess = "Available qty For Product :" + temprow1.Item("ProdName") + " and batchid : " + temprow1.Item("batchid") + " changed" & vbCrLf & " Refreshing for actual available qty."
                        GoTo leave1
                    End If
                End If
            Next
            checkflag = True
leave1:
        Catch ex As Exception
            ' Rewraps any failure with the form's type name and the failing method's name.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

        Return checkflag
    End Function
End Class
