' Backs up and deletes rows the user has checked in the form's list views (startup entries,
' history entries, uninstall and software entries), and lays out controls when the form is
' resized. Backup functions make sure a Backup folder exists under the application path, clear
' RestoreFirst, and pass each row's key text, name and value to SaveRegBackUP along with the
' current date and time. Delete loops run from the last index to the first, so RemoveAt never
' shifts a row still to be visited. They share ProgressBSleep to thin out progress-bar steps on
' long lists. ResizedForm suspends drawing on six list views and refits the selected tab. The scan
' button runs a registry scan and, if the stop flag is set afterwards, returns the scan view to
' its empty state.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "CreateBackup"

#Region "startup"
    ''' <summary>
    ''' With ItsDisabled at 0, every checked row of ListView4 is backed up; with any other value,
    ''' only the single selected row is backed up, and ItsDisabled is passed on to SaveRegBackUP.
    ''' The Integer result is never assigned, so it is 0. Under On Error Resume Next, a failed call
    ''' moves on to the next statement.
    ''' </summary>
    Public Function CreateBackupStartUP(Optional ByVal ItsDisabled As Integer = 0) As Integer
        On Error Resume Next
        Dim SIntKL As Integer
        ' When InitFileEX reports that the Backup folder is absent, it is created, so later writes
        ' have somewhere to go.
        If InitFileEX(AppPath() & "Backup") = False Then
            My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        End If
        RestoreFirst = 0
        If ItsDisabled = 0 Then
            ' The loop runs descending, the same order the delete functions use, so backups are
            ' written in the same row order as the deletions.
            For SIntKL = ListView4.Items.Count - 1 To 0 Step -1
                If ListView4.Items(SIntKL).Checked = True Then
                    ' InStr returns a position above 0 only when the Tag holds a drive path such
                    ' as "C:\...". In that case, the Tag becomes the key text and the flag is
                    ' True. Otherwise, the location shown in SubItems(2) is used and the flag is
                    ' False. The text is built as "key|day.month.year|H:mm:ss|", with a 24-hour
                    ' clock and no leading zero on the hour.
                    If InStr(ListView4.Items(SIntKL).Tag, ":\") Then
                        SaveRegBackUP(vBackUPpath, ListView4.Items(SIntKL).Tag & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, ListView4.Items(SIntKL).Text, ListView4.Items(SIntKL).SubItems(1).Text, True)
                    Else
                        SaveRegBackUP(vBackUPpath, ListView4.Items(SIntKL).SubItems(2).Text & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, ListView4.Items(SIntKL).Text, ListView4.Items(SIntKL).SubItems(1).Text, False)
                    End If
                End If
            Next SIntKL
        Else
            ' Nothing is backed up when no row or more than one row is selected.
            If ListView4.SelectedItems.Count = 1 Then
                SIntKL = ListView4.SelectedItems(0).Index
                If InStr(ListView4.Items(SIntKL).Tag, ":\") Then
                    SaveRegBackUP(vBackUPpath, ListView4.Items(SIntKL).Tag & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, ListView4.Items(SIntKL).Text, ListView4.Items(SIntKL).SubItems(1).Text, True, ItsDisabled)
                Else
                    SaveRegBackUP(vBackUPpath, ListView4.Items(SIntKL).SubItems(2).Text & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, ListView4.Items(SIntKL).Text, ListView4.Items(SIntKL).SubItems(1).Text, False, ItsDisabled)
                End If
            End If
        End If
        Exit Function
    End Function
#End Region

    ''' <summary>
    ''' Picks an unused history backup file name inside the folder held in vBackUPpath and stores
    ''' the full file path back into vBackUPpath. After this call, that shared field names the file,
    ''' not the folder. Checked ListView7 rows are then saved to that file.
    ''' </summary>
    Public Function CreateBackupHistoryV() As Integer
        On Error Resume Next
        Dim BackUPtoF As Integer
        Dim SIntKL As Integer
        If InitFileEX(AppPath() & "Backup") = False Then
            My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        End If
        RestoreFirst = 0

        Dim I As Integer
        Dim MaxToCreate As Integer

        ' The folder path is kept here because vBackUPpath itself is overwritten inside the loop
        ' below.
        Dim oldvBackUPpath As String = vBackUPpath

        ProgressBSleep = 0

        MaxToCreate = 20000
        ' For I = 0, the numbered name " 0" is checked first. If it is free, the unnumbered name
        ' is preferred when that is also free. For I >= 1, the first free numbered name wins.
        ' Example: if only the unnumbered file exists, I = 0 yields " 0". If " 0" and " 1" exist,
        ' the loop reaches I = 2. If every name from 0 to 20000 exists, vBackUPpath keeps the
        ' folder path.
        For I = 0 To MaxToCreate
            If InitFileEX(oldvBackUPpath & "\" & "Cydetra History List " & I.ToString & ".Backup") = False Then
                If I = 0 Then
                    If InitFileEX(oldvBackUPpath & "\" & "Cydetra History List" & ".Backup") = False Then
                        vBackUPpath = oldvBackUPpath & "\" & "Cydetra History List" & ".Backup"
                    Else
                        vBackUPpath = oldvBackUPpath & "\" & "Cydetra History List " & I.ToString & ".Backup"
                    End If
                Else
                    vBackUPpath = oldvBackUPpath & "\" & "Cydetra History List " & I.ToString & ".Backup"
                End If
                Exit For
            End If
            If I > 99999 Then Exit For
        Next

        ' Count is written as 0 before any entries, then rewritten with the real total once the
        ' loop ends. Date and Time record when the file was started.
        Iniwork.writeINI(vBackUPpath, "Data", "Count", "0", False)
        Iniwork.writeINI(vBackUPpath, "Data", "Date", Format(Now, "dd.MM.yyyy"), False)
        Iniwork.writeINI(vBackUPpath, "Data", "Time", Format(Now, "H:mm:ss"), False)

        ' Maximum becomes 1 plus the number of checked rows. The bar is shown only when it exceeds
        ' 2, meaning at least two rows are checked. Example: 3 checked rows give a Maximum of 4,
        ' and the bar is visible.
        ProgressBar5.Maximum = 1
        For SIntKL = ListView7.Items.Count - 1 To 0 Step -1
            If ListView7.Items(SIntKL).Checked = True Then
                ProgressBar5.Maximum = ProgressBar5.Maximum + 1
            End If
        Next SIntKL
        If ProgressBar5.Maximum > 2 Then
            ProgressBar5.Visible = True
        End If
        For SIntKL = ListView7.Items.Count - 1 To 0 Step -1
            ' DoEvents lets the form repaint and handle input between rows, so other event
            ' handlers can run while this loop is in progress.
            System.Windows.Forms.Application.DoEvents()
            If ListView7.Items(SIntKL).Checked = True Then
                ' SubItems(3) holds the key, SubItems(1) the name and SubItems(2) the value, in
                ' the order SaveRegBackUP takes them.
                SaveRegBackUP(vBackUPpath, ListView7.Items(SIntKL).SubItems(3).Text, True, ListView7.Items(SIntKL).SubItems(1).Text, ListView7.Items(SIntKL).SubItems(2).Text, False)
                BackUPtoF = BackUPtoF + 1
                ProgressBar5.Value = BackUPtoF
                ProgressBSleep = ProgressBSleep + 1
                ' Value is first set to the running count, then PerformStep adds the bar's Step,
                ' and the control clamps the result to Maximum. Above 49 rows, PerformStep runs
                ' only on every fifth row, using ProgressBSleep as the counter.
                If ProgressBar5.Maximum > 49 Then
                    If ProgressBSleep >= 5 Then
                        ProgressBar5.PerformStep()
                        ProgressBSleep = 0
                    End If
                Else
                    ProgressBar5.PerformStep()
                End If
            End If
        Next SIntKL
        Iniwork.writeINI(vBackUPpath, "Data", "Count", BackUPtoF.ToString, False)
        Exit Function
    End Function

    ''' <summary>
    ''' Deletes the key named in CurentUninstallS, passing True, and does nothing when that field is
    ''' empty.
    ''' </summary>
    Public Function DeleteUninstallM() As Integer
        On Error Resume Next
        If CurentUninstallS <> "" Then
            DelRegKeys(CurentUninstallS, True)
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Removes each checked ListView7 row from the registry and from the list, then writes a
    ''' remaining-count message to a label on Form6.
    ''' </summary>
    Public Function DeleteHistorySearch() As Integer
        On Error Resume Next
        Dim SIntKL As Integer
        Dim BackUPtoF As Integer
        Dim BackUPtoF1 As Integer
        BackUPtoF = 0
        ProgressBSleep = 0
        ProgressBar5.Value = 0
        ProgressBar5.Maximum = 1
        ' BackUPtoF1 starts at the checked count and drops by one for each removed row. The
        ' message is therefore built from the count left after the loop.
        BackUPtoF1 = ListView7.CheckedItems.Count
        For SIntKL = ListView7.Items.Count - 1 To 0 Step -1
            If ListView7.Items(SIntKL).Checked = True Then
                ProgressBar5.Maximum = ProgressBar5.Maximum + 1
            End If
        Next SIntKL
        If ProgressBar5.Maximum > 2 Then
            ProgressBar5.Visible = True
        End If
        For SIntKL = ListView7.Items.Count - 1 To 0 Step -1
            System.Windows.Forms.Application.DoEvents()
            If ListView7.Items(SIntKL).Checked = True Then
                ' A Tag of "65" marks a row whose SubItems(3) key is deleted as a whole. Any other
                ' row deletes only the value named in SubItems(1) under that key.
                If ListView7.Items(SIntKL).Tag = "65" Then
                    DelRegKeys(ListView7.Items(SIntKL).SubItems(3).Text, False)
                Else
                    DelRegValue(ListView7.Items(SIntKL).SubItems(3).Text, ListView7.Items(SIntKL).SubItems(1).Text)
                End If
                BackUPtoF = BackUPtoF + 1
                ' Removing at SIntKL is safe because the loop runs downward: the rows still to be
                ' visited sit at lower indexes, which this removal does not move.
                ListView7.Items.RemoveAt(SIntKL)
                BackUPtoF1 = BackUPtoF1 - 1
                ProgressBar5.Value = BackUPtoF
                ProgressBSleep = ProgressBSleep + 1
                If ProgressBar5.Maximum > 49 Then
                    If ProgressBSleep >= 5 Then
                        ProgressBar5.PerformStep()
                        ProgressBSleep = 0
                    End If
                Else
                    ProgressBar5.PerformStep()
                End If
            End If
        Next SIntKL
        If BackUPtoF1 >= 0 Then
            Form6.LinkLabel33.Text = LanguageBD(204) & ": " & BackUPtoF1 & " " & LanguageBD(197)
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Deletes the registry key held in SubItems(4) of each checked ManualSoftInitCheck row, then
    ''' removes that row and the ListView3 item that shares its Name.
    ''' </summary>
    Public Function DeleteSoftwareM() As Integer
        On Error Resume Next
        Dim SIntFJ As Integer
        Dim BackUPtoF As Integer
        Dim DelStPathss As String
        BackUPtoF = 0
        ProgressBSleep = 0
        ProgressBar4.Value = 0
        ProgressBar4.Maximum = 1
        For SIntFJ = ManualSoftInitCheck.Items.Count - 1 To 0 Step -1
            If ManualSoftInitCheck.Items(SIntFJ).Checked = True Then
                ProgressBar4.Maximum = ProgressBar4.Maximum + 1
            End If
        Next SIntFJ
        If ProgressBar4.Maximum > 2 Then
            ProgressBar4.Visible = True
        End If
        For SIntFJ = ManualSoftInitCheck.Items.Count - 1 To 0 Step -1
            If ManualSoftInitCheck.Items(SIntFJ).Checked = True Then
                DelStPathss = ManualSoftInitCheck.Items(SIntFJ).SubItems(4).Text
                ' A path without a backslash is skipped for deletion, but the rows are still
                ' counted and removed from both lists.
                If InStr(DelStPathss, "\") Then
                    DelRegKeys(DelStPathss, True)
                End If
                BackUPtoF = BackUPtoF + 1
                ProgressBar4.Value = BackUPtoF
                ProgressBSleep = ProgressBSleep + 1
                If ProgressBar4.Maximum > 49 Then
                    If ProgressBSleep >= 5 Then
                        ProgressBar4.PerformStep()
                        ProgressBSleep = 0
                    End If
                Else
                    ProgressBar4.PerformStep()
                End If
                ' The ListView3 item is removed by key first, because the Name is read from the
                ' ManualSoftInitCheck row, and that row is gone after RemoveAt.
                ListView3.Items.RemoveByKey(ManualSoftInitCheck.Items(SIntFJ).Name)
                ManualSoftInitCheck.Items.RemoveAt(SIntFJ)
            End If
        Next SIntFJ
        Exit Function
    End Function

    ''' <summary>
    ''' Maps each row's location label in SubItems(2) to a Run or RunOnce key, under the local
    ''' machine, the current user, or the 32-bit view of the local machine. It then deletes the
    ''' value named by the row's Text. The match ignores case because both sides go through LCase.
    ''' </summary>
    Public Function DeleteStartUPS(Optional ByVal ItsDisable As Integer = 0) As Integer
        On Error Resume Next
        Dim SIntFJ As Integer
        ' In the default mode, every checked row is deleted and removed from ListView4. Otherwise,
        ' only the single selected entry is deleted, and its row stays in the list.
        If ItsDisable = 0 Then
            For SIntFJ = ListView4.Items.Count - 1 To 0 Step -1
                If ListView4.Items(SIntFJ).Checked = True Then
                    Select Case LCase(ListView4.Items(SIntFJ).SubItems(2).Text)
                        Case LCase("HKLM\Run")
                            DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                        Case LCase("HKLM\RunOnce")
                            DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                        Case LCase("HKCU\Run")
                            DelRegValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                        Case LCase("HKCU\RunOnce")
                            DelRegValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                        Case LCase("HKLM\Run*32 Bit")
                            DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                        Case LCase("HKLM\RunOnce*32 Bit")
                            DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                        ' A location that is not one of the six registry labels is treated as a
                        ' file: it is deleted only when the Tag contains a drive path.
                        Case Else
                            If InStr(ListView4.Items(SIntFJ).Tag, ":\") Then
                                My.Computer.FileSystem.DeleteFile(ListView4.Items(SIntFJ).Tag)
                            End If
                    End Select
                    ' NeedRecreateJ is raised before RemoveAt, while the row's SubItems(1).Tag can
                    ' still be read. This happens only in the checked-rows branch.
                    If ListView4.Items(SIntFJ).SubItems(1).Tag = "7" Then NeedRecreateJ = 1
                    ListView4.Items.RemoveAt(SIntFJ)
                End If
            Next SIntFJ
        Else
            If ListView4.SelectedItems.Count = 1 Then
                SIntFJ = ListView4.SelectedItems(0).Index
                Select Case LCase(ListView4.Items(SIntFJ).SubItems(2).Text)
                    Case LCase("HKLM\Run")
                        DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                    Case LCase("HKLM\RunOnce")
                        DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                    Case LCase("HKCU\Run")
                        DelRegValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                    Case LCase("HKCU\RunOnce")
                        DelRegValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                    Case LCase("HKLM\Run*32 Bit")
                        DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run", ListView4.Items(SIntFJ).Text)
                    Case LCase("HKLM\RunOnce*32 Bit")
                        DelRegValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce", ListView4.Items(SIntFJ).Text)
                    Case Else
                        If InStr(ListView4.Items(SIntFJ).Tag, ":\") Then
                            My.Computer.FileSystem.DeleteFile(ListView4.Items(SIntFJ).Tag)
                        End If
                End Select
            End If
        End If
        Exit Function
    End Function


#End Region


    ''' <summary>
    ''' Stores the current tab view in PreTabView and sets CurrentTabView to 100 while Form14 is
    ''' open. Form14 is shown modally and disposed after it closes, because a form shown with
    ''' ShowDialog is hidden on close, not disposed.
    ''' </summary>
    Private Sub LinkLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel3.Click
        On Error Resume Next
        PreTabView = CurrentTabView
        CurrentTabView = 100
        Form14.ShowDialog(Me)
        Form14.Dispose()
    End Sub

    ''' <summary>
    ''' Every resize runs ResizedForm, so the layout follows each change in size.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        ResizedForm()
    End Sub

    Public Function ResizedForm() As Boolean
        On Error Resume Next
        ' Layout and redraw are suspended on all six list views, so resizing columns does not
        ' repaint each one. Every call here has a matching EndUpdate/ResumeLayout below, which On
        ' Error Resume Next still reaches after a failure.
        ListView1.SuspendLayout()
        ListView1.BeginUpdate()
        ListView3.SuspendLayout()
        ListView3.BeginUpdate()
        ListView4.SuspendLayout()
        ListView4.BeginUpdate()
        ListView5.SuspendLayout()
        ListView5.BeginUpdate()
        ListView7.SuspendLayout()
        ListView7.BeginUpdate()
        ListView9.SuspendLayout()
        ListView9.BeginUpdate()
        ' For the listed SettingAPP(50) values, LinkLabel5 sits 8 pixels left of Button5 or
        ' Button8, depending on SettingAPP(53). Any other value, including "1", aligns it 11
        ' pixels from the right edge of PictureBox3. XPsize shifts the result in every case.
        Select Case SettingAPP(50)
            Case "0", "2", "3", "4", "5", "6", "7", "8", "9", "10"
                If SettingAPP(53) = "1" Then
                    LinkLabel5.Left = Button5.Left - LinkLabel5.Width - 8 + XPsize
                Else
                    LinkLabel5.Left = Button8.Left - LinkLabel5.Width - 8 + XPsize
                End If
            Case Else
                LinkLabel5.Left = PictureBox3.Width - LinkLabel5.Width - 11 + XPsize
        End Select
        ' The three links are chained from the right, with 16-pixel gaps. Example:
        ' PictureBox3.Width 800, LinkLabel3.Width 60 and XPsize 0 place LinkLabel3 at 729, and a
        ' 50-wide LinkLabel4 at 663.
        LinkLabel3.Left = PictureBox3.Width - LinkLabel3.Width - 11 + XPsize
        LinkLabel4.Left = LinkLabel3.Left - LinkLabel4.Width - 16
        LinkLabel6.Left = LinkLabel4.Left - LinkLabel6.Width - 16

        ' Only the controls on the selected tab are repositioned here.
        Select Case TabControl1.SelectedIndex
            Case 0
                ProgressBar2.Left = Label3.Left + Label3.Width + 3
                ProgressBar2.Width = Me.Width - TabLeftJ - ProgressBar2.Left - 33 + XPsize
                Label1.Left = Label36.Left + Label36.Width + 1 + XPsize
                Label1.Width = Me.Width - TabLeftJ - Label1.Left - 30

                If SettingAPP(49) = "1" Then
                    ' Panel2 is centred with integer division and then raised by 95 or 32 pixels,
                    ' depending on SettingAPP(49).
                    Panel2.Top = (Me.Height \ 2) - (Panel2.Height \ 2) - 95
                    Panel2.Left = (Me.Width \ 2) - (Panel2.Width \ 2) + 35 + XPsize
                Else
                    Panel2.Top = (Me.Height \ 2) - (Panel2.Height \ 2) - 32
                    Panel2.Left = (Me.Width \ 2) - (Panel2.Width \ 2) + 35 + XPsize
                End If
                ' Column 2 takes the list width minus 460. Example: a 900-pixel list gives 440.
                ListView1.Columns(2).Width = ListView1.Width - 460
            Case 1
                ProgressBar6.Top = ListView9.Top + (ListView9.Height \ 2)
                ProgressBar6.Left = ListView9.Left + (ListView9.Width \ 2) - (ProgressBar6.Width \ 2)
                Label26.Top = ProgressBar6.Top - 22
                Label26.Left = ProgressBar6.Left
                ' Column 1 fills the space columns 0 and 2 leave, less 30. Example: width 700,
                ' columns of 200 and 150 give 320.
                ListView9.Columns(1).Width = ListView9.Width - ListView9.Columns(0).Width - ListView9.Columns(2).Width - 30
            Case 2
                If Label27.Visible Then
                    ProgressBar5.Top = ListView7.Top + (ListView7.Height \ 2)
                    ProgressBar5.Left = ListView7.Left + (ListView7.Width \ 2) - (ProgressBar5.Width \ 2)
                    Label27.Top = ProgressBar5.Top - 22
                    Label27.Left = ProgressBar5.Left
                End If
                ' Columns 2 and 3 split the remaining width evenly, each less 15. Example: width
                ' 800 with columns of 100 and 200 gives (500 \ 2) - 15 = 235 each.
                ListView7.Columns(2).Width = ((ListView7.Width - ListView7.Columns(0).Width - ListView7.Columns(1).Width) \ 2) - 15
                ListView7.Columns(3).Width = ((ListView7.Width - ListView7.Columns(0).Width - ListView7.Columns(1).Width) \ 2) - 15
            Case 3
                ProgressBar7.Top = ListView3.Top + (ListView3.Height \ 2)
                ProgressBar7.Left = ListView3.Left + (ListView3.Width \ 2) - (ProgressBar7.Width \ 2)
                ListView3.Columns(1).Width = ListView3.Width - ListView3.Columns(0).Width - ListView3.Columns(2).Width - 30
            Case 4
                ListView4.Columns(1).Width = ListView4.Width - ListView4.Columns(0).Width - ListView4.Columns(2).Width - 30
            Case 5
                ' The width guard keeps the tile width above zero on a very narrow list.
                If ListView5.Width > 28 Then ListView5.TileSize = New Size(ListView5.Width - 28, 33)
                ProgressBar3.Top = ListView5.Top + (ListView5.Height \ 2)
                ProgressBar3.Left = ListView5.Left + (ListView5.Width \ 2) - (ProgressBar3.Width \ 2)
                ' Column 0 absorbs whatever width columns 1 to 4 leave, less 30.
                ListView5.Columns(0).Width = ListView5.Width - ListView5.Columns(1).Width - ListView5.Columns(2).Width - ListView5.Columns(3).Width - ListView5.Columns(4).Width - 30
        End Select

        ListView1.EndUpdate()
        ListView1.ResumeLayout()
        ListView3.EndUpdate()
        ListView3.ResumeLayout()
        ListView4.EndUpdate()
        ListView4.ResumeLayout()
        ListView5.EndUpdate()
        ListView5.ResumeLayout()
        ListView7.EndUpdate()
        ListView7.ResumeLayout()
        ListView9.EndUpdate()
        ListView9.ResumeLayout()
    End Function

    ''' <summary>
    ''' Clears the single-file backup settings and sets the window style for scanning. It then runs
    ''' StartRegScans and restores the style only if the scan found items.
    ''' </summary>
    Private Sub ScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanButton.Click
        On Error Resume Next
        ScanButton.Focus()
        saveBackUpinOneF = 0
        PathForOneBackF = ""
        SetWinStyle(0, False)
        StartRegScans()
        If ListView1.Items.Count > 0 Then SetWinStyle(0, True)
        ' When stopwithoneclick is True after the scan returns, the scan view is put back to its
        ' starting state.
        If stopwithoneclick = True Then
            Timer3.Enabled = False
            RegErrorScannStatus = 0
            ListView1.Visible = False
            Panel1.Visible = True
            ProgressBar2.Value = 0
            ListView1.Items.Clear()
            ' AutoScanErrInitCheck is replaced by a new list with checkboxes and five empty
            ' columns, so no checked state from the previous scan carries over.
            AutoScanErrInitCheck = Nothing
            AutoScanErrInitCheck = New System.Windows.Forms.ListView
            AutoScanErrInitCheck.CheckBoxes = True
            AutoScanErrInitCheck.Columns.Add("")
            AutoScanErrInitCheck.Columns.Add("")
            AutoScanErrInitCheck.Columns.Add("")
            AutoScanErrInitCheck.Columns.Add("")
            AutoScanErrInitCheck.Columns.Add("")
            AutoScanErrInitCheck.Items.Clear()
            ComboBox10.SelectedIndex = 0
            ToolStripLabel1.Text = LanguageBD(164) & " " & "0" & " | " & LanguageBD(162) & " 0"

            ' All twelve category indicators are reset to the same image and made visible again.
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

            ' LabelsNameCountErr is pointed at Label16 before AddTextErrCount is called with the
            ' item count, which is 0 after the Clear above.
            JButtState1 = 77
            LabelsNameCountErr = Label16
            AddTextErrCount(ListView1.Items.Count.ToString)
        End If
        ' The flag is cleared on every click, so the next scan starts without the reset unless the
        ' flag is set again.
        stopwithoneclick = False
    End Sub

End Class
