''' <summary>
''' Sorts a list view by one column with SortWrapper.SortComparer, in the direction and by the
''' data kind its ColHeader keeps.
''' </summary>
Module Sorters

    ''' <summary>
    ''' 0: each LVSorts call reverses the column's direction before sorting (a column click).
    ''' 1: LVSorts keeps the direction, so a rebuilt list is sorted again as it was shown.
    ''' </summary>
    Public EnableReverceList As Integer = 0

    Public Sub LVSorts(ByVal lv As ListView, ByVal col As ColumnHeader, ByVal colIndex As Integer)
        Dim clickedCol As ColHeader = CType(col, ColHeader)
        If EnableReverceList = 0 Then clickedCol.ascending = Not clickedCol.ascending
        Dim sortList As New ArrayList
        For Each itm As ListViewItem In lv.Items
            sortList.Add(New SortWrapper(itm, colIndex))
        Next
        sortList.Sort(New SortWrapper.SortComparer(clickedCol.ascending, clickedCol.TypeItm))
        Dim sorted(sortList.Count - 1) As ListViewItem
        For i As Integer = 0 To sortList.Count - 1
            sorted(i) = CType(sortList(i), SortWrapper).sortItem
        Next
        lv.BeginUpdate()
        lv.Items.Clear()
        lv.Items.AddRange(sorted)
        lv.EndUpdate()
    End Sub
End Module
