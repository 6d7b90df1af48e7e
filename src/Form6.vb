''' <summary>
''' Runs a one-click scan-and-clean workflow over three result lists held by Form1: ListView1, whose
''' checked items feed the automatic backup and DeleteErrors; ListView9, whose item Tags hold sizes
''' for ClearDiskJ; and ListView7, which feeds the optional history backup and DeleteHistorySearch.
''' Button41 runs Form1.StartFullOneClik, checks every found item and fills in the count links.
''' Deletion is started by Button15, by each list's own action link, or by the Timer2 countdown,
''' which deletes everything once TimeToDel reaches zero and can then rescan. The shared flags
''' NowIsScanProcess, CurAutoOperation, NoFoundAll and Timer2.Enabled decide which clicks are
''' accepted at each point. Timer3 animates dots after the status text stored in templbl while work
''' runs.
''' </summary>
Public Class Form6

    ''' <summary>
    ''' True while Button41's full scan or Timer2's rescan is running; the link handlers and
    ''' Button15 read it to refuse a second operation. Button41 clears it at the end only when the
    ''' Timer2 countdown is not running.
    ''' </summary>
    Dim NowIsScanProcess As Boolean = False

    ''' <summary>
    ''' WM_NCLBUTTONDOWN and HTCAPTION; the MouseDown handlers pass these same values as the
    ''' literals &amp;HA1 and &amp;H2.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' Used together with ReleaseCapture to start a window drag from the form's own panel and
    ''' labels, as though its title bar had been grabbed.
    ''' </summary>
    Private Declare Function SendMessage Lib "User32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Object) As Integer
    Private Declare Sub ReleaseCapture Lib "User32" ()

    ''' <summary>
    ''' Deletes the checked results. It is refused when nothing was found (NoFoundAll nonzero), when
    ''' ProgressBar3 is not back at 0 (a finished delete leaves it at its maximum), or while a scan
    ''' or rescan is marked (CurAutoOperation 0 or 2).
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        On Error Resume Next
        Button15.Focus()
        If NoFoundAll <> 0 Then Exit Sub
        If ProgressBar3.Value <> 0 Then Exit Sub
        If CurAutoOperation = 2 Or CurAutoOperation = 0 Then Exit Sub
        ' With no scan flagged, the delete runs straight away and the countdown state is left
        ' alone.
        If NowIsScanProcess = False Then OneClickAutoDelete() : Exit Sub
        ' With a scan flagged, the press is only accepted during the Timer2 countdown. The
        ' countdown is stopped first so that Timer2_Tick cannot start a second delete later.
        If Timer2.Enabled = False Then Exit Sub
        Timer2.Enabled = False
        Button10.Visible = False
        Label3.Visible = False
        Label2.Text = LanguageBD(241)
        NowIsScanProcess = False
        OneClickAutoDelete()
        ' State 3 marks the automatic sequence as done. The action links only refuse while the
        ' state is 1, so they work again from here, and their hover underline is restored.
        CurAutoOperation = 3
        LinkLabel43.LinkBehavior = LinkBehavior.HoverUnderline
        LinkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
        LinkLabel1.LinkBehavior = LinkBehavior.HoverUnderline
    End Sub

    ''' <summary>
    ''' Closing the window, including through Button1, also stops the one-click scan on Form1.
    ''' </summary>
    Private Sub Form6_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Form1.StopOneClickAutoScan()
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Both large buttons copy the look of Form1.ScanButton, so they follow whatever style that
        ' button has when this form loads.
        Button41.BackgroundImage = Form1.ScanButton.BackgroundImage
        Button41.ForeColor = Form1.ScanButton.ForeColor
        Button41.FlatAppearance.BorderSize = Form1.ScanButton.FlatAppearance.BorderSize
        Button41.FlatAppearance.BorderColor = Form1.ScanButton.FlatAppearance.BorderColor
        
        Button15.BackgroundImage = Form1.ScanButton.BackgroundImage
        Button15.ForeColor = Form1.ScanButton.ForeColor
        ' The 8-pixel top padding moves Button15's caption down inside its background image.
        Button15.Padding = New Padding(0, 8, 0, 0)
        Button15.FlatAppearance.BorderSize = Form1.ScanButton.FlatAppearance.BorderSize
        Button15.FlatAppearance.BorderColor = Form1.ScanButton.FlatAppearance.BorderColor
        Dim o2 As Integer

        ' Panel5 is inset 2 pixels on every side. Form6_Paint draws its frame inside this margin.
        Panel5.Top = 2
        Panel5.Left = 2
        Panel5.Width = Me.Width - 4
        Panel5.Height = Me.Height - 4
        Panel2.Width = Panel5.Width
        Panel2.Left = Panel5.Left


        ' Setting the flag to 0 makes the next delete build a new timestamped backup path. Deletes
        ' after that, for as long as this form is loaded, reuse PathForOneBackF.
        saveBackUpinOneF = 0
        PathForOneBackF = ""
        Me.Text = LanguageBD(220)
        Label2.Text = LanguageBD(228)
        AutoScanStopUser = 0

        ' Any control whose Tag is non-empty gets the LanguageBD text at index Val(Tag). If that
        ' text is blank, the designer text is kept. A non-numeric Tag gives Val 0, so index 0 is
        ' used.
        For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
            If ctrl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctrl.Tag))) <> "" Then
                    ctrl.Text = LanguageBD(Val(ctrl.Tag))
                End If
            End If
        Next

        ' When OStype is 5, the three small progress bars are made 10 pixels high and moved up by
        ' 1 pixel.
        If OStype = 5 Then
            ProgressBar1.Height = 10
            ProgressBar2.Height = 10
            ProgressBar7.Height = 10
            ProgressBar1.Top = ProgressBar1.Top - 1
            ProgressBar2.Top = ProgressBar2.Top - 1
            ProgressBar7.Top = ProgressBar7.Top - 1
        End If


        ' Timer2_Tick starts a rescan only when this reads 1 after its delete has run.
        NeedRescanReg = 0

        ' The count links start out as the caption plus ": ". Each LinkArea covers only the
        ' caption, so a count appended later is plain text. For example, an 8-character caption
        ' links characters 0 to 7, and ": 12 ..." is not clickable.
        LinkLabel31.Text = LanguageBD(202) & ": "
        LinkLabel33.Text = LanguageBD(204) & ": "
        LinkLabel32.Text = LanguageBD(203) & ": "
        Dim xz As LinkArea

        xz.Length = Len(LanguageBD(202))
        xz.Start = 0
        LinkLabel31.LinkArea = xz
        xz.Length = Len(LanguageBD(204))
        xz.Start = 0
        LinkLabel33.LinkArea = xz
        xz.Length = Len(LanguageBD(203))
        xz.Start = 0
        LinkLabel32.LinkArea = xz

        ' The three action links share one LinkArea, sized to the length of LanguageBD(195). They
        ' are then right-aligned 31 pixels in from the form's right edge.
        xz.Length = Len(LanguageBD(195))
        xz.Start = 0
        LinkLabel43.LinkArea = xz
        LinkLabel1.LinkArea = xz
        LinkLabel2.LinkArea = xz
        LinkLabel43.Left = Me.Width - LinkLabel43.Width - 31
        LinkLabel1.Left = Me.Width - LinkLabel1.Width - 31
        LinkLabel2.Left = Me.Width - LinkLabel2.Width - 31

        Button10.Visible = True
        Button15.Visible = False
        ComboBox9.Items.Clear()
        ComboBox9.Items.Add(LanguageBD(222))
        ComboBox9.Items.Add(LanguageBD(223))
        ComboBox9.Items.Add(LanguageBD(224))
        ' The saved SearchType is used only when it is 1 or 2. A value of 0, a missing value, a
        ' non-numeric value or one such as 5 all select index 0. Setting SelectedIndex raises
        ' ComboBox9_SelectedIndexChanged, which updates Label65.
        o2 = Val(sGetINI(AppPath() & ConfPatch, "OneClick", "SearchType", "0"))
        If o2 > 0 And o2 < 3 Then
            ComboBox9.SelectedIndex = o2

        Else : ComboBox9.SelectedIndex = 0
        End If
        ' Centring uses integer division. On a 400-pixel form a 150-pixel button gets Left = 200 -
        ' 75 = 125.
        Button15.Left = Me.Width \ 2 - Button15.Width \ 2
        Button10.Left = Me.Width \ 2 - Button10.Width \ 2
        LinkLabel39.Left = Me.Width \ 2 - LinkLabel39.Width \ 2
        ComboBox9.Left = Me.Width \ 2 - ComboBox9.Width \ 2
        Button41.Left = Me.Width \ 2 - Button41.Width \ 2
        ' The form is shown and repainted at once rather than when Load returns.
        Me.Visible = True
        Me.Update()
    End Sub

    ''' <summary>
    ''' Re-applies the localized texts from Form6_Load so a language change can reach an open form.
    ''' It also resets the count links to caption-only text, which drops any counts they showed, and
    ''' sets AutoScanStopUser back to 0.
    ''' </summary>
    Sub SetLanguage()
        On Error Resume Next
        Me.Text = LanguageBD(220)
        Label2.Text = LanguageBD(228)
        AutoScanStopUser = 0

        For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
            If ctrl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctrl.Tag))) <> "" Then
                    ctrl.Text = LanguageBD(Val(ctrl.Tag))
                End If
            End If
        Next
        LinkLabel31.Text = LanguageBD(202) & ": "
        LinkLabel33.Text = LanguageBD(204) & ": "
        LinkLabel32.Text = LanguageBD(203) & ": "
        Dim xz As LinkArea

        xz.Length = Len(LanguageBD(202))
        xz.Start = 0
        LinkLabel31.LinkArea = xz
        xz.Length = Len(LanguageBD(204))
        xz.Start = 0
        LinkLabel33.LinkArea = xz
        xz.Length = Len(LanguageBD(203))
        xz.Start = 0
        LinkLabel32.LinkArea = xz
        xz.Length = Len(LanguageBD(195))
        xz.Start = 0
        LinkLabel43.LinkArea = xz
        LinkLabel1.LinkArea = xz
        LinkLabel2.LinkArea = xz
        LinkLabel43.Left = Me.Width - LinkLabel43.Width - 31
        LinkLabel1.Left = Me.Width - LinkLabel1.Width - 31
        LinkLabel2.Left = Me.Width - LinkLabel2.Width - 31
    End Sub

    ''' <summary>
    ''' Opens the Form8 details dialog on tab 0. It is refused when ListView1 is empty, while a
    ''' scan, rescan or countdown runs, or while ProgressBar7 shows a registry delete in progress.
    ''' </summary>
    Private Sub LinkLabel31_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel31.LinkClicked

        If Form1.ListView1.Items.Count <= 0 Then Exit Sub
        If NowIsScanProcess Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If ProgressBar7.Visible = True Then Exit Sub
        Me.Focus()
        ' Both Form1 status labels are refreshed before the dialog opens. ListView9's size total
        ' is summed from the item Tags; for example, Tags "1024" and "2048" give 3072 for GetSize,
        ' and a non-numeric Tag adds 0.
        Form1.ToolStripLabel1.Text = LanguageBD(161) & " " & CStr(Form1.ListView1.Items.Count) & " | " & LanguageBD(162) & " " & CStr(Form1.ListView1.CheckedItems.Count)
        Dim j1 As Integer
        DiskClrAllSelSize = 0
        For j1 = 0 To Form1.ListView9.Items.Count - 1
            DiskClrAllSelSize = DiskClrAllSelSize + Val(Form1.ListView9.Items(j1).Tag)
        Next
        Form1.ToolStripLabel2.Text = LanguageBD(164) & " " & CStr(Form1.ListView9.Items.Count) & " | " & GetSize(DiskClrAllSelSize)
        Form1.ListView1.Visible = True
        Form1.Panel1.Visible = False
        Form1.TabControl1.SelectedIndex = 0
        ListNotChangeIfLoad = 0
        ' ShowDialog blocks until Form8 closes. Disposing it means the next use of the Form8
        ' default instance gets a new form.
        Form8.ShowDialog(Me)
        Form8.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors Form1.ProgressBar2 onto ProgressBar7. Maximum is copied first, because setting a
    ''' Value above the current Maximum throws.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ProgressBar7.Maximum = Form1.ProgressBar2.Maximum
        ProgressBar7.Value = Form1.ProgressBar2.Value
    End Sub

    ''' <summary>
    ''' Focus is passed on to Label4, so the button never keeps the keyboard focus.
    ''' </summary>
    Private Sub Button15_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.GotFocus
        Label4.Focus()
    End Sub

    Private Sub Button15_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button15.MouseDown
        Button15.BackgroundImage = BtnNormal
    End Sub

    ''' <summary>
    ''' The hover image only appears when a click would be accepted: something was found,
    ''' ProgressBar3 is at 0, and either no scan is flagged or the countdown state (1) is active.
    ''' </summary>
    Private Sub Button15_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.MouseHover
        If ProgressBar3.Value <> 0 Then Exit Sub
        If NoFoundAll <> 0 Then Exit Sub
        If NowIsScanProcess = False Then Button15.BackgroundImage = BtnMove : Exit Sub
        If CurAutoOperation <> 1 Then Exit Sub
        Button15.BackgroundImage = BtnMove
    End Sub

    Private Sub Button15_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.MouseLeave
        Button15.BackgroundImage = BtnNormal
    End Sub

    ''' <summary>
    ''' The hover image is only set when no mouse button is held. This keeps the pressed image from
    ''' MouseDown while the button is being pressed.
    ''' </summary>
    Private Sub Button15_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button15.MouseMove
        If ProgressBar3.Value <> 0 Then Exit Sub
        If NoFoundAll <> 0 Then Exit Sub
        If NowIsScanProcess = False Then
            If MouseButtons = Windows.Forms.MouseButtons.None Then Button15.BackgroundImage = BtnMove
            Exit Sub
        End If
        If CurAutoOperation <> 1 Then Exit Sub
        If MouseButtons = Windows.Forms.MouseButtons.None Then Button15.BackgroundImage = BtnMove
    End Sub


    ''' <summary>
    ''' Opens Form8 on tab 1. It needs ListView9 items and is refused while ProgressBar1 shows a
    ''' disk clean started by LinkLabel2.
    ''' </summary>
    Private Sub LinkLabel32_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel32.LinkClicked
        If Form1.ListView9.Items.Count <= 0 Then Exit Sub
        If NowIsScanProcess Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If ProgressBar1.Visible = True Then Exit Sub
        Me.Focus()
        Dim j1 As Integer
        DiskClrAllSelSize = 0
        For j1 = 0 To Form1.ListView9.Items.Count - 1
            DiskClrAllSelSize = DiskClrAllSelSize + Val(Form1.ListView9.Items(j1).Tag)
        Next
        Form1.ToolStripLabel2.Text = LanguageBD(164) & " " & CStr(Form1.ListView9.Items.Count) & " | " & GetSize(DiskClrAllSelSize)
        Form1.ToolStripLabel1.Text = LanguageBD(161) & " " & CStr(Form1.ListView1.Items.Count) & " | " & LanguageBD(162) & " " & CStr(Form1.ListView1.CheckedItems.Count)
        Form1.ListView1.Visible = True
        Form1.Panel1.Visible = False
        Form1.TabControl1.SelectedIndex = 1
        ListNotChangeIfLoad = 0

        Form8.ShowDialog(Me)
        Form8.Dispose()
    End Sub

    ''' <summary>
    ''' Opens Form8 on tab 2. It needs ListView7 items and is refused while ProgressBar2 shows a
    ''' history delete started by LinkLabel1.
    ''' </summary>
    Private Sub LinkLabel33_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel33.LinkClicked
        If Form1.ListView7.Items.Count <= 0 Then Exit Sub
        If NowIsScanProcess Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If ProgressBar2.Visible = True Then Exit Sub
        Me.Focus()
        Form1.ToolStripLabel1.Text = LanguageBD(161) & " " & CStr(Form1.ListView1.Items.Count) & " | " & LanguageBD(162) & " " & CStr(Form1.ListView1.CheckedItems.Count)
        Dim j1 As Integer
        DiskClrAllSelSize = 0
        For j1 = 0 To Form1.ListView9.Items.Count - 1
            DiskClrAllSelSize = DiskClrAllSelSize + Val(Form1.ListView9.Items(j1).Tag)
        Next
        Form1.ToolStripLabel2.Text = LanguageBD(164) & " " & CStr(Form1.ListView9.Items.Count) & " | " & GetSize(DiskClrAllSelSize)
        Form1.ListView1.Visible = True
        Form1.Panel1.Visible = False
        Form1.TabControl1.SelectedIndex = 2
        ListNotChangeIfLoad = 0
        Form8.ShowDialog(Me)
        Form8.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes everything checked in the three lists in a fixed order: registry backup then
    ''' DeleteErrors, disk clean, then the optional history backup then DeleteHistorySearch. A
    ''' delete is skipped when its backup leaves a nonzero Err.Number, and Err.Description is shown
    ''' instead.
    ''' </summary>
    Sub OneClickAutoDelete()
        ' It stops only when all three checked counts are zero. With 0 registry items and 3 disk
        ' items checked, it carries on.
        If Form1.ListView1.CheckedItems.Count <= 0 And Form1.ListView7.CheckedItems.Count <= 0 And Form1.ListView9.CheckedItems.Count <= 0 Then
            Timer3.Enabled = False
            Label2.Text = LanguageBD(241)
            Exit Sub
        End If
        Button10.Visible = False
        Label3.Visible = False

        ' ProgressBar3 is reset to 0 here and set to its maximum at the end. Button15 reads this
        ' to accept one delete at a time.
        ProgressBar3.Visible = True
        ProgressBar3.Refresh()
        ProgressBar3.Style = ProgressBarStyle.Marquee
        ProgressBar3.Minimum = 0
        ProgressBar3.Maximum = 100
        ProgressBar3.Value = 0
        ' Each step sets templbl for the Timer3 dot animation and also writes Label2 directly, so
        ' the new text shows before the first tick.
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = SelectRegErrorCount * 2

        ' The backup file name ends in a timestamp. The hour format "H" has no leading zero, so
        ' 9:05:07 gives "90507" and 14:05:07 gives "140507".
        If saveBackUpinOneF = 0 Then
            saveBackUpinOneF = 7
            vBackUPpath = AppPath() & "Backup\Cydetra Registry Cleaner [ID " & Format(Now, "ddMMyyyy") & Format(Now, "Hmmss") & "].Backup"
            PathForOneBackF = vBackUPpath
        Else : vBackUPpath = PathForOneBackF
        End If

        templbl = LanguageBD(244)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(244)

        ' Err is cleared so that only an error left by this backup call is read. When ListView1
        ' has no items, no backup is made, the code stays 0 and DeleteErrors still runs.
        Err.Clear()
        If Form1.ListView1.Items.Count > 0 Then
            Form1.CreateBackupAutomatic()
        End If
        Dim RegBackupErr As Integer = Err.Number

        NeedRescanReg = 0
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        If RegBackupErr = 0 Then Form1.DeleteErrors() Else MsgBox(Err.Description, MsgBoxStyle.Critical)

        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        ' The disk clean runs without any backup. Form1's ProgressBar6 is then filled and hidden.
        Form1.ClearDiskJ()
        Form1.ProgressBar6.Value = Form1.ProgressBar6.Maximum
        Form1.ProgressBar6.PerformStep()
        Form1.ProgressBar6.Visible = False
        ' History is only processed when ListView7 has checked items. Its backup target is the
        ' Backup folder itself, not the registry backup file.
        If Form1.ListView7.CheckedItems.Count > 0 Then
            vBackUPpath = AppPath() & "Backup"
            Dim HistBackupErr As Integer = 0
            ' A history backup is made only when SettingAPP(23) is "1". Otherwise the error code
            ' stays 0 and the delete goes ahead.
            If SettingAPP(23) = "1" Then
                templbl = LanguageBD(244)
                Timer3.Enabled = True
                Label2.Text = LanguageBD(244)
                Err.Clear()
                Form1.CreateBackupHistoryV()
                HistBackupErr = Err.Number
            End If
            templbl = LanguageBD(243)
            Timer3.Enabled = True
            Label2.Text = LanguageBD(243)
            If HistBackupErr = 0 Then Form1.DeleteHistorySearch() Else MsgBox(Err.Description, MsgBoxStyle.Critical)

            Form1.ProgressBar5.Value = Form1.ProgressBar5.Maximum
            Form1.ProgressBar5.PerformStep()
            Form1.ProgressBar5.Visible = False
        End If
        ' Timer3 is stopped before the final text is written; otherwise its next tick would
        ' replace that text with templbl and dots.
        Timer3.Enabled = False
        Label2.Text = LanguageBD(242)
        ' Leaving ProgressBar3 at its maximum makes Button15 and its hover image ignore later
        ' presses until a delete resets the bar to 0.
        ProgressBar3.Value = ProgressBar3.Maximum
        ProgressBar3.Style = ProgressBarStyle.Blocks

    End Sub

    ''' <summary>
    ''' Counts down TimeToDel once per tick and marks CurAutoOperation as 1. For example, starting
    ''' at 3, the first two ticks show 2 and 1, and the third reaches 0 and deletes. A start value
    ''' of 0 deletes on the first tick. After the delete, a rescan may follow.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim i6 As Integer
        Dim OK As Integer = 0
        ' Timer3 is stopped on every tick so the countdown text is not replaced by the dot
        ' animation.
        Timer3.Enabled = False
        CurAutoOperation = 1
        TimeToDel = TimeToDel - 1
        Label2.Text = LanguageBD(189)
        ' Label3 holds the number and is placed right after Label2's text, overlapping it by 5
        ' pixels.
        Label3.Left = Label2.Left + Label2.Width - 5
        Label3.Text = CStr(TimeToDel)

        If TimeToDel > 0 Then Exit Sub

        Timer2.Enabled = False
        Button10.Visible = False
        Label3.Visible = False
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)

        ' Every item in all three lists is checked, so the automatic delete covers all results
        ' rather than a partial selection the user made.
        For i6 = 0 To Form1.ListView1.Items.Count - 1
            Form1.ListView1.Items(i6).Checked = True
        Next
        For i6 = 0 To Form1.ListView9.Items.Count - 1
            Form1.ListView9.Items(i6).Checked = True
        Next
        For i6 = 0 To Form1.ListView7.Items.Count - 1
            Form1.ListView7.Items(i6).Checked = True
        Next
        Form1.SellAllVirtualListReg()
        OneClickAutoDelete()

        ' During a rescan the state is 2, which Button10 treats as a scan to stop. NumRescan
        ' limits how many rescans can happen; once it is 0, NeedRescanReg is ignored.
        If NeedRescanReg = 1 Then
            CurAutoOperation = 2
            If NumRescan > 0 Then
                NumRescan = NumRescan - 1
                ' The links lose their underline while the rescan runs. Their click handlers are
                ' blocked by NowIsScanProcess.
                LinkLabel31.LinkBehavior = LinkBehavior.NeverUnderline
                LinkLabel32.LinkBehavior = LinkBehavior.NeverUnderline
                LinkLabel33.LinkBehavior = LinkBehavior.NeverUnderline
                LinkLabel43.LinkBehavior = LinkBehavior.NeverUnderline
                LinkLabel2.LinkBehavior = LinkBehavior.NeverUnderline
                LinkLabel1.LinkBehavior = LinkBehavior.NeverUnderline
                AutoScanOk = 0
                NowIsScanProcess = True
                ProgressBar7.Visible = True
                Button10.Visible = False
                Label3.Visible = False
                LinkLabel31.Text = LanguageBD(202) & ": "
                Timer3.Enabled = True
                Form1.OneClickAutoRescanReg()
                Timer3.Enabled = False
                AutoScanOk = 1
                ProgressBar7.Visible = False
                ProgressBar1.Visible = False
                ProgressBar2.Visible = False
                ' Only the registry list is scanned again, so only its items are rechecked and
                ' only its count link is updated.
                For i6 = 0 To Form1.ListView1.Items.Count - 1
                    Form1.ListView1.Items(i6).Checked = True
                Next
                If ProgressBar7.Visible = False Then LinkLabel31.Text = LanguageBD(202) & ": " & CStr(Form1.ListView1.CheckedItems.Count) & " " & LanguageBD(196)
                NowIsScanProcess = False
                LinkLabel31.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel32.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel33.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel43.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel1.LinkBehavior = LinkBehavior.HoverUnderline
            End If
        End If
        CurAutoOperation = 3
    End Sub

    ''' <summary>
    ''' Deletes only the checked ListView1 entries, after a backup. It uses the same backup path
    ''' logic as OneClickAutoDelete, so every registry backup made while this form is loaded goes to
    ''' one path.
    ''' </summary>
    Private Sub LinkLabel43_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel43.LinkClicked
        If NowIsScanProcess Then Exit Sub
        If Form1.ListView1.CheckedItems.Count <= 0 Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If CurAutoOperation = 1 Then Exit Sub
        If Form1.ListView1.CheckedItems.Count <= 0 Then Exit Sub
        LinkLabel31.Text = LanguageBD(202) & ": "
        ProgressBar7.Visible = True
        ProgressBar7.Refresh()
        ProgressBar7.Style = ProgressBarStyle.Marquee
        ProgressBar7.Minimum = 0
        ProgressBar7.Maximum = 100
        ProgressBar7.Value = 0
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)

        ProgressBar1.Maximum = SelectRegErrorCount * 2
        If saveBackUpinOneF = 0 Then
            saveBackUpinOneF = 7
            vBackUPpath = AppPath() & "Backup\Cydetra Registry Cleaner [ID " & Format(Now, "ddMMyyyy") & Format(Now, "Hmmss") & "].Backup"
            PathForOneBackF = vBackUPpath
        Else : vBackUPpath = PathForOneBackF
        End If

        templbl = LanguageBD(244)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(244)
        Err.Clear()
        Form1.CreateBackupAutomatic()
        Dim RegBackupErr As Integer = Err.Number
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        ' DeleteErrors runs only when the backup left no error code. Otherwise the error text is
        ' shown and nothing is deleted.
        If RegBackupErr = 0 Then Form1.DeleteErrors() Else MsgBox(Err.Description, MsgBoxStyle.Critical)
        ' The animation is stopped before the final text so a late tick cannot overwrite it.
        Timer3.Enabled = False
        Label2.Text = LanguageBD(242)
        ProgressBar7.Value = ProgressBar7.Maximum
        ProgressBar7.Style = ProgressBarStyle.Blocks
        ProgressBar7.Visible = False

    End Sub

    ''' <summary>
    ''' Runs ClearDiskJ for the checked ListView9 items without a backup. ProgressBar1 spins while
    ''' it runs and is hidden afterwards.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If NowIsScanProcess Then Exit Sub
        If Form1.ListView9.CheckedItems.Count <= 0 Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If CurAutoOperation = 1 Then Exit Sub
        If Form1.ListView9.CheckedItems.Count <= 0 Then Exit Sub
        LinkLabel32.Text = LanguageBD(203) & ": "
        ProgressBar1.Visible = True
        ProgressBar1.Refresh()
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        Form1.ClearDiskJ()
        Timer3.Enabled = False
        Label2.Text = LanguageBD(242)
        Form1.ProgressBar6.Value = Form1.ProgressBar6.Maximum
        Form1.ProgressBar6.PerformStep()
        Form1.ProgressBar6.Visible = False
        ProgressBar1.Value = ProgressBar1.Maximum
        ProgressBar1.Style = ProgressBarStyle.Blocks
        ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Deletes the checked ListView7 entries. A backup is made first if SettingAPP(23) is "1", and
    ''' a nonzero error from that backup cancels the delete.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If NowIsScanProcess Then Exit Sub
        If Form1.ListView7.CheckedItems.Count <= 0 Then Exit Sub
        If Timer2.Enabled Then Exit Sub
        If CurAutoOperation = 1 Then Exit Sub
        If Form1.ListView7.CheckedItems.Count <= 0 Then Exit Sub
        LinkLabel33.Text = LanguageBD(204) & ": "
        ProgressBar2.Visible = True
        ProgressBar2.Refresh()
        ProgressBar2.Style = ProgressBarStyle.Marquee
        ProgressBar2.Minimum = 0
        ProgressBar2.Maximum = 100
        ProgressBar2.Value = 0

        vBackUPpath = AppPath() & "Backup"
        Dim HistBackupErr As Integer = 0
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        If SettingAPP(23) = "1" Then
            templbl = LanguageBD(244)
            Timer3.Enabled = True
            Label2.Text = LanguageBD(244)
            ' DoEvents lets the message queue run so the new Label2 text can paint before the long
            ' backup call starts on this thread.
            Application.DoEvents()
            Err.Clear()
            Form1.CreateBackupHistoryV()
            HistBackupErr = Err.Number
        End If
        templbl = LanguageBD(243)
        Timer3.Enabled = True
        Label2.Text = LanguageBD(243)
        Application.DoEvents()
        If HistBackupErr = 0 Then Form1.DeleteHistorySearch() Else MsgBox(Err.Description, MsgBoxStyle.Critical)

        Form1.ProgressBar5.Value = Form1.ProgressBar5.Maximum
        Form1.ProgressBar5.PerformStep()
        Form1.ProgressBar5.Visible = False

        Timer3.Enabled = False
        Label2.Text = LanguageBD(242)
        ProgressBar2.Value = ProgressBar2.Maximum
        ProgressBar2.Style = ProgressBarStyle.Blocks
        ProgressBar2.Visible = False

    End Sub

    ''' <summary>
    ''' Dot position for Timer3, cycling from 0 to 3. It is never reset between operations, so the
    ''' animation continues from where it stopped.
    ''' </summary>
    Private CurDot As Integer


    ''' <summary>
    ''' Shows templbl followed by 0, 1, 2 or 3 dots in turn. When the counter reaches 4 it wraps to
    ''' 0 before the text is chosen.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If CurDot >= 4 Then CurDot = 0
        Select Case CurDot
            Case 0 : Label2.Text = templbl
            Case 1 : Label2.Text = templbl & "."
            Case 2 : Label2.Text = templbl & ".."
            Case 3 : Label2.Text = templbl & "..."
        End Select
        CurDot = CurDot + 1
    End Sub

    ''' <summary>
    ''' Draws a 6-pixel dark line along Panel5's bounds. The line is centred on those bounds, so the
    ''' part in the 2-pixel margin set in Form6_Load frames the form, and the inner part falls under
    ''' the panel.
    ''' </summary>
    Private Sub Form6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim pen2 As New Pen(Color.FromArgb(64, 64, 64), 6)
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Panel AndAlso CType(ctrl, Panel).Name = "Panel5" Then
                g.DrawRectangle(pen2, New Rectangle(ctrl.Location, ctrl.Size))
            End If
        Next
        pen2.Dispose()
    End Sub

    ''' <summary>
    ''' Releasing mouse capture and sending the caption-click message lets the user drag the window
    ''' by this panel.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        Dim resultx As Boolean = True
        ReleaseCapture()
        Dim Ret As Integer
        Ret = SendMessage(Me.Handle, &HA1, &H2, 0&)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Label2 also drags the window, because it sits over the area the user would grab.
    ''' </summary>
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        Dim resultx As Boolean = True
        ReleaseCapture()
        Dim Ret As Integer
        Ret = SendMessage(Me.Handle, &HA1, &H2, 0&)
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseDown
        Dim resultx As Boolean = True
        ReleaseCapture()
        Dim Ret As Integer
        Ret = SendMessage(Me.Handle, &HA1, &H2, 0&)
    End Sub

    ''' <summary>
    ''' Me.Close raises Form6_FormClosing, which stops the one-click scan.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the full one-click scan. It stops with a message unless jb7(0) and jb7(1) equal the
    ''' fixed strings checked below. It then runs Form1.StartFullOneClik, checks every result, fills
    ''' in the three count links and sets NoFoundAll.
    ''' </summary>
    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        On Error Resume Next


        Button41.Focus()
        If jb7(0) <> "147" Then
            MessageBox.Show(LanguageBD(262) & "!", "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If jb7(1) <> "171" Then
            MessageBox.Show(LanguageBD(262) & "!", "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim j2, i6 As Integer
        Dim B As Integer = 0
        ' No scan starts while the form is hidden.
        If Me.Visible = False Then Exit Sub
        Panel2.Visible = False
        Me.Focus()
        LinkLabel31.LinkBehavior = LinkBehavior.NeverUnderline
        LinkLabel32.LinkBehavior = LinkBehavior.NeverUnderline
        LinkLabel33.LinkBehavior = LinkBehavior.NeverUnderline
        LinkLabel43.LinkBehavior = LinkBehavior.NeverUnderline
        LinkLabel2.LinkBehavior = LinkBehavior.NeverUnderline
        LinkLabel1.LinkBehavior = LinkBehavior.NeverUnderline

        AutoScanOk = 0
        NowIsScanProcess = True
        DiskClrAllSelSize = 0
        ListNotChangeIfLoad = 0
        ' StartFullOneClik runs synchronously, and the dot animation is on only while it runs.
        Timer3.Enabled = True
        Form1.StartFullOneClik()
        Timer3.Enabled = False
        AutoScanOk = 1

        ProgressBar7.Visible = False
        ProgressBar1.Visible = False
        ProgressBar2.Visible = False
        For i6 = 0 To Form1.ListView1.Items.Count - 1
            Form1.ListView1.Items(i6).Checked = True
        Next
        For i6 = 0 To Form1.ListView9.Items.Count - 1
            Form1.ListView9.Items(i6).Checked = True
        Next
        For i6 = 0 To Form1.ListView7.Items.Count - 1
            Form1.ListView7.Items(i6).Checked = True
        Next
        Form1.SellAllVirtualListReg()
        ' ListNotChangeIfLoad becomes 1 once all items are checked. The detail links set it back
        ' to 0 before opening Form8.
        ListNotChangeIfLoad = 1
        If ProgressBar7.Visible = False Then LinkLabel31.Text = LanguageBD(202) & ": " & CStr(Form1.ListView1.CheckedItems.Count) & " " & LanguageBD(196)
        LinkLabel33.Text = LanguageBD(204) & ": " & CStr(Form1.ListView7.CheckedItems.Count) & " " & LanguageBD(197)
        ' If reading any Tag fails, control jumps to label c and the partial sum is kept. For
        ' example, Tags 100 and 200 followed by a failure on the third item give 300.
        For i6 = 0 To Form1.ListView9.Items.Count - 1
            On Error GoTo c
            B = B + Val(Form1.ListView9.Items(i6).Tag)
        Next
c:
        DiskClrAllSelSize = B
        LinkLabel32.Text = LanguageBD(203) & ": " & GetSize(B)
        ' While the Timer2 countdown runs, the scan flag stays True, so Button15 takes its
        ' cancel-and-delete-now path.
        If Timer2.Enabled = False Then NowIsScanProcess = False
        LinkLabel31.LinkBehavior = LinkBehavior.HoverUnderline
        LinkLabel32.LinkBehavior = LinkBehavior.HoverUnderline
        LinkLabel33.LinkBehavior = LinkBehavior.HoverUnderline

        ' While the countdown state (1) is active, the action links stay without underline.
        If CurAutoOperation <> 1 Then
            LinkLabel43.LinkBehavior = LinkBehavior.HoverUnderline
            LinkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
            LinkLabel1.LinkBehavior = LinkBehavior.HoverUnderline
        End If

        ' NoFoundAll becomes 7 when no list has a checked item. Button15 and its hover image then
        ' refuse.
        If Form1.ListView1.CheckedItems.Count > 0 Or Form1.ListView7.CheckedItems.Count > 0 Or Form1.ListView9.CheckedItems.Count > 0 Then NoFoundAll = 0 Else : NoFoundAll = 7
        Me.Focus()
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The chosen mode is written to the INI only once CydetraProgLoadComplete is 7.
        ' Selections made before that are not saved.
        If CydetraProgLoadComplete = 7 Then
            writeINI(AppPath() & ConfPatch, "OneClick", "SearchType", ComboBox9.SelectedIndex.ToString, False)
        End If

        ' Label65 describes the chosen mode. An index of -1 (no selection) leaves it unchanged.
        Select Case ComboBox9.SelectedIndex
            Case 0 : Label65.Text = LanguageBD(225)
            Case 1 : Label65.Text = LanguageBD(226)
            Case 2 : Label65.Text = LanguageBD(227)
        End Select
    End Sub

    ''' <summary>
    ''' Stop button. In states 0 and 2 it ends the scan or rescan through Form1 and records that the
    ''' user stopped it. In state 1 it only cancels the countdown, so nothing is deleted. In any
    ''' other state it just swaps Button10 for Button15.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        On Error Resume Next
        Button10.Focus()
        Timer3.Enabled = False
        Button10.Visible = False
        Button15.Visible = True
        Select Case CurAutoOperation
            Case 0, 2
                AutoScanOk = 1
                AutoScanStopUser = 1
                Timer2.Enabled = False
                Button10.Visible = False
                Label3.Visible = False
                Label2.Text = LanguageBD(187)
                Form1.StopOneClickAutoScan()
                CurAutoOperation = 3
                ProgressBar3.Visible = True
                Label5.Visible = True
            Case 1 ' Stop Delete
                Timer2.Enabled = False
                Button10.Visible = False
                Label3.Visible = False
                Button15.Visible = True
                ProgressBar3.Visible = True
                Label5.Visible = True
                Label2.Text = LanguageBD(241)
                NowIsScanProcess = False
                CurAutoOperation = 3

                LinkLabel43.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
                LinkLabel1.LinkBehavior = LinkBehavior.HoverUnderline
        End Select
    End Sub

    Private Sub Button10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.GotFocus
        Label4.Focus()
    End Sub

    Private Sub Button10_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseDown
        Button10.Image = My.Resources.stop1
    End Sub

    Private Sub Button10_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.MouseHover
        Button10.Image = My.Resources._stop
    End Sub

    Private Sub Button10_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.MouseLeave
        Button10.Image = My.Resources._stop
    End Sub

    ''' <summary>
    ''' The hover image is only set when no mouse button is held, so the pressed image stays during
    ''' a press.
    ''' </summary>
    Private Sub Button10_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseMove
        If MouseButtons = Windows.Forms.MouseButtons.None Then Button10.Image = My.Resources._stop
    End Sub
    Private Sub Button1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Button1.BackgroundImage = My.Resources.close2
    End Sub

    Private Sub Button1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        Button1.BackgroundImage = My.Resources.close2
    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        Button1.BackgroundImage = My.Resources.close3
    End Sub

    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove
        If MouseButtons = Windows.Forms.MouseButtons.None Then Button1.BackgroundImage = My.Resources.close2
    End Sub

    ''' <summary>
    ''' SelSettingMenu is 7 only while the settings dialog is open and is reset to 0 after it
    ''' closes.
    ''' </summary>
    Private Sub LinkLabel39_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel39.LinkClicked
        SelSettingMenu = 7
        Form14.ShowDialog(Me)
        Form14.Dispose()
        SelSettingMenu = 0
    End Sub

    Private Sub Button41_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button41.MouseDown
        Button41.BackgroundImage = BtnNormal
    End Sub

    Private Sub Button41_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.MouseHover
        Button41.BackgroundImage = BtnMove
    End Sub

    Private Sub Button41_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.MouseLeave
        Button41.BackgroundImage = BtnNormal
    End Sub

    Private Sub Button41_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button41.MouseMove
        If MouseButtons = Windows.Forms.MouseButtons.None Then Button41.BackgroundImage = BtnMove
    End Sub

    ''' <summary>
    ''' As with the other large buttons, focus is passed on to Label4.
    ''' </summary>
    Private Sub Button41_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.GotFocus
        Label4.Focus()
    End Sub

End Class
