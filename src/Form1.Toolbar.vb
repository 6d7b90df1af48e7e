' Runs the main form's toolbar actions: each action button branches on TabControl1.SelectedIndex,
' so one button works on whichever tab's list is in front (0 registry, 1 files, 2 history, 3
' software, 4 startup, 5 uninstall list). The delete button can first run a backup step, switched
' on by a SettingAPP flag, and goes on to the delete routine only if that step raised no error; it
' does this with On Error Resume Next and Err.Number rather than Try/Catch. Select-all and
' deselect-all change every item's check box, with ListNotChangeIfLoad or IsSoftSelAll held at a
' marker value during the loop, then rebuild the status labels and, when Form6 is open, its
' summary links. The remaining handlers swap toolbar images between pressed and normal resources,
' and keep the uninstall view menu items mutually exclusive before applying the chosen view.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delete or stop action for the current tab. Because of On Error Resume Next, a failing
    ''' statement is skipped instead of ending the method, and the backup branches below rely on
    ''' this by reading Err.Number right after the backup call.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        On Error Resume Next
        Select Case TabControl1.SelectedIndex
            Case 0
                'Registry
                If AutoScanErrInitCheck.CheckedItems.Count > 0 Then
                    ' The checked count is kept in SelectRegErrorCount and also replaces the "<?>"
                    ' placeholder of the localized text; for example, 12 checked items turn "<?>
                    ' ..." into "12 ...". RunRestRegErr is reset to 0 first, so a 7 left over from
                    ' an earlier run cannot trigger the rescan below.
                    SelectRegErrorCount = AutoScanErrInitCheck.CheckedItems.Count
                    RunRestRegErr = 0
                    ' The Form2 check box is pre-checked only when SettingAPP(19) is "1";
                    ' otherwise its state is left as it is.
                    If SettingAPP(19) = "1" Then
                        Form2.CheckBox1.CheckState = CheckState.Checked
                    End If
                    Form2.Label1.Text = Replace(LanguageBD(148), "<?>", SelectRegErrorCount)
                    Form2.ProgressBar1.Value = 0
                    ' ShowDialog blocks until the dialog closes. Disposing the default instance
                    ' afterwards means the next use of Form2 gets a fresh form, not the closed
                    ' one.
                    Form2.ShowDialog(Me)
                    Form2.Dispose()
                    ' A rescan happens only when RunRestRegErr holds exactly 7 after the dialog;
                    ' any other value leaves the list as it is.
                    If RunRestRegErr = 7 Then
                        RescanRegIfNeed()
                    End If
                End If
            Case 1

                'Files
                TabPage2.Focus()
                ' File deletion needs at least one checked item and no running file search
                ' (NowIsFindFile = 0).
                If ListView9.CheckedItems.Count > 0 Then
                    If NowIsFindFile = 0 Then
                        ' The button acts as a toggle. A click during a running deletion sets
                        ' StopDelFile to 1 and puts back caption 121, and the running loop is left
                        ' to see the stop flag.
                        If NowIsDelFile = 1 Then
                            StopDelFile = 1
                            NowIsDelFile = 0
                            ToolStripButton1.Text = LanguageBD(121)
                            ToolStripButton1.Tag = 121
                        Else
                            ' Starting a deletion: the stop flag is cleared, and the caption, Tag
                            ' and image switch to the stop form. NowIsDelFile is set to 1 before
                            ' ClearDiskJ runs, so the MouseDown, MouseUp and MouseLeave handlers
                            ' show stop images while it works.
                            StopDelFile = 0
                            ToolStripButton1.Text = LanguageBD(193)
                            ToolStripButton1.Tag = 193
                            NowIsDelFile = 1
                            Button39.Cursor = Cursors.Default
                            ToolStripButton1.Image = My.Resources._stop
                            ' The tab's controls are turned off with SetWinStyle(8, False) during
                            ' the delete. They are turned back on below only if items are still
                            ' left in ListView9.
                            SetWinStyle(8, False)
                            ' Repainting of ListView9 is held back while ClearDiskJ changes it.
                            ' These calls pair with EndUpdate and ResumeLayout after the size
                            ' update, and that order must stay balanced.
                            ListView9.SuspendLayout()
                            ListView9.BeginUpdate()
                            ClearDiskJ()
                            Button39.Cursor = Cursors.Hand
                            ' Cleared only after ClearDiskJ has returned, so the button images go
                            ' back to the delete form.
                            NowIsDelFile = 0
                            If ListView9.Items.Count > 0 Then
                                SetWinStyle(8, True)
                            End If
                            ' When Form8 is visible, the size shown is the sum of Val(Tag) over
                            ' all remaining items. For example, tags "1024" and "2048" give 3072,
                            ' which is passed to GetSize. Val returns 0 for a non-numeric tag, so
                            ' such an item adds nothing. The running total is reset to 0
                            ' afterwards.
                            If Form8.Visible Then
                                DiskClrAllSelSize = 0
                                For ClrDelFileSizeAlll As Integer = 0 To ListView9.Items.Count - 1
                                    DiskClrAllSelSize = DiskClrAllSelSize + Val(ListView9.Items(ClrDelFileSizeAlll).Tag)
                                Next
                                ToolStripLabel2.Text = LanguageBD(164) & " " & ListView9.Items.Count & " | " & GetSize(DiskClrAllSelSize)
                                DiskClrAllSelSize = 0
                            Else
                                UpdateDCInfo()
                            End If
                            ListView9.EndUpdate()
                            ListView9.ResumeLayout()
                            ' If InitFileEX(LPatch) returns False, ExtF1 is set to 7 and Form10 is
                            ' shown modally, then disposed. The software tab repeats the same step
                            ' after its delete.
                            If Not InitFileEX(LPatch) Then
                                ExtF1 = 7
                                Form10.ShowDialog(Me)
                                Form10.Dispose()
                            End If
                            ToolStripButton1.Text = LanguageBD(121)
                            ToolStripButton1.Tag = 121
                        End If
                    End If
                End If
            Case 2
                'History
                If NowIsFindHistory = 0 Then
                    If NowIsDelHistory = 0 Then
                        If ListView7.CheckedItems.Count > 0 Then
                            ' NowIsDelHistory stays 1 for the whole operation and is cleared only
                            ' at the end of this branch.
                            NowIsDelHistory = 1
                            SetWinStyle(6, False)
                            ' The backup folder path is set before the backup call, for the backup
                            ' routine to use.
                            vBackUPpath = AppPath() & "Backup"
                            ListView7.SuspendLayout()
                            ListView7.BeginUpdate()
                            ' HistBackupErr stays 0 when backup is switched off, so in that case
                            ' the deletion always goes ahead.
                            Dim HistBackupErr As Integer = 0
                            ' With SettingAPP(23) = "1", Label27 and templbl4 show text 244 and
                            ' Timer6 is started before the backup runs.
                            If SettingAPP(23) = "1" Then
                                templbl4 = LanguageBD(244)
                                Timer6.Enabled = True
                                Label27.Text = LanguageBD(244)
                                Label27.Visible = True
                                ' Err is cleared right before the backup, so Err.Number reflects
                                ' only errors raised by CreateBackupHistoryV.
                                Err.Clear()
                                CreateBackupHistoryV()
                                HistBackupErr = Err.Number
                            End If
                            ' The status text switches to 243 for the delete phase, and
                            ' ProgressBar5 is set to single-step block mode.
                            templbl4 = LanguageBD(243)
                            Timer6.Enabled = True
                            Label27.Text = LanguageBD(243)
                            Label27.Visible = True
                            ProgressBar5.Step = 1
                            ProgressBar5.Style = ProgressBarStyle.Blocks
                            ' Nothing is deleted if the backup raised an error; instead the error
                            ' text is shown in a critical message box.
                            If HistBackupErr = 0 Then
                                DeleteHistorySearch()
                            Else
                                MsgBox(Err.Description, MsgBoxStyle.Critical)
                            End If
                            ' The tab's controls are turned back on only if ListView7 still has
                            ' items; an emptied list keeps them disabled.
                            If ListView7.Items.Count > 0 Then
                                SetWinStyle(6, True)
                            End If
                            ToolStripLabel3.Text = LanguageBD(164) & " " & ListView7.Items.Count & " | " & LanguageBD(162) & " " & ListView7.CheckedItems.Count
                            ' The bar is pushed to its maximum before it is hidden, and Timer6 and
                            ' Label27 are stopped and hidden together.
                            ProgressBar5.Value = ProgressBar5.Maximum
                            ProgressBar5.PerformStep()
                            ProgressBar5.Visible = False
                            Timer6.Enabled = False
                            Label27.Visible = False
                            ListView7.EndUpdate()
                            ListView7.ResumeLayout()
                            NowIsDelHistory = 0
                        End If
                    End If
                End If
            Case 3
                'Manual Soft
                If ManualSoftInitCheck.CheckedItems.Count > 0 Then
                    ' Software removal follows the same backup-then-delete rule as history, with
                    ' its own switch, SettingAPP(24).
                    Me.Focus()
                    vBackUPpath = AppPath() & "Backup"
                    Dim SoftBackupErr As Integer = 0
                    If SettingAPP(24) = "1" Then
                        Err.Clear()
                        CreateBackupSoftwareM()
                        SoftBackupErr = Err.Number
                    End If
                    ' DeleteSoftwareM runs only when the optional backup raised no error.
                    If SoftBackupErr = 0 Then
                        DeleteSoftwareM()
                    Else
                        MsgBox(Err.Description, MsgBoxStyle.Critical)
                    End If
                    ' ProgressBar4 is set to its maximum and hidden, whether or not the delete
                    ' ran.
                    ProgressBar4.Value = ProgressBar4.Maximum
                    ProgressBar4.PerformStep()
                    ProgressBar4.Visible = False
                    If Not InitFileEX(LPatch) Then
                        ExtF1 = 7
                        Form10.ShowDialog(Me)
                        Form10.Dispose()
                    End If
                End If
            Case 4
                'StartUP
                If ListView4.CheckedItems.Count > 0 Then
                    ' Startup entries are backed up to a fixed file under the Backup folder, not
                    ' just to the folder.
                    vBackUPpath = AppPath() & "Backup\Cydetra StartUP Manager.Backup"
                    Dim StartBackupErr As Integer = 0
                    ' The backup runs only when SettingAPP(27) is "1"; StartBackupErr then holds
                    ' its error number.
                    If SettingAPP(27) = "1" Then
                        Err.Clear()
                        CreateBackupStartUP(0)
                        StartBackupErr = Err.Number
                    End If
                    ' NeedRecreateJ is reset before the delete. DeleteStartUPS and
                    ' ReCreateStartUpBackUp run as a pair, and only when the backup raised no
                    ' error.
                    NeedRecreateJ = 0
                    If StartBackupErr = 0 Then
                        DeleteStartUPS(0)
                        ReCreateStartUpBackUp()
                    Else
                        MsgBox(Err.Description, MsgBoxStyle.Critical)
                    End If
                    ' After a startup delete, the status shows only the remaining item count, with
                    ' no checked count.
                    ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count
                End If
            Case 5
                'Unistal M
                If ListView5.SelectedItems.Count = 1 Then
                    Form3.Label1.Text = LanguageBD(153)
                    Form3.PictureBox1.Image = ImageList5IconFile2.Images(ListView5.SelectedItems.Item(0).ImageIndex)
                    Form3.ShowDialog(Me)
                    Form3.Dispose()
                    ' The label shows both VirtualLVUninstallM.Count and the number of items
                    ' visible in ListView5.
                    ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Select-all: checks every item in the current tab's list, then refreshes the counts.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                'Registry
                ListNotChangeIfLoad = 0
                ' The loop runs with ListNotChangeIfLoad at 0, and the flag goes back to 1 once
                ' every item is checked. Checking is done on ListView1, while the status counts
                ' are read from AutoScanErrInitCheck.
                For IC1 As Integer = 0 To ListView1.Items.Count - 1
                    ListView1.Items(IC1).Checked = True
                Next
                ListNotChangeIfLoad = 1
                ToolStripLabel1.Text = LanguageBD(164) & " " & AutoScanErrInitCheck.Items.Count & " | " & LanguageBD(162) & " " & AutoScanErrInitCheck.CheckedItems.Count
                ' The Form6 link is updated only when Form6 is visible and CurAutoOperation is
                ' above 0.
                If Form6.Visible Then
                    If CurAutoOperation > 0 Then
                        Form6.LinkLabel31.Text = LanguageBD(202) & ": " & ListView1.CheckedItems.Count & " " & LanguageBD(196)
                    End If
                End If
            Case 1

                'Files
                DiskClrAllSelSize = 0
                ' The same ListNotChangeIfLoad 0/1 bracket is used around the file loop.
                ListNotChangeIfLoad = 0
                For IC2 As Integer = 0 To ListView9.Items.Count - 1
                    ListView9.Items(IC2).Checked = True
                Next
                ListNotChangeIfLoad = 1
                ' Since every item is now checked, the selected size is the sum of all tags. For
                ' example, tags 100, 200 and 300 give 600 for GetSize. DiskClrAllSelSize keeps
                ' this total afterwards.
                If Form6.Visible Then
                    For IC2 As Integer = 0 To ListView9.Items.Count - 1
                        DiskClrAllSelSize = DiskClrAllSelSize + Val(ListView9.Items(IC2).Tag)
                    Next
                    Form6.LinkLabel32.Text = LanguageBD(203) & ": " & GetSize(DiskClrAllSelSize)
                End If
            Case 2
                'History
                ListNotChangeIfLoad = 0
                For IC12 As Integer = 0 To ListView7.Items.Count - 1
                    ListView7.Items(IC12).Checked = True
                Next
                ' On the history tab, the flag is restored only after the labels are updated, not
                ' right after the loop.
                ToolStripLabel3.Text = LanguageBD(164) & " " & ListView7.Items.Count & " | " & LanguageBD(162) & " " & ListView7.CheckedItems.Count
                If Form6.Visible Then
                    ' The Form6 history link uses the total item count, because all items are now
                    ' checked.
                    Form6.LinkLabel33.Text = LanguageBD(204) & ": " & ListView7.Items.Count & " " & LanguageBD(197)
                End If
                ListNotChangeIfLoad = 1
            Case 3
                'Manual Soft
                If ListView3.Items.Count = 1 Then
                    IsSoftSelAll = 0
                Else
                    IsSoftSelAll = 1
                End If
                For IC3 As Integer = 0 To ListView3.Items.Count - 1
                    ListView3.Items(IC3).Checked = True
                    If IsSoftSelAll = 1 Then
                        If IC3 = ListView3.Items.Count - 2 Then
                            IsSoftSelAll = 0
                        End If
                    End If
                Next
                ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count
                ' The reset is needed for an empty list: Count 0 sets IsSoftSelAll to 1 and the
                ' loop never runs to clear it.
                IsSoftSelAll = 0
            Case 4
                'StartUP
                For IC5 As Integer = 0 To ListView4.Items.Count - 1
                    ListView4.Items(IC5).Checked = True
                Next
                ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
        End Select
    End Sub

    ''' <summary>
    ''' Deselect-all: mirrors select-all, but clears every check box.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                'Registry
                ListNotChangeIfLoad = 0
                ' ListView1 is unchecked while ListNotChangeIfLoad is 0, and the flag goes back to
                ' 1 after the loop.
                For IC1 As Integer = 0 To ListView1.Items.Count - 1
                    ListView1.Items(IC1).Checked = False
                Next
                ListNotChangeIfLoad = 1
                ToolStripLabel1.Text = LanguageBD(164) & " " & AutoScanErrInitCheck.Items.Count & " | " & LanguageBD(162) & " " & AutoScanErrInitCheck.CheckedItems.Count
                If Form6.Visible Then
                    If CurAutoOperation > 0 Then
                        Form6.LinkLabel31.Text = LanguageBD(202) & ": " & ListView1.CheckedItems.Count & " " & LanguageBD(196)
                    End If
                End If
            Case 1

                'Files
                ListNotChangeIfLoad = 0
                For IC2 As Integer = 0 To ListView9.Items.Count - 1
                    ListView9.Items(IC2).Checked = False
                Next
                ListNotChangeIfLoad = 1
                If Form6.Visible Then
                    ' With nothing checked, the size is set to 0 and shown through GetSize(0).
                    DiskClrAllSelSize = 0
                    Form6.LinkLabel32.Text = LanguageBD(203) & ": " & GetSize(DiskClrAllSelSize)
                End If
            Case 2
                'History
                ListNotChangeIfLoad = 0
                For IC12 As Integer = 0 To ListView7.Items.Count - 1
                    ListView7.Items(IC12).Checked = False
                Next
                ToolStripLabel3.Text = LanguageBD(164) & " " & ListView7.Items.Count & " | " & LanguageBD(162) & " " & ListView7.CheckedItems.Count
                If Form6.Visible Then
                    ' A literal 0 is shown instead of a count, because every history item was just
                    ' unchecked.
                    Form6.LinkLabel33.Text = LanguageBD(204) & ": 0 " & LanguageBD(197)
                End If
                ListNotChangeIfLoad = 1
            Case 3
                'Manual Soft
                If ListView3.Items.Count = 1 Then
                    IsSoftSelAll = 0
                Else
                    IsSoftSelAll = 1
                End If
                For IC3 As Integer = 0 To ListView3.Items.Count - 1
                    ListView3.Items(IC3).Checked = False
                    If IsSoftSelAll = 1 Then
                        If IC3 = ListView3.Items.Count - 2 Then
                            IsSoftSelAll = 0
                        End If
                    End If
                Next
                ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count
                IsSoftSelAll = 0
            Case 4
                'StartUP
                For IC5 As Integer = 0 To ListView4.Items.Count - 1
                    ListView4.Items(IC5).Checked = False
                Next
                ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
        End Select
    End Sub

    ''' <summary>
    ''' Refresh: reloads the list of the current tab. Tabs 0 to 2 have no branch, so nothing happens
    ''' there.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        On Error Resume Next
        Me.Focus()
        Select Case TabControl1.SelectedIndex
            Case 3
                'Manual Soft
                SetWinStyle(2, False)
                ListView3.SuspendLayout()
                ListView3.BeginUpdate()
                SoftwareKeys()
                ListView3.EndUpdate()
                ListView3.ResumeLayout()
                SetWinStyle(2, True)
            Case 4
                'StartUP
                Timer2.Enabled = False
                StartUPRunKeys()
                SetWinStyle(3, True)
                ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
            Case 5
                'UniNal M
                If ItelectModeIsWork = 7 Or RefreshIsWork = 7 Then Exit Sub
                RefreshIsWork = 7
                ProgressBar3.Value = 0
                ProgressBar3.Visible = True
                Label31.Text = ""
                ' The list, the first-icon flag and the TextBox2 text are cleared, and TextBox2 is
                ' disabled while UninstallManagers fills the list. NowIsGetUnistal is 7 for the
                ' same span.
                ListView5.Items.Clear()
                GetFirstIconUnin = 0
                TextBox2.Text = ""
                TextBox2.Enabled = False
                NowIsGetUnistal = 7
                SetWinStyle(4, False)
                ListView5.SuspendLayout()
                ListView5.BeginUpdate()
                UninstallManagers()
                ListView5.EndUpdate()
                ListView5.ResumeLayout()
                ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
                ' WorkUnistalShow runs after the status label is set and before the tab is turned
                ' back on.
                WorkUnistalShow()
                SetWinStyle(4, True)
                ProgressBar3.Visible = False
                NowIsGetUnistal = 0
                TextBox2.Enabled = True
                RefreshIsWork = 1
        End Select
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        On Error Resume Next
        ' Form4 is shown modally, then disposed, so the next click opens a fresh instance.
        Form4.ShowDialog(Me)
        Form4.Dispose()
    End Sub

    ''' <summary>
    ''' The image handlers below follow one pattern: MouseDown shows the pressed resource (the names
    ''' ending in 2), and MouseUp and MouseLeave put back the normal one. Each swap is wrapped in
    ''' SuspendLayout/ResumeLayout so ToolStrip1 lays out once per change.
    ''' </summary>
    Private Sub ToolStripButton4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton4.MouseDown
        ToolStrip1.SuspendLayout()
        ToolStripButton4.Image = My.Resources.add2
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.MouseLeave
        ToolStrip1.SuspendLayout()
        ToolStripButton4.Image = My.Resources.add
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton3.MouseDown
        ToolStrip1.SuspendLayout()
        ToolStripButton3.Image = My.Resources.Refresh2
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.MouseLeave
        ToolStrip1.SuspendLayout()
        ToolStripButton3.Image = My.Resources.refresh
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton3.MouseUp
        ToolStrip1.SuspendLayout()
        ToolStripButton3.Image = My.Resources.refresh
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton5.MouseDown
        ToolStrip1.SuspendLayout()
        ToolStripButton5.Image = My.Resources.sellall2
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton5.MouseLeave
        ToolStrip1.SuspendLayout()
        ToolStripButton5.Image = My.Resources.sellall
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton5.MouseUp
        ToolStrip1.SuspendLayout()
        ToolStripButton5.Image = My.Resources.sellall
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton6.MouseDown
        ToolStrip1.SuspendLayout()
        ToolStripButton6.Image = My.Resources.deselect2
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.MouseLeave
        ToolStrip1.SuspendLayout()
        ToolStripButton6.Image = My.Resources.deselect
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton6.MouseUp
        ToolStrip1.SuspendLayout()
        ToolStripButton6.Image = My.Resources.deselect
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton4_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton4.MouseUp
        ToolStrip1.SuspendLayout()
        ToolStripButton4.Image = My.Resources.add
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripDropDownButton1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripDropDownButton1.MouseDown
        ToolStrip1.SuspendLayout()
        ToolStripDropDownButton1.Image = My.Resources.Menu2
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripDropDownButton1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.MouseLeave
        ToolStrip1.SuspendLayout()
        ToolStripDropDownButton1.Image = My.Resources.Menu
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripDropDownButton1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripDropDownButton1.MouseUp
        ToolStrip1.SuspendLayout()
        ToolStripDropDownButton1.Image = My.Resources.Menu
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub ToolStripButton1_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ToolStripButton1.GiveFeedback
    End Sub

    ''' <summary>
    ''' The pressed image appears only when the current tab has something to act on, matching the
    ''' click rules: checked items on tabs 0 to 4, exactly one selected item on tab 5. Tab 0 tests
    ''' ListView1.
    ''' </summary>
    Private Sub ToolStripButton1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton1.MouseDown
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.CheckedItems.Count > 0 Then
                    ToolStrip1.SuspendLayout()
                    ToolStripButton1.Image = My.Resources.del2
                    ToolStrip1.ResumeLayout()
                End If
            Case 1

                'Files
                If ListView9.CheckedItems.Count > 0 Then
                    ToolStrip1.SuspendLayout()
                    ' While a file deletion is running, the pressed image is stop1 instead of
                    ' del2.
                    If NowIsDelFile = 0 Then
                        ToolStripButton1.Image = My.Resources.del2
                    Else
                        ToolStripButton1.Image = My.Resources.stop1
                    End If
                    ToolStrip1.ResumeLayout()
                End If
            Case 2
                'History
                If ListView7.CheckedItems.Count > 0 Then
                    ToolStrip1.SuspendLayout()
                    ToolStripButton1.Image = My.Resources.del2
                    ToolStrip1.ResumeLayout()
                End If
            Case 3
                'Manual Soft
                If ListView3.CheckedItems.Count > 0 Then
                    ToolStrip1.SuspendLayout()
                    ToolStripButton1.Image = My.Resources.del2
                    ToolStrip1.ResumeLayout()
                End If
            Case 4
                'StartUP
                If ListView4.CheckedItems.Count > 0 Then
                    ToolStrip1.SuspendLayout()
                    ToolStripButton1.Image = My.Resources.del2
                    ToolStrip1.ResumeLayout()
                End If
            Case 5
                'Unistal M
                If ListView5.SelectedItems.Count = 1 Then
                    ToolStrip1.SuspendLayout()
                    ToolStripButton1.Image = My.Resources.del2
                    ToolStrip1.ResumeLayout()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the button puts back the normal image. On the files tab it is _stop while
    ''' NowIsDelFile is not 0, so the stop state stays visible.
    ''' </summary>
    Private Sub ToolStripButton1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.MouseLeave
        ToolStrip1.SuspendLayout()
        Select Case TabControl1.SelectedIndex
            Case 1
                'Files
                If NowIsDelFile = 0 Then
                    ToolStripButton1.Image = My.Resources.del1
                Else
                    ToolStripButton1.Image = My.Resources._stop
                End If
            Case Else
                ToolStripButton1.Image = My.Resources.del1
        End Select
        ToolStrip1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Same choice as MouseLeave, so a released button shows the same image as one the pointer has
    ''' left.
    ''' </summary>
    Private Sub ToolStripButton1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton1.MouseUp
        ToolStrip1.SuspendLayout()
        Select Case TabControl1.SelectedIndex
            Case 1
                'Files
                If NowIsDelFile = 0 Then
                    ToolStripButton1.Image = My.Resources.del1
                Else
                    ToolStripButton1.Image = My.Resources._stop
                End If
            Case Else
                ToolStripButton1.Image = My.Resources.del1
        End Select
        ToolStrip1.ResumeLayout()
    End Sub

    Private Sub SystemComponentsToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SystemComponentsToolStripMenuItem.CheckedChanged
        ' Changing this filter item's check state rebuilds the uninstall display with
        ' WorkUnistalShow.
        WorkUnistalShow()
    End Sub

    Private Sub SystemComponentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemComponentsToolStripMenuItem.Click

    End Sub

    Private Sub MicrosoftSoftwareToolStripMenuItem1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MicrosoftSoftwareToolStripMenuItem1.CheckedChanged
        ' Same rebuild as the filter above, for this second filter item.
        WorkUnistalShow()
    End Sub

    ''' <summary>
    ''' The five view items act like radio buttons: the clicked one is checked, the other four are
    ''' unchecked, and SetLVUninstalView gets its index: 0 title, 1 details, 2 list, 3 small icons,
    ''' 4 large icons.
    ''' </summary>
    Private Sub TitleToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitleToolStripMenuItem1.Click
        TitleToolStripMenuItem1.CheckState = CheckState.Checked
        DetailsToolStripMenuItem1.CheckState = CheckState.Unchecked
        ListToolStripMenuItem1.CheckState = CheckState.Unchecked
        SmalIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        LargeIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        ' Title view is index 0.
        SetLVUninstalView(0)
    End Sub

    Private Sub DetailsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem1.Click
        DetailsToolStripMenuItem1.CheckState = CheckState.Checked
        TitleToolStripMenuItem1.CheckState = CheckState.Unchecked
        ListToolStripMenuItem1.CheckState = CheckState.Unchecked
        SmalIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        LargeIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        ' Details view is index 1.
        SetLVUninstalView(1)
    End Sub

    Private Sub ListToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem1.Click
        ListToolStripMenuItem1.CheckState = CheckState.Checked
        DetailsToolStripMenuItem1.CheckState = CheckState.Unchecked
        TitleToolStripMenuItem1.CheckState = CheckState.Unchecked
        SmalIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        LargeIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        ' List view is index 2.
        SetLVUninstalView(2)
    End Sub

    Private Sub SmalIconToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmalIconToolStripMenuItem1.Click
        SmalIconToolStripMenuItem1.CheckState = CheckState.Checked
        ListToolStripMenuItem1.CheckState = CheckState.Unchecked
        DetailsToolStripMenuItem1.CheckState = CheckState.Unchecked
        TitleToolStripMenuItem1.CheckState = CheckState.Unchecked
        LargeIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        ' Small icon view is index 3.
        SetLVUninstalView(3)
    End Sub

    Private Sub LargeIconToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeIconToolStripMenuItem1.Click
        LargeIconToolStripMenuItem1.CheckState = CheckState.Checked
        SmalIconToolStripMenuItem1.CheckState = CheckState.Unchecked
        ListToolStripMenuItem1.CheckState = CheckState.Unchecked
        DetailsToolStripMenuItem1.CheckState = CheckState.Unchecked
        TitleToolStripMenuItem1.CheckState = CheckState.Unchecked
        ' Large icon view is index 4.
        SetLVUninstalView(4)
    End Sub

    Private Sub SystemComponentsToolStripMenuItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SystemComponentsToolStripMenuItem.MouseDown
        ' AutoClose is turned off when this item is pressed, so the dropdown stays open as its
        ' check state changes. Nothing in these handlers sets it back to True.
        ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub

End Class
