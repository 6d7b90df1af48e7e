' Runs the one-click maintenance flow and rebuilds two filtered result lists. Start1Click may stop
' running automatic scans after asking, then resets the registry-error, disk-cleanup and history
' tabs to empty. It records the tab control's bounds and a reference list-view size, hides the
' form and shows Form6 modally. When Form6 closes, it restores that layout and repeats the reset.
' SetShowAppUnistall rebuilds ListView5 from the delimited records in VirtualLVUninstallM, and
' ComboBox10_SelectedIndexChanged rebuilds ListView1 from the off-screen AutoScanErrInitCheck
' store; both act only once CydetraProgLoadComplete is 7.
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.EventArgs
Imports System.Timers
Imports System.Net.Sockets
Imports System.Math
Imports System.Drawing.Drawing2D
Imports TreeViewMS
Imports System.Security.Principal
Imports System.Management
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Function Start1Click() As Boolean
        ' Any failing statement is skipped and execution goes on, so one failed control update or
        ' call does not abort the rest of the reset sequence.
        On Error Resume Next
        Me.Focus()

        ' If any of the three auto-scan flags is set, the user must confirm. Yes raises every stop
        ' flag. No returns False before any state has been touched.
        If NowAutoScanRun = True Or NowAutoScanRun1 = True Or NowAutoScanRun2 = True Then
            If MsgBox(LanguageBD(261), MsgBoxStyle.YesNo, "Dorretro Cleaner") = MsgBoxResult.Yes Then
                stopwithoneclick = True
                stopwithoneclick1 = True
                stopwithoneclick2 = True
                StopIEsEARCH = 1
            Else
                Return False
            End If
        End If

        ' First reset pass. It stops the timer and the automatic operation, then empties the
        ' registry-error tab and its counters.
        Timer3.Enabled = False
        CurAutoOperation = 0
        StopOneClickAutoScan()
        ScanButton.Visible = False
        Button39.Visible = False
        Button40.Visible = False
        RegErrorScannStatus = 0
        Panel1.Visible = True
        ProgressBar2.Value = 0
        ListView1.Items.Clear()
        ' Replacing the store discards every previously found error.
        ' ComboBox10_SelectedIndexChanged reads Text, SubItems(1) to SubItems(4), Tag, Checked and
        ' Name from this list when it rebuilds ListView1.
        AutoScanErrInitCheck = Nothing
        AutoScanErrInitCheck = New ListView
        With AutoScanErrInitCheck
            .CheckBoxes = True
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Items.Clear()
        End With
        ' If the index was not already 0, this raises ComboBox10_SelectedIndexChanged, which
        ' rebuilds ListView1 from the freshly emptied store.
        ComboBox10.SelectedIndex = 0

        ToolStripLabel1.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ' All twelve picture boxes, 19 through 30, get the same checkbox1a image and are made
        ' visible.
        PictureBox19.Image = My.Resources.checkbox1a
        PictureBox20.Image = My.Resources.checkbox1a
        PictureBox21.Image = My.Resources.checkbox1a
        PictureBox22.Image = My.Resources.checkbox1a
        PictureBox23.Image = My.Resources.checkbox1a
        PictureBox24.Image = My.Resources.checkbox1a
        PictureBox25.Image = My.Resources.checkbox1a
        PictureBox26.Image = My.Resources.checkbox1a
        PictureBox27.Image = My.Resources.checkbox1a
        PictureBox28.Image = My.Resources.checkbox1a
        PictureBox29.Image = My.Resources.checkbox1a
        PictureBox30.Image = My.Resources.checkbox1a
        PictureBox19.Visible = True
        PictureBox20.Visible = True
        PictureBox21.Visible = True
        PictureBox22.Visible = True
        PictureBox23.Visible = True
        PictureBox24.Visible = True
        PictureBox25.Visible = True
        PictureBox26.Visible = True
        PictureBox27.Visible = True
        PictureBox28.Visible = True
        PictureBox29.Visible = True
        PictureBox30.Visible = True
        Label1.Text = ""
        Label1.Visible = False
        Label36.Text = LanguageBD(188)
        ScanButton.Text = LanguageBD(147)
        JButtState1 = 1
        LabelsNameCountErr = Label16
        AddTextErrCount(ListView1.Items.Count.ToString)
        ' Disk-cleanup tab reset: stop the file and folder search, clear ListView9 and zero the
        ' accumulated size AllSizeF.
        DiskCleanScannStatus = 0
        StopFingFileAndFolder()
        Button39.Text = LanguageBD(147)
        ToolStripLabel2.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " " & GetSize(0)
        ProgressBar6.Visible = False
        ProgressBar6.Value = 0
        ListView9.Items.Clear()
        AllSizeF = 0
        HistoryScannStatus = 0
        ' Stops the history search and drops the object, so a later history scan has to create a
        ' new one.
        If VMRegHistoryFind IsNot Nothing Then VMRegHistoryFind.StopSearch() : VMRegHistoryFind = Nothing
        Button40.Text = LanguageBD(147)
        ProgressBar5.Visible = False
        ProgressBar5.Value = 0
        ToolStripLabel3.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ListView7.Items.Clear()
        StopSearchFS = 0
        ' The main form stays hidden for the whole time Form6 is open, and becomes visible again
        ' at the end of the restore steps.
        Me.Visible = False
        ' Takes the list view of the current tab as the reference size that all six list views
        ' receive after the dialog. ListView5 in a non-Details view adds 10 here and subtracts 10
        ' at restore. For example, a width of 500 gives a reference of 510, so ListView5 returns
        ' to 500 while the other list views become 510 wide.
        Select Case TabControl1.SelectedIndex
            Case 0
                LVsizeDef_W = ListView1.Width
                LVsizeDef_H = ListView1.Height
            Case 1
                LVsizeDef_W = ListView9.Width
                LVsizeDef_H = ListView9.Height
            Case 2
                LVsizeDef_W = ListView7.Width
                LVsizeDef_H = ListView7.Height
            Case 3
                LVsizeDef_W = ListView3.Width
                LVsizeDef_H = ListView3.Height
            Case 4
                LVsizeDef_W = ListView4.Width
                LVsizeDef_H = ListView4.Height
            Case 5
                If ListView5.View = View.Details Then
                    LVsizeDef_W = ListView5.Width
                    LVsizeDef_H = ListView5.Height
                Else
                    LVsizeDef_W = ListView5.Width + 10
                    LVsizeDef_H = ListView5.Height
                End If
            Case 6

                ' Tab 6 has no list view of its own, so tab 4 is selected briefly to read
                ' ListView4's size, and then tab 6 is selected again.
                TabControl1.SelectedIndex = 4
                LVsizeDef_W = ListView4.Width
                LVsizeDef_H = ListView4.Height
                TabControl1.SelectedIndex = 6

        End Select

        ' The tab control's bounds are saved here and written back right after Form6 closes, so
        ' any change to them while the dialog is open is undone.
        TabAutoLeft = TabControl1.Left
        TabAutoTop = TabControl1.Top
        TabAutoWight = TabControl1.Width
        TabAutoHeight = TabControl1.Height

        ' Remembers the user's tab, because the resize sequence below switches through tabs 0 to 5
        ' and would otherwise leave tab 5 selected.
        Dim rrr As Integer = TabControl1.SelectedIndex


        ' ShowDialog blocks until Form6 closes. Disposing the default instance means the next use
        ' of Form6 gets a new form.
        Form6.ShowDialog(Me)
        Form6.Dispose()
        TabControl1.Left = TabAutoLeft
        TabControl1.Top = TabAutoTop
        TabControl1.Width = TabAutoWight
        TabControl1.Height = TabAutoHeight
        SetWinStyle(0, False)
        SetWinStyle(6, False)
        SetWinStyle(8, False)
        ' Each tab is selected before its list view is resized, in the order 0, 2, 1, 3, 4, 5, and
        ' every list view receives the same reference size.
        TabControl1.SelectedIndex = 0

        ListView1.Width = LVsizeDef_W
        ListView1.Height = LVsizeDef_H
        TabControl1.SelectedIndex = 2
        ListView7.Width = LVsizeDef_W
        ListView7.Height = LVsizeDef_H
        TabControl1.SelectedIndex = 1
        ListView9.Width = LVsizeDef_W
        ListView9.Height = LVsizeDef_H
        TabControl1.SelectedIndex = 3
        ListView3.Width = LVsizeDef_W
        ListView3.Height = LVsizeDef_H
        TabControl1.SelectedIndex = 4
        ListView4.Width = LVsizeDef_W
        ListView4.Height = LVsizeDef_H
        TabControl1.SelectedIndex = 5
        If ListView5.View = View.Details Then
            ListView5.Width = LVsizeDef_W
            ListView5.Height = LVsizeDef_H
        Else
            ListView5.Width = LVsizeDef_W - 10
            ListView5.Height = LVsizeDef_H
        End If


        ' Returns to the saved tab and applies SetCTRL for it before the tab control and form are
        ' shown again.
        TabControl1.SelectedIndex = rrr
        ListView1.Visible = False
        SetCTRL(TabControl1.SelectedIndex)
        TabControl1.Visible = True
        Me.Visible = True
        SetBtnPos()
        ' Second reset pass. It clears the one-click backup settings and running flags, then
        ' repeats the first pass so the tabs come back empty whatever the dialog left in them. The
        ' one difference is JButtState1, which becomes 77 here instead of 1.
        NeedRescanReg = 0
        saveBackUpinOneF = 0
        PathForOneBackF = ""
        NowAutoScanRun = False
        NowAutoScanRun1 = False
        NowAutoScanRun2 = False
        CurAutoOperation = 0
        StopOneClickAutoScan()
        Timer3.Enabled = False
        RegErrorScannStatus = 0
        ListView1.Visible = False
        Panel1.Visible = True
        ProgressBar2.Value = 0
        ListView1.Items.Clear()
        AutoScanErrInitCheck = Nothing
        AutoScanErrInitCheck = New ListView
        With AutoScanErrInitCheck
            .CheckBoxes = True
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Columns.Add("")
            .Items.Clear()
        End With
        ComboBox10.SelectedIndex = 0

        ToolStripLabel1.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        PictureBox19.Image = My.Resources.checkbox1a
        PictureBox20.Image = My.Resources.checkbox1a
        PictureBox21.Image = My.Resources.checkbox1a
        PictureBox22.Image = My.Resources.checkbox1a
        PictureBox23.Image = My.Resources.checkbox1a
        PictureBox24.Image = My.Resources.checkbox1a
        PictureBox25.Image = My.Resources.checkbox1a
        PictureBox26.Image = My.Resources.checkbox1a
        PictureBox27.Image = My.Resources.checkbox1a
        PictureBox28.Image = My.Resources.checkbox1a
        PictureBox29.Image = My.Resources.checkbox1a
        PictureBox30.Image = My.Resources.checkbox1a
        PictureBox19.Visible = True
        PictureBox20.Visible = True
        PictureBox21.Visible = True
        PictureBox22.Visible = True
        PictureBox23.Visible = True
        PictureBox24.Visible = True
        PictureBox25.Visible = True
        PictureBox26.Visible = True
        PictureBox27.Visible = True
        PictureBox28.Visible = True
        PictureBox29.Visible = True
        PictureBox30.Visible = True
        Label1.Text = ""
        Label1.Visible = False
        Label36.Text = LanguageBD(188)
        ScanButton.Text = LanguageBD(147)
        JButtState1 = 77
        LabelsNameCountErr = Label16
        AddTextErrCount(ListView1.Items.Count.ToString)
        DiskCleanScannStatus = 0
        StopFingFileAndFolder()
        Button39.Text = LanguageBD(147)
        ToolStripLabel2.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " " & GetSize(0)
        ProgressBar6.Visible = False
        ProgressBar6.Value = 0
        ListView9.Items.Clear()
        AllSizeF = 0
        HistoryScannStatus = 0
        If VMRegHistoryFind IsNot Nothing Then VMRegHistoryFind.StopSearch() : VMRegHistoryFind = Nothing
        Button40.Text = LanguageBD(147)
        ProgressBar5.Visible = False
        ProgressBar5.Value = 0
        ToolStripLabel3.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ListView7.Items.Clear()
        ' Lays out the form again after the restore. TabAutoLeft is then zeroed, leaving the saved
        ' bounds unused until the next run.
        ResizedForm()
        TabAutoLeft = 0
        ' When DeleteItemsErr is set, Form10 is shown modally with ExtF1 set to 8 first, then
        ' disposed like Form6.
        If DeleteItemsErr = True Then
            ExtF1 = 8
            Form10.ShowDialog()
            Form10.Dispose()
        End If
    End Function

    Private Sub LinkLabel6_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked

    End Sub
    ''' <summary>
    ''' Rebuilds ListView5 for a view mode. 0 shows all entries, 1 hides system components and
    ''' Microsoft entries, 2 hides only system components, and 3 hides only Microsoft entries. The
    ''' two menu checks mark which groups are shown. Nothing happens until CydetraProgLoadComplete is
    ''' 7.
    ''' </summary>
    Private Function SetShowAppUnistall(views As Integer) As Integer

        If CydetraProgLoadComplete = 7 Then
            ' This check comes before SuspendLayout and BeginUpdate, so leaving early does not
            ' leave ListView5 suspended.
            If VirtualLVUninstallM Is Nothing Then Exit Function
            ' Paired with EndUpdate and ResumeLayout after the Select. Every case ends there, so
            ' the list repaints once with the final contents.
            ListView5.SuspendLayout()
            ListView5.BeginUpdate()
            Select Case views
                Case 0


                    Dim ik As Integer
                    ListView5.Items.Clear()
                    ' The store is read from 1 to Count. Each record holds at least 11 fields
                    ' split on the separator: field 0 is the image index and field 1 is the
                    ' display text and the target of the name filter.
                    For ik = 1 To VirtualLVUninstallM.Count
                        Dim findiitems() As String = Split(VirtualLVUninstallM(ik), "-.-+/‡¦‡\+-.-")

                        ' The name filter is a case-insensitive substring match. InStr returns 1
                        ' when the search text is empty, so an empty TextBox2 lets every record
                        ' through.
                        If InStr(LCase(findiitems(1)), LCase(TextBox2.Text)) <> 0 Then

                            ListView5.Items.Add(findiitems(1), Convert.ToInt32(findiitems(0)))
                            ' The number passed to each Add is overwritten at once by the Text
                            ' assignment. Fields 2, 4, 5, 6 and 3 become subitems 1 to 5, in that
                            ' order.
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(1).Text = findiitems(2)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(2).Text = findiitems(4)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(3).Text = findiitems(5)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(4).Text = findiitems(6)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(5).Text = findiitems(3)
                            ListView5.Items.Item(ListView5.Items.Count - 1).Name = findiitems(9)
                            ' SubItems.Item(0) is the item's own first cell, so field 10 is stored
                            ' as its Tag, and field 7 is stored on subitem 3.
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(3).Tag = findiitems(7)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(0).Tag = findiitems(10)
                            ListView5.Items(ListView5.Items.Count - 1).IndentCount = 1
                        End If
                    Next
                    SystemComponentsToolStripMenuItem.Checked = True
                    MicrosoftSoftwareToolStripMenuItem1.Checked = True
                Case 1
                    Dim ik As Integer
                    ListView5.Items.Clear()
                    For ik = 1 To VirtualLVUninstallM.Count
                        Dim findiitems() As String = Split(VirtualLVUninstallM(ik), "-.-+/‡¦‡\+-.-")

                        If InStr(LCase(findiitems(1)), LCase(TextBox2.Text)) <> 0 Then
                            ' The Cyrillic publisher name becomes "Microsoft Corporation" before
                            ' the test below. Replace works on the lowercased field, so the whole
                            ' publisher text is shown in lower case afterwards.
                            If InStr(1, findiitems(2).ToLower, "Корпорация Майкрософт".ToLower) <> 0 Then findiitems(2) = Replace(findiitems(2).ToLower, "Корпорация Майкрософт".ToLower, "Microsoft Corporation")
                            ' The record is skipped if field 8 contains "1", or if its name or
                            ' publisher contains "microsoft". Or on the InStr positions is
                            ' non-zero whenever any single match is found.
                            If InStr(LCase(findiitems(8)), LCase("1")) Or InStr(LCase(findiitems(1)), LCase("microsoft")) Or InStr(LCase(findiitems(2)), LCase("microsoft")) Then GoTo ls

                            ListView5.Items.Add(findiitems(1), Convert.ToInt32(findiitems(0)))
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(1).Text = findiitems(2)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(2).Text = findiitems(4)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(3).Text = findiitems(5)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(4).Text = findiitems(6)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(5).Text = findiitems(3)
                            ListView5.Items.Item(ListView5.Items.Count - 1).Name = findiitems(9)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(3).Tag = findiitems(7)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(0).Tag = findiitems(10)
                            ListView5.Items(ListView5.Items.Count - 1).IndentCount = 1
ls:
                        End If
                    Next
                    SystemComponentsToolStripMenuItem.Checked = False
                    MicrosoftSoftwareToolStripMenuItem1.Checked = False

                Case 2
                    Dim ik As Integer
                    ListView5.Items.Clear()
                    For ik = 1 To VirtualLVUninstallM.Count
                        Dim findiitems() As String = Split(VirtualLVUninstallM(ik), "-.-+/‡¦‡\+-.-")

                        If InStr(LCase(findiitems(1)), LCase(TextBox2.Text)) <> 0 Then
                            ' Only the field 8 test applies here; Microsoft entries are kept.
                            If InStr(LCase(findiitems(8)), LCase("1")) Then GoTo ls2
                            ListView5.Items.Add(findiitems(1), Convert.ToInt32(findiitems(0)))
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(1).Text = findiitems(2)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(2).Text = findiitems(4)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(3).Text = findiitems(5)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(4).Text = findiitems(6)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(5).Text = findiitems(3)
                            ListView5.Items.Item(ListView5.Items.Count - 1).Name = findiitems(9)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(3).Tag = findiitems(7)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(0).Tag = findiitems(10)
                            ListView5.Items(ListView5.Items.Count - 1).IndentCount = 1
ls2:
                        End If
                    Next
                    SystemComponentsToolStripMenuItem.Checked = False
                    MicrosoftSoftwareToolStripMenuItem1.Checked = True

                Case 3
                    Dim ik As Integer
                    ListView5.Items.Clear()
                    For ik = 1 To VirtualLVUninstallM.Count
                        Dim findiitems() As String = Split(VirtualLVUninstallM(ik), "-.-+/‡¦‡\+-.-")

                        If InStr(LCase(findiitems(1)), LCase(TextBox2.Text)) <> 0 Then
                            If InStr(1, findiitems(2).ToLower, "Корпорация Майкрософт".ToLower) <> 0 Then findiitems(2) = Replace(findiitems(2).ToLower, "Корпорация Майкрософт".ToLower, "Microsoft Corporation")
                            ' Only the Microsoft name and publisher test applies; field 8 is not
                            ' checked, so those entries stay listed.
                            If InStr(LCase(findiitems(1)), LCase("microsoft")) Or InStr(LCase(findiitems(2)), LCase("microsoft")) Then GoTo ls3

                            ListView5.Items.Add(findiitems(1), Convert.ToInt32(findiitems(0)))
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(1).Text = findiitems(2)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(2).Text = findiitems(4)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(3).Text = findiitems(5)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(4).Text = findiitems(6)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Add(5).Text = findiitems(3)
                            ListView5.Items.Item(ListView5.Items.Count - 1).Name = findiitems(9)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(3).Tag = findiitems(7)
                            ListView5.Items.Item(ListView5.Items.Count - 1).SubItems.Item(0).Tag = findiitems(10)
                            ListView5.Items(ListView5.Items.Count - 1).IndentCount = 1
ls3:
                        End If
                    Next
                    SystemComponentsToolStripMenuItem.Checked = True
                    MicrosoftSoftwareToolStripMenuItem1.Checked = False
            End Select
            ListView5.EndUpdate()
            ListView5.ResumeLayout()
            ' Shows the total number of stored records next to the number that passed the filter
            ' and the view mode.
            ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
            ' Saves the mode to the Uninstall section of the configuration INI, so the same view
            ' can be restored later.
            writeINI(AppPath() & ConfPatch, "Uninstall", "ShowItems", views.ToString, False)
            Label31.Text = ""
            ' The list was rebuilt, so any previously selected uninstall entry no longer applies
            ' and its label and names are cleared.
            CurentUninstallS = ""
            CurentUninstallNameS = ""
            ' SetWinStyle(4, True) is called only when at least one entry is listed.
            If ListView5.Items.Count > 0 Then SetWinStyle(4, True)
            UninstalllCheckSel()
        End If
    End Function
    Private Sub ComboBox10_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.DropDownClosed
        ToolStrip1.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 from AutoScanErrInitCheck, which holds every found error. Index 0 shows
    ''' all entries. Index n shows only entries whose category (SubItems(4), also used as image
    ''' index) is n + 1, so index 2 shows category 3. Nothing is rebuilt if the store is Nothing or
    ''' CydetraProgLoadComplete is not 7.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        Dim i As Integer
        Dim ScanAutoResInfo(5) As String
        ' The flag stays 1 while this handler runs and is reset at the end even when no rebuild
        ' happens. ListNotChangeIfLoad is 0 only during an actual rebuild.
        AutoScanErrListLoadCoplete = 1
        If AutoScanErrInitCheck IsNot Nothing Then
            If CydetraProgLoadComplete = 7 Then
                ' The clear runs before BeginUpdate, so emptying the list may repaint once before
                ' the batched additions.
                ListView1.Items.Clear()
                ListView1.SuspendLayout()
                ListView1.BeginUpdate()
                ListNotChangeIfLoad = 0
                If ComboBox10.SelectedIndex = 0 Then


                    For i = 0 To AutoScanErrInitCheck.Items.Count - 1
                        ScanAutoResInfo(0) = AutoScanErrInitCheck.Items(i).SubItems(4).Text
                        ScanAutoResInfo(1) = AutoScanErrInitCheck.Items(i).Text
                        ScanAutoResInfo(2) = AutoScanErrInitCheck.Items(i).SubItems(1).Text
                        ScanAutoResInfo(3) = AutoScanErrInitCheck.Items(i).SubItems(2).Text
                        ScanAutoResInfo(4) = AutoScanErrInitCheck.Items(i).SubItems(3).Text
                        ScanAutoResInfo(5) = AutoScanErrInitCheck.Items(i).Tag.ToString
                        ' The category text from the store's SubItems(4) becomes the image index
                        ' and is not copied as a column. Each ListView1 row has the item text plus
                        ' three subitems.
                        ListView1.Items.Add((ScanAutoResInfo(1)), Convert.ToInt32(ScanAutoResInfo(0)))
                        ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(1).Text = ScanAutoResInfo(2)
                        ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(2).Text = ScanAutoResInfo(3)
                        ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(2).Text = ScanAutoResInfo(4)
                        ListView1.Items.Item(ListView1.Items.Count - 1).Tag = ScanAutoResInfo(5)
                        ' Checkmarks are copied from the store into the rebuilt rows. This handler
                        ' does not write changes made in ListView1 back to the store.
                        ListView1.Items.Item(ListView1.Items.Count - 1).Checked = AutoScanErrInitCheck.Items(i).Checked
                        ListView1.Items.Item(ListView1.Items.Count - 1).Name = AutoScanErrInitCheck.Items(i).Name
                        ListView1.Items(ListView1.Items.Count - 1).IndentCount = 1
                    Next
                Else
                    For i = 0 To AutoScanErrInitCheck.Items.Count - 1
                        ScanAutoResInfo(0) = AutoScanErrInitCheck.Items(i).SubItems(4).Text
                        ScanAutoResInfo(1) = AutoScanErrInitCheck.Items(i).Text
                        ScanAutoResInfo(2) = AutoScanErrInitCheck.Items(i).SubItems(1).Text
                        ScanAutoResInfo(3) = AutoScanErrInitCheck.Items(i).SubItems(2).Text
                        ScanAutoResInfo(4) = AutoScanErrInitCheck.Items(i).SubItems(3).Text
                        ScanAutoResInfo(5) = AutoScanErrInitCheck.Items(i).Tag.ToString
                        ' The comparison is textual. With index 3 the target is "4", so a category
                        ' stored as "4" matches.
                        If LCase((ComboBox10.SelectedIndex + 1)) = LCase(ScanAutoResInfo(0)) Then
                            ListView1.Items.Add(ScanAutoResInfo(1), Convert.ToInt32(ScanAutoResInfo(0)))
                            ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(1).Text = ScanAutoResInfo(2)
                            ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(2).Text = ScanAutoResInfo(3)
                            ListView1.Items.Item(ListView1.Items.Count - 1).SubItems.Add(2).Text = ScanAutoResInfo(4)
                            ListView1.Items.Item(ListView1.Items.Count - 1).Tag = ScanAutoResInfo(5)
                            ListView1.Items.Item(ListView1.Items.Count - 1).Checked = AutoScanErrInitCheck.Items(i).Checked
                            ListView1.Items.Item(ListView1.Items.Count - 1).Name = AutoScanErrInitCheck.Items(i).Name
                            ListView1.Items(ListView1.Items.Count - 1).IndentCount = 1
                        End If
                    Next
                End If
                ListView1.EndUpdate()
                ListView1.ResumeLayout()
                ListNotChangeIfLoad = 1
            End If
        End If
        ' Cleared on every path, so the rebuild flag never stays set after the handler returns.
        AutoScanErrListLoadCoplete = 0
    End Sub

End Class
