' Filters the manual-install software list, re-sorts the uninstall list, clears search boxes,
' blinks a category icon on a timer and swaps button images on mouse events. ManualSoftInitCheck
' holds the full software list. TextBox3_TextChanged and ComboBox4_SelectedIndexChanged both
' rebuild ListView3 from it with the same text and check-state filter. Each raises
' ManualSoftListLoadCoplete to 1 for the rebuild and lowers it to 0 afterwards. Button31 can empty
' TextBox3, which runs the text handler again. WorkUnistalShow turns two menu check marks into a
' mode for SetShowAppUnistall and then re-sorts ListView5.
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the two menu checks to a mode: neither checked gives 1, both give 0, only
    ''' MicrosoftSoftwareToolStripMenuItem1 gives 2, only SystemComponentsToolStripMenuItem gives 3.
    ''' The four branches cover every combination, so the final empty Else never runs. Each branch
    ''' then sorts ListView5 by its first column.
    ''' </summary>
    Private Sub WorkUnistalShow()
        If Not SystemComponentsToolStripMenuItem.Checked And Not MicrosoftSoftwareToolStripMenuItem1.Checked Then
            SetShowAppUnistall(1)
            ' EnableReverceList is 1 only while LVSorts runs and goes back to 0 right after, so
            ' the flag holds for just this sort call; every branch repeats this pattern.
            Sorters.EnableReverceList = 1
            Sorters.LVSorts(ListView5, ListView5.Columns(0), 0)
            Sorters.EnableReverceList = 0
        Else
            If SystemComponentsToolStripMenuItem.Checked And MicrosoftSoftwareToolStripMenuItem1.Checked Then
                SetShowAppUnistall(0)
                Sorters.EnableReverceList = 1
                Sorters.LVSorts(ListView5, ListView5.Columns(0), 0)
                Sorters.EnableReverceList = 0
            Else
                If Not SystemComponentsToolStripMenuItem.Checked And MicrosoftSoftwareToolStripMenuItem1.Checked Then
                    SetShowAppUnistall(2)
                    Sorters.EnableReverceList = 1
                    Sorters.LVSorts(ListView5, ListView5.Columns(0), 0)
                    Sorters.EnableReverceList = 0
                Else
                    If SystemComponentsToolStripMenuItem.Checked And Not MicrosoftSoftwareToolStripMenuItem1.Checked Then
                        SetShowAppUnistall(3)
                        Sorters.EnableReverceList = 1
                        Sorters.LVSorts(ListView5, ListView5.Columns(0), 0)
                        Sorters.EnableReverceList = 0
                    Else
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ListView3 on each text change by copying the matching rows of ManualSoftInitCheck,
    ''' so ListView3 is always a filtered view of that list and is never edited in place.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        Dim i As Integer
        ' Slot layout: 0 is the item text, 1 and 2 are subitems, 3 is the check-state column ("0"
        ' or "1"), and 4 is the Tag as a string.
        Dim TempListViewSoftFind(4) As String
        ' The flag stays 1 for the whole rebuild, including the Checked assignments below, and
        ' returns to 0 only after EndUpdate.
        ManualSoftListLoadCoplete = 1
        ' The list is emptied first, so after the loop it holds only the rows that pass the
        ' current filter.
        ListView3.Items.Clear()
        ListView3.SuspendLayout()
        ListView3.BeginUpdate()
        ' Index 0 keeps every match, 1 keeps rows whose column 3 is "1", and 2 keeps rows whose
        ' column 3 is "0". Any other index, such as -1 with nothing selected, leaves ListView3
        ' empty.
        Select Case ComboBox4.SelectedIndex
            Case 0 'Все программы
                For i = 0 To ManualSoftInitCheck.Items.Count - 1
                    TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                    TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                    TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                    TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                    ' Tag.ToString needs every source item to carry a Tag; a row whose Tag is
                    ' Nothing throws here.
                    TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                    ' InStr returns a 1-based position or 0, and Or on those integers is nonzero
                    ' when either field contains the text, ignoring case through LCase. For
                    ' example, searching "FOX" in "Firefox" compares "fox" with "firefox" and gets
                    ' 5, so the row matches. An empty search text matches every row.
                    If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                                InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                        ' Column 3 is not copied as a column; Convert.ToInt32 turns it into the
                        ' image index, so "0" and "1" pick images 0 and 1. A non-numeric value
                        ' throws.
                        ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                        ' The number passed to SubItems.Add does not survive: the Text of the
                        ' returned subitem is replaced at once. These two lines therefore fill
                        ' subitems 1 and 2 with source columns 1 and 2, in order.
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                        ' Tag, Checked and Name are carried over from the source row, so a
                        ' filtered row can be matched back to its entry in ManualSoftInitCheck.
                        ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                        ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                        ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                        ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                    End If
                Next
            ' Same copy as case 0, but only for rows whose column 3 equals "1".
            Case 1 'Только чеканные
                For i = 0 To ManualSoftInitCheck.Items.Count - 1
                    TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                    TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                    TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                    TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                    TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                    If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                                InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                        ' LCase has no effect on digits, so this is an exact test against "1". For
                        ' example, a row with column 3 "1" is kept and gets image index 1.
                        If LCase(TempListViewSoftFind(3)) = LCase("1") Then
                            ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                            ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                            ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                            ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                            ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                        End If
                    End If
                Next
            ' Same copy as case 0, but only for rows whose column 3 equals "0"; a row whose column
            ' 3 holds any other text is dropped in both case 1 and case 2.
            Case 2 'Не чеканные
                For i = 0 To ManualSoftInitCheck.Items.Count - 1
                    TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                    TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                    TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                    TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                    TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                    If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                                InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                        If LCase(TempListViewSoftFind(3)) = LCase("0") Then
                            ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                            ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                            ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                            ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                            ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                        End If
                    End If
                Next
        End Select
        ' Pairs with BeginUpdate and SuspendLayout above. If an exception leaves the loop, these
        ' two calls and the flag reset are skipped.
        ListView3.EndUpdate()
        ListView3.ResumeLayout()
        ManualSoftListLoadCoplete = 0

    End Sub

    ''' <summary>
    ''' Errors are ignored by On Error Resume Next. Tab index 3 empties the manual-install search
    ''' box. Tab index 5 empties TextBox2, but only while NowIsGetUnistal is 0. Other tabs do
    ''' nothing.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        On Error Resume Next
        Select Case TabControl1.SelectedIndex
            Case 3 'вкладка 4, радел ручной установки софта
                ' Focus moves to the button before the text is cleared.
                Button31.Focus()
                ' If TextBox3 held text, clearing it raises TextChanged, and the rebuild then
                ' lists every row allowed by ComboBox4, since an empty string matches all rows. If
                ' the box was already empty, no rebuild happens.
                TextBox3.Text = ""
            Case 5 'вкладка 6, раздел менеджера автозагрузки
                If NowIsGetUnistal = 0 Then
                    Button31.Focus()
                    TextBox2.Text = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs the same rebuild as TextBox3_TextChanged, using the current TextBox3 text with the
    ''' newly chosen check-state filter; the two copies must stay in step when either is changed.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim i As Integer
        Dim TempListViewSoftFind(4) As String
        ManualSoftListLoadCoplete = 1
        ' Unlike the text handler, this one skips the rebuild while ManualSoftInitCheck is
        ' Nothing, and leaves ListView3 untouched in that case.
        If Not ManualSoftInitCheck Is Nothing Then
            ListView3.Items.Clear()
            ListView3.SuspendLayout()
            ListView3.BeginUpdate()
            Select Case ComboBox4.SelectedIndex
                Case 0 'Все программы
                    For i = 0 To ManualSoftInitCheck.Items.Count - 1
                        TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                        TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                        TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                        TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                        TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                        ' Same case-insensitive InStr test as the text handler, matching on the
                        ' item text or subitem 1.
                        If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                        InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                            ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                            ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                            ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                            ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                            ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                            ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                        End If
                    Next
                Case 1 'Только чеканные
                    For i = 0 To ManualSoftInitCheck.Items.Count - 1
                        TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                        TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                        TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                        TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                        TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                        If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                                    InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                            ' Keeps only rows whose column 3 is exactly "1".
                            If LCase(TempListViewSoftFind(3)) = LCase("1") Then
                                ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                                ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                                ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                                ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                                ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                                ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                                ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                            End If
                        End If
                    Next
                Case 2 'Не чеканные
                    For i = 0 To ManualSoftInitCheck.Items.Count - 1
                        TempListViewSoftFind(0) = ManualSoftInitCheck.Items(i).Text
                        TempListViewSoftFind(1) = ManualSoftInitCheck.Items(i).SubItems(1).Text
                        TempListViewSoftFind(2) = ManualSoftInitCheck.Items(i).SubItems(2).Text
                        TempListViewSoftFind(3) = ManualSoftInitCheck.Items(i).SubItems(3).Text
                        TempListViewSoftFind(4) = ManualSoftInitCheck.Items(i).Tag.ToString
                        If (InStr(LCase(TempListViewSoftFind(0)), LCase(TextBox3.Text)) Or
                                    InStr(LCase(TempListViewSoftFind(1)), LCase(TextBox3.Text))) Then
                            ' Keeps only rows whose column 3 is exactly "0".
                            If LCase(TempListViewSoftFind(3)) = LCase("0") Then
                                ListView3.Items.Add(TempListViewSoftFind(0), Convert.ToInt32(TempListViewSoftFind(3)))
                                ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = TempListViewSoftFind(1)
                                ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = TempListViewSoftFind(2)
                                ListView3.Items(ListView3.Items.Count - 1).Tag = TempListViewSoftFind(4)
                                ListView3.Items(ListView3.Items.Count - 1).Checked = ManualSoftInitCheck.Items(i).Checked
                                ListView3.Items(ListView3.Items.Count - 1).Name = ManualSoftInitCheck.Items(i).Name
                                ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1
                            End If
                        End If
                    Next
            End Select
            ListView3.EndUpdate()
            ListView3.ResumeLayout()
        End If
        ' The flag is cleared even when the source list was Nothing and nothing was rebuilt.
        ManualSoftListLoadCoplete = 0
    End Sub

    ''' <summary>
    ''' Hands focus away as soon as the scan button gets it, ending with ToolStrip1, so the button
    ''' does not keep keyboard focus.
    ''' </summary>
    Private Sub ScanButton_GotFocus(sender As Object, e As EventArgs) Handles ScanButton.GotFocus
        Label2.Focus()
        ToolStrip1.Focus()
    End Sub

    Private Sub ScanButton_MouseDown(sender As Object, e As MouseEventArgs) Handles ScanButton.MouseDown
        ' A press shows the normal image, so the hover image disappears while the button is held.
        ScanButton.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub ScanButton_MouseHover(sender As Object, e As EventArgs) Handles ScanButton.MouseHover
        ScanButton.BackgroundImage = GlobalVar.BtnMove
    End Sub

    Private Sub ScanButton_MouseLeave(sender As Object, e As EventArgs) Handles ScanButton.MouseLeave
        ScanButton.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub ScanButton_MouseMove(sender As Object, e As MouseEventArgs) Handles ScanButton.MouseMove
        ' The hover image comes back on movement only while no mouse button is down. Dragging with
        ' a button held therefore keeps the image set by MouseDown.
        If Control.MouseButtons = Windows.Forms.MouseButtons.None Then
            ScanButton.BackgroundImage = GlobalVar.BtnMove
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to Label2 whenever this button receives it.
    ''' </summary>
    Private Sub Button15_GotFocus(sender As Object, e As EventArgs) Handles Button15.GotFocus
        Label2.Focus()
    End Sub

    Private Sub Button15_MouseDown(sender As Object, e As MouseEventArgs) Handles Button15.MouseDown
        Button15.BackgroundImage = My.Resources.bt2a
    End Sub

    Private Sub Button15_MouseHover(sender As Object, e As EventArgs) Handles Button15.MouseHover
        ' The hover image is used only while JButtState1 is 1; otherwise the button keeps bt2a.
        If JButtState1 = 1 Then
            Button15.BackgroundImage = My.Resources.bt2b
        End If
    End Sub

    Private Sub Button15_MouseLeave(sender As Object, e As EventArgs) Handles Button15.MouseLeave
        ' Leaving always restores bt2a, whatever JButtState1 holds.
        Button15.BackgroundImage = My.Resources.bt2a
    End Sub

    Private Sub Button15_MouseMove(sender As Object, e As MouseEventArgs) Handles Button15.MouseMove
        ' Same hover rule as MouseHover, and additionally no mouse button may be held.
        If JButtState1 = 1 Then
            If Control.MouseButtons = Windows.Forms.MouseButtons.None Then
                Button15.BackgroundImage = My.Resources.bt2b
            End If
        End If
    End Sub

    ''' <summary>
    ''' On each tick, blinks the one picture box chosen by CurrentSearchCategory: 0 to 11 map in
    ''' order to PictureBox19 through PictureBox30, and any other value changes nothing. Errors are
    ''' ignored.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        On Error Resume Next
        Select Case CurrentSearchCategory
            Case 0
                ' CurrenetChangeImage is a single 0/1 phase shared by all categories. For example,
                ' with category 3 the first tick shows PictureBox22 and sets 1, and the next tick
                ' hides it and sets 0. Any value other than 0 takes the hide branch. After a
                ' category change, the previous box keeps whatever visibility it last had.
                If CurrenetChangeImage = 0 Then
                    PictureBox19.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox19.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 1
                If CurrenetChangeImage = 0 Then
                    PictureBox20.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox20.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 2
                If CurrenetChangeImage = 0 Then
                    PictureBox21.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox21.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 3
                If CurrenetChangeImage = 0 Then
                    PictureBox22.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox22.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 4
                If CurrenetChangeImage = 0 Then
                    PictureBox23.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox23.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 5
                If CurrenetChangeImage = 0 Then
                    PictureBox24.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox24.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 6
                If CurrenetChangeImage = 0 Then
                    PictureBox25.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox25.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 7
                If CurrenetChangeImage = 0 Then
                    PictureBox26.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox26.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 8
                If CurrenetChangeImage = 0 Then
                    PictureBox27.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox27.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 9
                If CurrenetChangeImage = 0 Then
                    PictureBox28.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox28.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 10
                If CurrenetChangeImage = 0 Then
                    PictureBox29.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox29.Visible = False
                    CurrenetChangeImage = 0
                End If
            Case 11
                If CurrenetChangeImage = 0 Then
                    PictureBox30.Visible = True
                    CurrenetChangeImage = 1
                Else
                    PictureBox30.Visible = False
                    CurrenetChangeImage = 0
                End If
        End Select
    End Sub

    Private Sub Button25_MouseDown(sender As Object, e As MouseEventArgs) Handles Button25.MouseDown
        ' The pressed image is set only when exactly one row of ListView5 is selected. With no
        ' selection or several, the image is left as it is.
        If ListView5.SelectedItems.Count = 1 Then
            Button25.BackgroundImage = GlobalVar.BtnNormal
        End If
    End Sub

    Private Sub Button25_MouseHover(sender As Object, e As EventArgs) Handles Button25.MouseHover
        ' The hover highlight appears only when exactly one ListView5 row is selected.
        If ListView5.SelectedItems.Count = 1 Then
            Button25.BackgroundImage = GlobalVar.BtnMove
        End If
    End Sub

    Private Sub Button25_MouseLeave(sender As Object, e As EventArgs) Handles Button25.MouseLeave
        ' Leaving always restores the normal image, whatever the selection.
        Button25.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub Button25_MouseMove(sender As Object, e As MouseEventArgs) Handles Button25.MouseMove
        ' Needs exactly one selected row and no mouse button held before showing the hover image,
        ' matching the MouseDown and MouseHover rules.
        If ListView5.SelectedItems.Count = 1 Then
            If Control.MouseButtons = Windows.Forms.MouseButtons.None Then
                Button25.BackgroundImage = GlobalVar.BtnMove
            End If
        End If
    End Sub

End Class
