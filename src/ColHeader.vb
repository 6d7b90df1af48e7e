''' <summary>
''' A list column that keeps its sort direction and the kind of its data for LVSorts.
''' </summary>
Public Class ColHeader
    Inherits ColumnHeader

    ''' <summary>
    ''' The values are SortWrapper.SortComparer's types: 1 text, 2 size, 3 date.
    ''' </summary>
    Public Enum TypeItms
        jSTR = 1
        jINT = 2
        jDate = 3
    End Enum

    Public ascending As Boolean
    Public TypeItm As TypeItms

    Public Sub New(ByVal text As String, ByVal width As Integer, ByVal align As HorizontalAlignment, ByVal asc As Boolean, ByVal type As TypeItms)
        Me.Text = text
        Me.Width = width
        Me.TextAlign = align
        ascending = asc
        TypeItm = type
    End Sub
End Class
