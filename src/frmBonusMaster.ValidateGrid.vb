Option Strict Off
Option Explicit On
Imports BusServices.clsBonusMaster
Imports DosPrinting
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class frmBonusMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks one row against a list of required columns given as column numbers, each followed by
    ''' "x", and returns False as soon as one required cell is blank; if bErrMsg is set, it first
    ''' names that column's header and the row in a message box.
    ''' </summary>
    Public Function ValidateGrid(ByVal lrow As Integer, ByVal sColumns As String, ByVal fg As Object, Optional ByVal bErrMsg As Boolean = False) As Boolean
        'returns
        'true if all data is valid
        'false if any invalid data in the row

        Dim p As Integer
        Dim q As Integer
        Dim rValue As Boolean

        ' Row 0 holds the headers, so it always passes without being checked.
        If lrow = 0 Then
            'the header row
            rValue = True
        Else
            Try
                p = 1
                ' The column list is read one "x" at a time, so text after the last "x" is ignored
                ' and a list with no "x" checks nothing.
                q = InStr(1, sColumns, "x")
                rValue = True
                While q > 0
                    Dim col As Integer
                    ' Example: for "1x3x", the first pass reads "1" (p=1, q=2), the second reads
                    ' "3" (p=3, q=4), and then q is 0, which ends the loop.
                    col = CInt(Mid(sColumns, p, q - p))
                    ' A FlexGrid only needs a non-blank cell; any other grid object is checked
                    ' through its per-column Editcontrol and Inputmask settings.
                    If TypeName(fg) = "AxMSFlexGrid" Then
                        If Trim(fg.get_TextMatrix(lrow, col)) = "" Then
                            If bErrMsg Then
                                MsgBox("Data missing in field - " & fg.get_TextMatrix(0, col) & " of Row No.:" & lrow, MsgBoxStyle.Information, "Message")
                            End If
                            rValue = False
                            ' Leaving here skips the assignment at the end, so the function
                            ' returns its default value, False.
                            Exit Function
                        End If
                    Else
                        ' A date cell whose only content is the empty mask "/  /" counts as
                        ' missing.
                        If fg.Editcontrol(col) = "Date" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Or _
                                Trim(fg.TextMatrix(lrow, col)) = "/  /" Then
                                rValue = False
                            End If
                        End If

                        ' A masked textbox that still shows its bare mask, with each "#" read as a
                        ' space, counts as missing.
                        If fg.Editcontrol(col) = "Textbox" And _
                            Not Trim(fg.Inputmask(col)) = "" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Or _
                                Trim(fg.TextMatrix(lrow, col)) = _
                                Trim(Replace(fg.Inputmask(col), "#", " ")) Then
                                rValue = False
                            End If
                        End If

                        If fg.Editcontrol(col) = "Textbox" And Trim(fg.Inputmask(col)) = "" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Then
                                rValue = False
                            End If
                        End If

                        If fg.Editcontrol(col) = "Textbox" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Then
                                rValue = False
                            End If
                        End If

                        If fg.Editcontrol(col) = "None" And Trim(fg.Inputmask(col)) = "" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Then
                                rValue = False
                            End If
                        End If

                        If Trim(fg.Inputmask(col)) = "" Then
                            If Trim(fg.TextMatrix(lrow, col)) = "" Then
                                rValue = False
                            End If
                        End If

                        ' The later checks only ever set rValue to False, so one failed check for
                        ' this column ends the function with False.
                        If Not rValue Then
                            If bErrMsg Then
                                MsgBox("Data missing in field - " & fg.TextMatrix(0, col) & " of Row No.:" & lrow, MsgBoxStyle.Information)
                            End If
                            Exit Function
                        End If
                    End If
                    p = q + 1
                    q = InStr(p, sColumns, "x")
                End While
            Catch ex As Exception
                ' Any failure, such as a column number that is not numeric, is thrown again with
                ' the form type and the failing method added to the message.
                Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
            End Try
        End If
        ValidateGrid = rValue
    End Function

    ''' <summary>
    ''' Returns False if any filled From Slab value in column 1 appears in another row; the match is
    ''' on the cell text, not on its numeric value.
    ''' </summary>
    Private Function IsUniqueSlab() As Boolean
        Try
            IsUniqueSlab = True

            For lintI As Integer = 1 To Me.fgrslab.Rows - 1
                ' Rows with a blank column 1 are skipped as the outer row, so blank rows are never
                ' reported as duplicates of each other.
                If ValidateGrid(lintI, 1 & "x", Me.fgrslab) Then
                    For lintJ As Integer = 1 To Me.fgrslab.Rows - 1
                        If lintI <> lintJ Then
                            If Me.fgrslab.get_TextMatrix(lintI, 1) = Me.fgrslab.get_TextMatrix(lintJ, 1) Then
                                IsUniqueSlab = False
                                Exit Function
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Checks each row whose column 1 is filled, shows a message for the first bad row, and returns
    ''' False at that point.
    ''' </summary>
    Private Function IsProperSlab() As Boolean
        Try
            IsProperSlab = True
            For lintI As Integer = 1 To Me.fgrslab.Rows - 1
                If ValidateGrid(lintI, 1 & "x", Me.fgrslab) Then
                    ' Val reads a blank cell as 0, so an empty UpTo amount fails this check
                    ' whenever From is above zero.
                    If Val(Me.fgrslab.get_TextMatrix(lintI, 2)) < Val(Me.fgrslab.get_TextMatrix(lintI, 1)) Then
                        MsgBox("UpTo Slab amount Should be greater than From Slab amount for the row: " & lintI)
                        IsProperSlab = False
                        Exit Function
                    End If
                    If Val(Me.fgrslab.get_TextMatrix(lintI, 2)) = Val(Me.fgrslab.get_TextMatrix(lintI, 1)) Then
                        MsgBox("From Slab & UpTo Slab amount should not equal for the row: " & lintI)
                        IsProperSlab = False
                        Exit Function
                    End If

                    ' What column 3 means depends on the selected scheme code: for S000003 it is
                    ' checked as a grace period, for S000001 and S000002 as a base value, and for
                    ' any other code it is not checked.
                    If Not (Trim(cmbscheme_type.SelectedItem.col2) = "S000003") Then
                        If Trim(cmbscheme_type.SelectedItem.col2) = "S000001" _
                        Or Trim(cmbscheme_type.SelectedItem.col2) = "S000002" Then
                            ' The base value must be strictly below UpTo; for example, From 1000,
                            ' UpTo 5000 and Base 5000 is rejected.
                            If Val(Me.fgrslab.get_TextMatrix(lintI, 3)) > Val(Me.fgrslab.get_TextMatrix(lintI, 2)) _
                            Or Val(Me.fgrslab.get_TextMatrix(lintI, 3)) = Val(Me.fgrslab.get_TextMatrix(lintI, 2)) Then
                                MsgBox("Base Value should be Less than UpTo Slab Amount for the row: " & lintI)
                                IsProperSlab = False
                                Exit Function
                            End If
                        End If
                    Else
                        ' A grace period of exactly 365 is accepted; only 366 or more is rejected.
                        If Val(Me.fgrslab.get_TextMatrix(lintI, 3)) > 365 Then
                            MsgBox("Grace period should be less than 365 for the row: " & lintI)
                            IsProperSlab = False
                            Exit Function
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

End Class
