''' <summary>
''' The disk cleaner's result buffer. AddData grows it by one slot per row and fills the slot
''' before the last, so its last slot is always empty and Length - 1 is the number of rows.
''' </summary>
Module ApiFindF
    Public TempArr9(0) As ListViewItem
End Module
