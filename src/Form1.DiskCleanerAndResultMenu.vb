' Holds a group of Form1 event handlers and helpers. Registry-search hits are collected into a
' shared ListViewItem array. Button39 runs the disk scan into ListView9. ClearDiskJ deletes the
' checked ListView9 entries and updates the size totals. A context menu on ListView1 adds entries
' to the registry ignore file. The tab handler sets CurrentTabView and fills each heavy page the
' first time it is opened. State moves between handlers through form-level flags such as
' NowIsDelFile, NowIsFindFile, StopDelFile and ItelectModeIsWork.
Imports System.Threading
Imports System.Security.Permissions
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub VMRegHistoryFind_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistoryFind.SearchFound
        On Error Resume Next
        ' A hit where both the value name and the value are "*" adds no row.
        If sValueName = "*" And sValue = "*" Then GoTo SkipKeyNameHit
        ' Each hit becomes a row with image index 14, tagged with CurrentHistoryIdentify so it can
        ' be matched to the current search.
        TempNode = New ListViewItem(CurrentHistoryC, 14)
        TempNode.SubItems.Add(1).Text = sValueName
        TempNode.SubItems.Add(2).Text = sValue
        TempNode.SubItems.Add(3).Text = sRootKey & "\" & sKey
        TempNode.Tag = CurrentHistoryIdentify
        TempNode.IndentCount = 1
        TempNode.Checked = True
        Iccv += 1
        ' The array grows by one per hit and the new row goes into slot Iccv - 1, so the first hit
        ' lands in slot 0.
        ReDim Preserve TempArr(Iccv)
        TempArr((Iccv - 1)) = TempNode
        vcountUPD += 1
        ' The status label is refreshed only once per 200 hits: the counter resets when it passes
        ' 199. Both figures shown are Iccv.
        If vcountUPD > 199 Then
            ToolStripLabel3.Text = LanguageBD(164) & " " & Iccv & " | " & LanguageBD(162) & " " & Iccv
            vcountUPD = 0
        End If
SkipKeyNameHit:
    End Sub
    Private Sub Button39_Click(sender As System.Object, e As System.EventArgs) Handles Button39.Click
        On Error Resume Next
        Button39.Focus()
        ' Unless jb7(0) holds "147", only a message box is shown and the scan does not start.
        If jb7(0) <> "147" Then MessageBox.Show(LanguageBD(262) & "!", "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information) : GoTo label83239969203939C
        ' A scan can start only while no deletion is running.
        If NowIsDelFile = 0 Then
            ' Style group 8 stays disabled during the scan. It is enabled again only if the scan
            ' left rows in ListView9.
            SetWinStyle(8, False)
            NowIsFindFile = 1
            StartDiskCScans()
            NowIsFindFile = 0
            If ListView9.Items.Count > 0 Then SetWinStyle(8, True)
            ' This is checked after StartDiskCScans returns. When the flag is set, the scan state,
            ' size total, progress bar and result list are all reset. The flag is then cleared for
            ' the next click.
            If stopwithoneclick1 = True Then
                DiskCleanScannStatus = 0
                StopFingFileAndFolder()
                Button39.Text = LanguageBD(147)
                AllSizeF = 0
                ToolStripLabel2.Text = LanguageBD(164) & " 0 | " & GetSize(AllSizeF)
                ProgressBar6.Visible = False
                ProgressBar6.Value = 0
                ListView9.Items.Clear()
                AllSizeF = 0
            End If
            stopwithoneclick1 = False
        End If
        ToolStrip1.Focus()
label83239969203939C:
    End Sub
    Private Sub Button39_GotFocus(sender As Object, e As System.EventArgs) Handles Button39.GotFocus
        ' Focus is passed straight on to TabPage2.
        TabPage2.Focus()
    End Sub
    Private Sub Button39_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Button39.MouseDown
        Button39.BackgroundImage = BtnNormal
    End Sub
    Private Sub Button39_MouseHover(sender As Object, e As System.EventArgs) Handles Button39.MouseHover
        ' The hover image appears only while no deletion is running.
        If NowIsDelFile = 0 Then Button39.BackgroundImage = BtnMove
    End Sub
    Private Sub Button39_MouseLeave(sender As Object, e As System.EventArgs) Handles Button39.MouseLeave
        Button39.BackgroundImage = BtnNormal
    End Sub
    Private Sub Button39_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Button39.MouseMove
        ' The move image is not set while a mouse button is held, so the look set by MouseDown
        ' stays while pressing.
        If NowIsDelFile = 0 Then If Control.MouseButtons = MouseButtons.None Then Button39.BackgroundImage = BtnMove
    End Sub
    Public Sub ClearDiskJ()
        On Error Resume Next
        DiskClrAllsize = 0
        ' If nothing is checked, the method returns before touching the progress bar or labels.
        If ListView9.CheckedItems.Count <= 0 Then GoTo EndClear
        templbl3 = LanguageBD(243)
        Timer5.Enabled = True
        Label26.Text = LanguageBD(243)
        Label26.Visible = True
        Dim jvv As Integer
        Dim UItemp1 As Integer = 0
        ProgressBar6.Style = ProgressBarStyle.Blocks
        ProgressBar6.Value = 0
        ProgressBar6.Step = 1
        ProgressBSleep = 0
        ProgressBar6.Maximum = 1
        ' The maximum is the checked count plus one. For example, 3 checked rows give 4, so the
        ' bar shows, while one checked row gives 2 and the bar stays hidden.
        ProgressBar6.Maximum = ListView9.CheckedItems.Count + 1
        If ProgressBar6.Maximum > 2 Then ProgressBar6.Visible = True
        If ProgressBar6.Maximum > 49 Then ProgressBar6.Step = 5
        ' Every row's Tag size is added here, checked or not. The loop below subtracts only the
        ' rows it removes, so the total ends as the size of the rows left.
        For jvv = (ListView9.Items.Count - 1) To 0 Step -1
            DiskClrAllsize += Val(ListView9.Items(jvv).Tag)
        Next
        ' SettingAPP(22) = "0" selects permanent deletion. Any other value sends entries to the
        ' Recycle Bin.
        If SettingAPP(22) = "0" Then UItemp1 = 0 Else UItemp1 = 1
        Dim is1vv1 As Integer = 0
        Dim is2vv2 As Integer = 0
        Dim sortlimtar As String = ""
        ' The loop runs backwards so RemoveAt(jvv) does not shift rows that have not been visited
        ' yet.
        For jvv = (ListView9.Items.Count - 1) To 0 Step -1
            ' DoEvents keeps the UI responsive, so StopDelFile can be set mid-run. Rows not yet
            ' reached then stay in the list.
            Application.DoEvents()
            is1vv1 = 0
            is2vv2 = 0
            sortlimtar = ""
            If StopDelFile = 1 Then Exit For
            If ListView9.Items(jvv).Checked Then
                ' Rows whose path subitem is tagged "IE" go to delurlcache instead of the file
                ' system. They are still removed and counted.
                If ListView9.Items(jvv).SubItems(1).Tag = "IE" Then
                    delurlcache(ListView9.Items(jvv).SubItems(1).Text)
                    GoTo UpdateTotals
                End If
                If UItemp1 = 0 Then
                    ' Each entry is tried both as a file and as a folder. Under On Error Resume
                    ' Next, the call that does not match the entry fails silently.
                    My.Computer.FileSystem.DeleteFile(ListView9.Items(jvv).SubItems(1).Text)
                    My.Computer.FileSystem.DeleteDirectory(ListView9.Items(jvv).SubItems(1).Text, DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                    ' The extra tidy-up applies only to paths under the Windows TEMP folder, the
                    ' user temp folder, the two Flash Player data folders or the Steam HTTP cache
                    ' folder.
                    If InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\TEMP\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(My.Computer.FileSystem.SpecialDirectories.Temp & "\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\macromedia.com\support\flashplayer\sys\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Steam\appcache\httpcache\")) Then
                        ' When the entry sits directly in one of those roots, nothing more is
                        ' done, so the root folder itself is never removed.
                        If LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\TEMP") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(My.Computer.FileSystem.SpecialDirectories.Temp) Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\macromedia.com\support\flashplayer\sys") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Steam\appcache\httpcache") Then
                        Else
                            ' Otherwise, the entry's folder is removed if it is now empty.
                            If IsEmptyFolder(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) Then My.Computer.FileSystem.DeleteDirectory(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text), DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                            If InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\")) Then
                                ' The Flash shared-objects root is stripped off, keeping the rest
                                ' in lower case. For "abc\site.com\x.sol", InStr gives 4 and
                                ' IndexOf from index 5 gives 12, so Mid keeps "abc\site.com", the
                                ' first two path levels.
                                sortlimtar = Replace(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\"), "", 1)
                                is1vv1 = InStr(sortlimtar, "\")
                                is2vv2 = sortlimtar.IndexOf("\", is1vv1 + 1)
                                ' With no second backslash, IndexOf returns -1, and no folder is
                                ' removed.
                                If is1vv1 > 1 And is2vv2 > 1 Then
                                    sortlimtar = Mid(LCase(sortlimtar), 1, is2vv2)
                                    If Len(sortlimtar) > 1 Then
                                        sortlimtar = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\" & sortlimtar
                                        ' The whole two-level folder under #SharedObjects is
                                        ' removed with all its contents.
                                        My.Computer.FileSystem.DeleteDirectory(sortlimtar, DeleteDirectoryOption.DeleteAllContents)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Same steps as the branch above, but entries go to the Recycle Bin, with
                    ' dialogs shown only on errors.
                    My.Computer.FileSystem.DeleteFile(ListView9.Items(jvv).SubItems(1).Text, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin)
                    My.Computer.FileSystem.DeleteDirectory(ListView9.Items(jvv).SubItems(1).Text, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin)
                    My.Computer.FileSystem.DeleteDirectory(ListView9.Items(jvv).SubItems(1).Text, DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                    If InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\TEMP\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(My.Computer.FileSystem.SpecialDirectories.Temp & "\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\macromedia.com\support\flashplayer\sys\")) Or InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Steam\appcache\httpcache\")) Then
                        If LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\TEMP") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(My.Computer.FileSystem.SpecialDirectories.Temp) Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\macromedia.com\support\flashplayer\sys") Or LCase(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) = LCase(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Steam\appcache\httpcache") Then
                        Else
                            If IsEmptyFolder(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text)) Then My.Computer.FileSystem.DeleteDirectory(GetOnlyPathFolder(ListView9.Items(jvv).SubItems(1).Text), DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                            If InStr(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\")) Then
                                sortlimtar = Replace(LCase(ListView9.Items(jvv).SubItems(1).Text), LCase(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\"), "", 1)
                                is1vv1 = InStr(sortlimtar, "\")
                                is2vv2 = sortlimtar.IndexOf("\", is1vv1 + 1)
                                If is1vv1 > 1 And is2vv2 > 1 Then
                                    sortlimtar = Mid(LCase(sortlimtar), 1, is2vv2)
                                    If Len(sortlimtar) > 1 Then
                                        sortlimtar = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Macromedia\Flash Player\#SharedObjects\" & sortlimtar
                                        ' The two-level Flash folder is first sent to the Recycle
                                        ' Bin. The permanent delete that follows runs as well,
                                        ' under On Error Resume Next.
                                        My.Computer.FileSystem.DeleteDirectory(sortlimtar, UIOption.OnlyErrorDialogs, RecycleOption.SendToRecycleBin)
                                        My.Computer.FileSystem.DeleteDirectory(sortlimtar, DeleteDirectoryOption.DeleteAllContents)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
UpdateTotals:
                ' Both the remaining total and the selected total drop by this row's size.
                DiskClrAllsize -= Val(ListView9.Items(jvv).Tag)
                DiskClrAllSelSize -= Val(ListView9.Items(jvv).Tag)
                ListView9.Items.RemoveAt(jvv)
                ProgressBSleep += 1
                ' With 49 or more checked items, PerformStep runs only on every fifth item, stepping
                ' by five, to cut redraws. Smaller lists step on each item.
                If ProgressBar6.Maximum > 49 Then
                    If ProgressBSleep < 5 Then Else : ProgressBar6.PerformStep() : ProgressBSleep = 0
                Else
                    ProgressBar6.PerformStep()
                End If
            End If
        Next
        ' What remains is what the status counts.
        AllSizeF = DiskClrAllsize
        ' The selected-size link on Form6 is updated when either Form6 or Form8 is showing.
        If Form6.Visible Or Form8.Visible Then Form6.LinkLabel32.Text = LanguageBD(203) & ": " & GetSize(DiskClrAllSelSize)
        ' The bar is filled to its end before it is hidden, because the stepping above can stop
        ' short of the maximum.
        ProgressBar6.Value = ProgressBar6.Maximum
        ProgressBar6.PerformStep()
        ProgressBar6.Visible = False
        Timer5.Enabled = False
        Label26.Visible = False
EndClear:
    End Sub
    Private Sub ListView1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp
        ' The menu opens only for a right click with exactly one row selected. The menu handlers
        ' below rely on that.
        If ListView1.SelectedItems.Count <> 1 Then GoTo NoMenu
        If e.Button <> MouseButtons.Right Then GoTo NoMenu
        ' Each menu entry is hidden when the column it would add to the ignore list is blank.
        If Trim(ListView1.SelectedItems(0).SubItems(2).Text) = "" Then
            ToolStripMenuItem2.Visible = False
        Else
            ToolStripMenuItem2.Visible = True
        End If
        If Trim(ListView1.SelectedItems(0).SubItems(1).Text) = "" Then
            ToolStripMenuItem4.Visible = False
        Else
            ToolStripMenuItem4.Visible = True
        End If
        If Trim(ListView1.SelectedItems(0).Text) = "" Then
            ToolStripMenuItem3.Visible = False
        Else
            ToolStripMenuItem3.Visible = True
        End If
        ContextMenuStrip1.Show(ListView1, New Point(e.X, e.Y))
NoMenu:
    End Sub
    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub
    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        If ListView1.SelectedItems.Count = 1 Then
        ' Adds the third column to Data\RegIgnore.joyo with type "1".
        AddInIgnore(AppPath() & "Data\RegIgnore.joyo", ListView1.SelectedItems(0).SubItems(2).Text, "1", False, True, 0)
        End If
    End Sub
    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Adds the second column with type "3". Exactly one row must be selected, which MouseUp
        ' ensures before showing the menu.
        AddInIgnore(AppPath() & "Data\RegIgnore.joyo", ListView1.SelectedItems(0).SubItems(1).Text, "3", False, True, 0)
    End Sub
    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Adds the row's main text with type "2".
        AddInIgnore(AppPath() & "Data\RegIgnore.joyo", ListView1.SelectedItems(0).Text, "2", False, True, 0)
    End Sub
    Private Sub TabControl1_Click(sender As Object, e As System.EventArgs) Handles TabControl1.Click
        ' Tab clicks are ignored until CydetraProgLoadComplete reaches 7.
        If CydetraProgLoadComplete <> 7 Then GoTo NotLoaded
        PreTabView = CurrentTabView
        ' Pages without their own case below keep the page index plus 10 as their view number.
        CurrentTabView = Val(TabControl1.SelectedIndex) + 10
        ' While a deletion is running and page 1 is opened with the bar visible, ending and
        ' restarting the ListView9 update lets the list redraw once and then go on without
        ' repaints.
        If NowIsDelFile = 1 Then
            If TabControl1.SelectedIndex = 1 Then
                If ProgressBar6.Visible Then
                    ListView9.EndUpdate()
                    ListView9.ResumeLayout()
                    ListView9.SuspendLayout()
                    ListView9.BeginUpdate()
                End If
            End If
        End If
        Select Case TabControl1.SelectedIndex
            ' Pages 0 to 2 map to views 10 to 12.
            Case 0, 1, 2
                Timer2.Enabled = False
                PreTabView = CurrentTabView
                CurrentTabView = CurrentTabView
                Select Case TabControl1.SelectedIndex
                    Case 0 : CurrentTabView = 10
                    Case 1 : CurrentTabView = 11
                    Case 2 : CurrentTabView = 12
                End Select
                If CurrentTabView < 10 Or CurrentTabView > 19 Then CurrentTabView = 10
            Case 3
                ItelectModeStop = 0
                Timer4.Enabled = False
                ComboBox4.SelectedIndex = 0
                Timer2.Enabled = False
                ' The software key list is built only on the first visit to page 3. Later visits
                ' reuse it.
                If LoadSoftKeyFirst = 0 Then
                    LoadSoftKeyFirst = 1
                    SetWinStyle(2, False)
                    ListView3.SuspendLayout()
                    ListView3.BeginUpdate()
                    SoftwareKeys()
                    ListView3.EndUpdate()
                    ListView3.ResumeLayout()
                    SetWinStyle(2, True)
                End If
                PreTabView = CurrentTabView
                CurrentTabView = CurrentTabView
                Select Case TabControl1.SelectedIndex
                    Case 3 : CurrentTabView = 30
                    Case 4 : CurrentTabView = 31
                End Select
                If CurrentTabView < 30 Or CurrentTabView > 39 Then CurrentTabView = 30
            Case 4
                Timer2.Enabled = False
                ' The startup entries are loaded only on the first visit to page 4.
                If StartUPSoftKeyFirst = 0 Then
                    StartUPSoftKeyFirst = 1
                    StartUPRunKeys()
                End If
                SetWinStyle(3, True)
                PreTabView = CurrentTabView
                CurrentTabView = 4
            Case 5
                ' ItelectModeStop is 1 on page 5 and 0 on page 3.
                ItelectModeStop = 1
                Timer4.Enabled = False
                PreTabView = CurrentTabView
                CurrentTabView = 5
                Label31.Text = ""
                Timer2.Enabled = True
                ' No reload happens while either ItelectModeIsWork or RefreshIsWork is 7.
                If ItelectModeIsWork = 7 Or RefreshIsWork = 7 Then
                Else
                    ' The uninstall list is built only when VirtualLVUninstallM is Nothing or
                    ' empty.
                    If VirtualLVUninstallM IsNot Nothing AndAlso VirtualLVUninstallM.Count > 0 Then
                    Else
                        TextBox2.Text = ""
                        TextBox2.Enabled = False
                        NowIsGetUnistal = 7
                        ' ItelectModeIsWork stays 7 while the list is built, which blocks a second
                        ' build through the check above. It is set to 1 once the build ends.
                        ItelectModeIsWork = 7
                        ProgressBar3.Visible = True
                        ListView5.Items.Clear()
                        SetWinStyle(4, False)
                        ListView5.SuspendLayout()
                        ListView5.BeginUpdate()
                        UninstallManagers()
                        WorkUnistalShow()
                        ItelectModeIsWork = 1
                        ListView5.EndUpdate()
                        ListView5.ResumeLayout()
                        SetWinStyle(4, True)
                        NowIsGetUnistal = 0
                        ' The status shows the size of VirtualLVUninstallM next to the count of
                        ' shown rows.
                        ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
                    End If
                    ProgressBar3.Visible = False
                    TextBox2.Enabled = True
                End If
                ' WorkUnistalShow runs one extra time, on the first visit to page 5 only.
                If OneClickUninstallBTN = 0 Then
                    OneClickUninstallBTN = 1
                    WorkUnistalShow()
                End If
                If ItelectModeIsWork = 7 Then
                End If
            Case 6
                PreTabView = CurrentTabView
                CurrentTabView = 6
        End Select
        ' The toolbar shows the buttons of the page now open.
        SetCTRL(TabControl1.SelectedIndex)
NotLoaded:
    End Sub
    Private Sub LinkLabel6_Click(sender As System.Object, e As System.EventArgs) Handles LinkLabel6.Click
        On Error Resume Next
        ' The link only starts Start1Click. Any error is ignored.
        Start1Click()
    End Sub
End Class
