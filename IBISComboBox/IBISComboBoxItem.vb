Option Strict Off
Option Explicit On

Namespace IBISComboBox

    ''' <summary>
    ''' One row of an IBISComboBox: the values of its columns as text. The forms read them
    ''' late bound as SelectedItem.col1 … col5; the edit part and FindString show col1.
    ''' </summary>
    Public Class IBISComboBoxItem

        Private mstrCols() As String

        Public Sub New(ByVal ParamArray strCols() As String)
            If strCols Is Nothing Then strCols = New String() {}
            mstrCols = strCols
        End Sub

        ''' <summary>A column by its name, as some forms read it: Item("col2").</summary>
        Default Public ReadOnly Property Item(ByVal strName As String) As String
            Get
                Return GetCol(CInt(Val(Mid(strName, 4))) - 1)
            End Get
        End Property

        Public ReadOnly Property Col1() As String
            Get
                Return GetCol(0)
            End Get
        End Property

        Public ReadOnly Property Col2() As String
            Get
                Return GetCol(1)
            End Get
        End Property

        Public ReadOnly Property Col3() As String
            Get
                Return GetCol(2)
            End Get
        End Property

        Public ReadOnly Property Col4() As String
            Get
                Return GetCol(3)
            End Get
        End Property

        Public ReadOnly Property Col5() As String
            Get
                Return GetCol(4)
            End Get
        End Property

        ''' <summary>The text the combo shows for the item (designers set DisplayMember = "Text").</summary>
        Public ReadOnly Property Text() As String
            Get
                Return GetCol(0)
            End Get
        End Property

        Friend ReadOnly Property ColCount() As Integer
            Get
                Return mstrCols.Length
            End Get
        End Property

        Friend Function GetCol(ByVal intIndex As Integer) As String
            If intIndex < 0 OrElse intIndex >= mstrCols.Length Then Return ""
            If mstrCols(intIndex) Is Nothing Then Return ""
            Return mstrCols(intIndex)
        End Function

        Public Overrides Function ToString() As String
            Return GetCol(0)
        End Function

    End Class

End Namespace
