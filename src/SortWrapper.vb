''' <summary>
''' Wraps a ListView item together with a column index so that items can be sorted by that column's
''' sub-item. The nested comparer casts both arguments to SortWrapper and reads each sub-item's Text
''' and Tag. It then orders them by mode: dates, numeric codes taken from the text or tag, or plain
''' string comparison. The ascending flag flips the sign of the result, and any runtime error jumps
''' to a fallback string comparison.
''' </summary>
Public Class SortWrapper
    Friend sortItem As ListViewItem
    Friend sortColumn As Integer
    Public Sub New(ByVal Item As ListViewItem, _
                   ByVal iColumn As Integer)
        sortItem = Item
        sortColumn = iColumn
    End Sub
    Public ReadOnly Property Text() As String
        Get
            Return sortItem.SubItems(sortColumn).Text
        End Get
    End Property
    Public Class SortComparer
        Implements System.Collections.IComparer
        Private ascending As Boolean
        ''' <summary>
        ''' Selects the mode: 3 compares as dates, 2 compares numeric codes unless both tags are
        ''' "str", and 1 or any other value uses String.CompareTo.
        ''' </summary>
        Private TypeItm As Integer
        Public Sub New(ByVal asc As Boolean, ByVal type As Integer)
            ascending = asc
            TypeItm = type

        End Sub
        Public Function Compare(ByVal x As Object, _
                                ByVal y As Object) As Integer _
                   Implements System.Collections.IComparer.Compare
            On Error GoTo L0
            Dim xCode As Integer
            Dim xCode2 As Integer
            Dim strItem As SortWrapper = CType(x, SortWrapper)
            Dim strItem2 As SortWrapper = CType(y, SortWrapper)
            Dim strItemText As String = _
                     strItem.sortItem.SubItems(strItem.sortColumn).Text
            Dim strItemText2 As String = _
                     strItem2.sortItem.SubItems(strItem2.sortColumn).Text
            Dim typr As String = _
                     CType(strItem.sortItem.SubItems(strItem.sortColumn).Tag, String)
            Dim typr2 As String = _
                     CType(strItem2.sortItem.SubItems(strItem2.sortColumn).Tag, String)
            ' Text over 200 characters is cut to its first 5 characters, and this also affects the
            ' string comparisons below.
            If Len(strItemText) > 200 Then
                strItemText = Mid(strItemText, 1, 5)
            End If
            If Len(strItemText2) > 200 Then
                strItemText2 = Mid(strItemText2, 1, 5)
            End If

            ' Val reads only a leading number, so "42kb" gives 42 and "abc" gives 0.
            xCode = CInt(Val(strItemText))
            xCode2 = CInt(Val(strItemText2))
            Select Case TypeItm

                Case 3

                    ' CDate throws on text that is not a date, which sends control to L0.
                    Return CType(DateTime.Compare(CDate(strItemText), CDate(strItemText2)) * IIf(ascending, 1, -1), Integer) ' use comparison result

                Case 2


                    If (typr = "str" And typr2 = "str") Then
                        'use normal string comparing - xCode and xcode2 will be 0 because the tags 
                        'for these will not be numbers

                        Return CType(strItemText.CompareTo(strItemText2) * IIf(ascending, 1, -1), Integer)
                    Else

                        ' With a code of -1, a folder sorts before any item whose code is 0 or
                        ' more when ascending.
                        If LCase(typr) = LCase("Folder") Then
                            xCode = -1
                        End If
                        If LCase(typr2) = LCase("Folder") Then
                            xCode2 = -1
                        End If
                        ' Tags replace the text codes only when both are positive numbers. For
                        ' example, tags "5" and "12" give -1 when ascending and 1 when descending.
                        If Val(typr) > 0 And Val(typr2) > 0 Then
                            xCode = CInt(Val(typr))
                            xCode2 = CInt(Val(typr2))
                        End If

                        If xCode > xCode2 Then
                            Return CType(1 * IIf(ascending, 1, -1), Integer)
                        ElseIf xCode = xCode2 Then
                            Return CType(0 * IIf(ascending, 1, -1), Integer)
                        Else
                            Return CType(-1 * IIf(ascending, 1, -1), Integer)
                        End If
                    End If


                Case 1


                    Return CType(strItemText.CompareTo(strItemText2) * IIf(ascending, 1, -1), Integer)
                Case Else

                    Return CType(strItemText.CompareTo(strItemText2) * IIf(ascending, 1, -1), Integer)
            End Select

' After an error the comparer falls back to string order. If the second text is Nothing, or the
' fallback itself fails, Compare keeps its default of 0.
L0:
            On Error Resume Next
            'Return the result of the comparison:
            If strItemText2 Is Nothing = False Then
                Compare = CType(strItemText.CompareTo(strItemText2) * _
                IIf(ascending, 1, -1), Integer)
            Else
            End If


        End Function
    End Class
End Class
