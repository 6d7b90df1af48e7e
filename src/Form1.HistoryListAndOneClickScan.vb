' Shows registry results in ListView7 and runs the one-click automatic scan that is driven from
' Form6. The ListView7 handlers keep the count labels current and open regedit at the key in the
' selected row. StartFullOneClik saves three settings arrays, overwrites them with the preset
' chosen in Form6.ComboBox9, runs the scan groups that are switched on, then puts the saved values
' back and sets Form6 up for either a countdown or a finished state. StopOneClickAutoScan stops
' and releases the VMReg scanner objects it names and resets the scan flags and buttons.
' OneClickAutoRescanReg reruns two registry categories and uses the result counts to decide
' whether Form6 starts another countdown.
Imports System.Deployment.Application
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ListView7_ItemChecked(sender As Object, e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView7.ItemChecked
        ' The labels are only recalculated while ListNotChangeIfLoad is 1, so item checks made
        ' while it holds another value leave both labels unchanged.
        If ListNotChangeIfLoad = 1 Then
            ToolStripLabel3.Text = LanguageBD(164) & " " & ListView7.Items.Count & " | " & LanguageBD(162) & " " & ListView7.CheckedItems.Count
            ' Form6's summary link is only updated while that window is open, and it shows the
            ' checked count alone.
            If Form6.Visible Then Form6.LinkLabel33.Text = LanguageBD(204) & ": " & ListView7.CheckedItems.Count & " " & LanguageBD(197)
        End If
    End Sub

    Private Sub ListView7_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView7.MouseDoubleClick
        ' With no row selected, SelectedIndices(0) throws inside the registry writes and Resume
        ' Next skips that statement, so regedit still starts but LastKey keeps its old value.
        On Error Resume Next
        ' regedit reads LastKey when it starts, so a running copy is closed first so that the new
        ' one opens at the chosen key. Exit For stops after the first process it kills.
        For Each uProc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("regedit")
            If LCase(uProc.ProcessName) = LCase("regedit") Then
                uProc.Kill()
                Exit For
            End If
        Next

        ' Column 3 of the row holds the key path. When the major OS version is 6 or higher the
        ' path is stored unchanged. On older versions it gets the "My Computer\" prefix, for
        ' example "HKEY_CURRENT_USER\Software\X" becomes "My
        ' Computer\HKEY_CURRENT_USER\Software\X".
        If Val(GetOSv()) >= 6 Then
            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", ListView7.Items(ListView7.SelectedIndices(0)).SubItems(3).Text, Microsoft.Win32.RegistryValueKind.String)
        Else
            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", "My Computer\" & ListView7.Items(ListView7.SelectedIndices(0)).SubItems(3).Text, Microsoft.Win32.RegistryValueKind.String)
        End If
        Process.Start("regedit.exe")
    End Sub
#Region "НЕОБХОДИМЫЕ ПРИБЛУДЫ ДЛЯ ВКЛАДКИ РЕЕСТР"

#End Region

    Public Sub StartFullOneClik()
        On Error Resume Next
        Dim i As Integer
        ' The backups have 12, 61 and 34 slots and match SettingAPP(4..15), ScanDiskList(0..60)
        ' and ScanHistoryCheck(0..33). SettingAPP is stored shifted down by 4, so slot 0 holds
        ' SettingAPP(4).
        Dim SavedSettingAPP(11) As String
        Dim SavedScanDiskList(60) As String
        Dim SavedScanHistoryCheck(33) As String
        ' The sequence only runs while Form6 is visible. Returning here happens before any setting
        ' is overwritten, so nothing needs restoring.
        If Not Form6.Visible Then Exit Sub
        NumRescan = CInt(Val(SettingAPP(34)))
        For i = 4 To 15
            SavedSettingAPP(i - 4) = SettingAPP(i)
        Next
        For i = 0 To 60
            SavedScanDiskList(i) = ScanDiskList(i)
        Next
        For i = 0 To 33
            SavedScanHistoryCheck(i) = ScanHistoryCheck(i)
        Next
        Dim Parts() As String
        ' Preset 0 switches off settings 4, 5 and 15 and switches on the rest. Preset 1 switches
        ' on all of 4..15. Preset 2 leaves the user's current choices in place. Presets 0 and 1
        ' set the disk and history lists the same way.
        Select Case Form6.ComboBox9.SelectedIndex
            Case 0
                For i = 4 To 15
                    Select Case i
                        Case 4, 5, 15
                            SettingAPP(i) = "0"
                        Case Else
                            SettingAPP(i) = "1"
                    End Select
                Next
                For i = 0 To 60
                    ' Each disk entry is pipe-delimited and its first field is the category
                    ' number. Entries for category 1 or 5–14 become enabled, for example "7|0|..."
                    ' becomes "7|1|...". Any other category is disabled, for example "3|1|..."
                    ' becomes "3|0|...". Replace acts on every occurrence of the pattern in the
                    ' entry.
                    Parts = Split(ScanDiskList(i), "|")
                    Select Case Parts(0)
                        Case 1, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14
                            ScanDiskList(i) = Replace(ScanDiskList(i), "|0|", "|1|")
                        Case Else
                            ScanDiskList(i) = Replace(ScanDiskList(i), "|1|", "|0|")
                    End Select
                Next
                ' Every history check is turned on except index 2, which is forced off.
                For i = 0 To 33
                    If i = 2 Then
                        ScanHistoryCheck(i) = "0"
                    Else
                        ScanHistoryCheck(i) = "1"
                    End If
                Next
            Case 1
                For i = 4 To 15
                    SettingAPP(i) = "1"
                Next
                For i = 0 To 60
                    Parts = Split(ScanDiskList(i), "|")
                    Select Case Parts(0)
                        Case 1, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14
                            ScanDiskList(i) = Replace(ScanDiskList(i), "|0|", "|1|")
                        Case Else
                            ScanDiskList(i) = Replace(ScanDiskList(i), "|1|", "|0|")
                    End Select
                Next
                For i = 0 To 33
                    If i = 2 Then
                        ScanHistoryCheck(i) = "0"
                    Else
                        ScanHistoryCheck(i) = "1"
                    End If
                Next
            Case 2
        End Select

        ' SettingAPP(28), (29) and (30) choose the registry, disk and history groups. AutoScanOk
        ' is checked again before each group, so if it becomes nonzero during one group, the later
        ' groups are skipped.
        If SettingAPP(28) = "1" Then
            If AutoScanOk = 0 Then StartRegScans()
        End If
        If SettingAPP(29) = "1" Then
            If AutoScanOk = 0 Then StartDiskCScans()
        End If
        If SettingAPP(30) = "1" Then
            If AutoScanOk = 0 Then StartHistoryScans()
        End If

        ' The saved values are copied back so that the preset only lasts for this run. Because of
        ' Resume Next, this still happens if a scan call raised an error.
        For i = 4 To 15
            SettingAPP(i) = SavedSettingAPP(i - 4)
        Next
        For i = 0 To 60
            ScanDiskList(i) = SavedScanDiskList(i)
        Next
        For i = 0 To 33
            ScanHistoryCheck(i) = SavedScanHistoryCheck(i)
        Next
        UpdateDCInfo()
        Form6.Timer3.Enabled = False
        ' Form6 is only switched to its next state when AutoScanStopUser is 0. Otherwise the
        ' window stays as the stop left it.
        If AutoScanStopUser = 0 Then
            ' When auto-delete (SettingAPP(31)) is on and any result list has items, a countdown
            ' starts from SettingAPP(33), for example "10" shows 10 in Label3. Form6.Timer2 runs
            ' the countdown and CurAutoOperation becomes 1. If nothing was found, or auto-delete
            ' is off, CurAutoOperation becomes 3 and the finished text is shown.
            If SettingAPP(31) = "1" Then
                If ListView1.Items.Count > 0 Or ListView7.Items.Count > 0 Or ListView9.Items.Count > 0 Then
                    TimeToDel = CInt(Val(SettingAPP(33)))
                    Form6.Label2.Text = LanguageBD(189)
                    Form6.Label3.Text = TimeToDel
                    ' Label3 is placed just after the end of Label2's text, overlapping it by 5
                    ' pixels, so the number reads as part of the sentence.
                    Form6.Label3.Left = Form6.Label2.Left + Form6.Label2.Width - 5
                    Form6.Label3.Visible = True
                    Form6.Button10.Text = LanguageBD(240)
                    CurAutoOperation = 1
                    Form6.Button10.Visible = True
                    Form6.Label3.Visible = True
                    Form6.Timer2.Enabled = True
                    Form6.ProgressBar3.Visible = True
                    Form6.Label5.Visible = True
                Else
                    Form6.Label2.Text = LanguageBD(241)
                    Form6.Button10.Visible = False
                    CurAutoOperation = 3
                End If
            Else
                Form6.Label2.Text = LanguageBD(241)
                Form6.Button10.Visible = False
                Form6.ProgressBar3.Visible = True
                Form6.Label5.Visible = True
                Form6.Button15.Visible = True
                CurAutoOperation = 3
            End If
        End If
    End Sub

    Public Sub StopOneClickAutoScan()
        On Error Resume Next
        ' Each scanner below is stopped and then set to Nothing, so code that checks IsNot Nothing
        ' treats it as gone and a later scan builds a new one.
        Timer3.Enabled = False
        RegErrorScannStatus = 0
        If VMRegCount IsNot Nothing Then VMRegCount.StopSearch() : VMRegCount = Nothing
        If VMRegExt IsNot Nothing Then VMRegExt.StopSearch() : VMRegExt = Nothing
        If VMRegShellEX_COM IsNot Nothing Then VMRegShellEX_COM.StopSearch() : VMRegShellEX_COM = Nothing
        If VMRegShellEX_COM2 IsNot Nothing Then VMRegShellEX_COM2.StopSearch() : VMRegShellEX_COM2 = Nothing
        If VMRegShell_COM IsNot Nothing Then VMRegShell_COM.StopSearch() : VMRegShell_COM = Nothing
        If VMRegShellEX_FTYPE IsNot Nothing Then VMRegShellEX_FTYPE.StopSearch() : VMRegShellEX_FTYPE = Nothing
        If VMRegOpenWithList_FTYPEd IsNot Nothing Then VMRegOpenWithList_FTYPEd.StopSearch() : VMRegOpenWithList_FTYPEd = Nothing
        If VMRegShellNew_FTYPEd IsNot Nothing Then VMRegShellNew_FTYPEd.StopSearch() : VMRegShellNew_FTYPEd = Nothing
        If VMRegShellEX_FTYPE2 IsNot Nothing Then VMRegShellEX_FTYPE2.StopSearch() : VMRegShellEX_FTYPE2 = Nothing
        If VMRegShell_FTYPE IsNot Nothing Then VMRegShell_FTYPE.StopSearch() : VMRegShell_FTYPE = Nothing
        If VMRegTypeLib_COM2 IsNot Nothing Then VMRegTypeLib_COM2.StopSearch() : VMRegTypeLib_COM2 = Nothing
        If VMRegAppPath IsNot Nothing Then VMRegAppPath.StopSearch() : VMRegAppPath = Nothing
        If VMRegStartUP IsNot Nothing Then VMRegStartUP.StopSearch() : VMRegStartUP = Nothing
        If VMRegSharedDll IsNot Nothing Then VMRegSharedDll.StopSearch() : VMRegSharedDll = Nothing
        If VMRegUninstall IsNot Nothing Then VMRegUninstall.StopSearch() : VMRegUninstall = Nothing
        If VMRegUninstall2 IsNot Nothing Then VMRegUninstall2.StopSearch() : VMRegUninstall2 = Nothing
        If VMRegMSI IsNot Nothing Then VMRegMSI.StopSearch() : VMRegMSI = Nothing

        If VMRegHistory IsNot Nothing Then VMRegHistory.StopSearch() : VMRegHistory = Nothing
        If VMRegHistoryWithList IsNot Nothing Then VMRegHistoryWithList.StopSearch() : VMRegHistoryWithList = Nothing
        If VMRegHistoryWithProgID IsNot Nothing Then VMRegHistoryWithProgID.StopSearch() : VMRegHistoryWithProgID = Nothing
        If VMRegHistoryUserChoice IsNot Nothing Then VMRegHistoryUserChoice.StopSearch() : VMRegHistoryUserChoice = Nothing
        If VMRegHistoryRunMRU IsNot Nothing Then VMRegHistoryRunMRU.StopSearch() : VMRegHistoryRunMRU = Nothing

        If VMRegStartMenu IsNot Nothing Then VMRegStartMenu.StopSearch() : VMRegStartMenu = Nothing
        If VMRegFont IsNot Nothing Then VMRegFont.StopSearch() : VMRegFont = Nothing
        If VMRegHelp IsNot Nothing Then VMRegHelp.StopSearch() : VMRegHelp = Nothing
        If VMRegMedia IsNot Nothing Then VMRegMedia.StopSearch() : VMRegMedia = Nothing
        If VMRegMedia1 IsNot Nothing Then VMRegMedia1.StopSearch() : VMRegMedia1 = Nothing
        If VMRegMedia2 IsNot Nothing Then VMRegMedia2.StopSearch() : VMRegMedia2 = Nothing
        If VMRegDeepScan IsNot Nothing Then VMRegDeepScan.StopSearch() : VMRegDeepScan = Nothing
        If VMRegDeepScan1 IsNot Nothing Then VMRegDeepScan1.StopSearch() : VMRegDeepScan1 = Nothing
        If VMRegSoftwareKeySet IsNot Nothing Then VMRegSoftwareKeySet.StopSearch() : VMRegSoftwareKeySet = Nothing
        If VMRegSoftwareKeySet2 IsNot Nothing Then VMRegSoftwareKeySet2.StopSearch() : VMRegSoftwareKeySet2 = Nothing
        If VMRegStartUPRunKey IsNot Nothing Then VMRegStartUPRunKey.StopSearch() : VMRegStartUPRunKey = Nothing
        If VMRegUnistallManagers IsNot Nothing Then VMRegUnistallManagers.StopSearch() : VMRegUnistallManagers = Nothing
        If VMRegManualFind IsNot Nothing Then VMRegManualFind.StopSearch() : VMRegManualFind = Nothing
        If VMRegHistoryFind IsNot Nothing Then VMRegHistoryFind.StopSearch() : VMRegHistoryFind = Nothing

        If VMReg IsNot Nothing Then VMReg.StopSearch() : VMReg = Nothing
        If VMReg1 IsNot Nothing Then VMReg1.StopSearch() : VMReg1 = Nothing


        ' After the registry scanners stop, the registry tab's progress label is hidden and its
        ' button text and JButtState1 go back to the idle values.
        Label1.Text = "" : Label1.Visible = False
        Label36.Text = LanguageBD(187)
        ScanButton.Text = LanguageBD(147)
        JButtState1 = 1

        ' The disk-clean and history scans are reset the same way: status flag to 0, work stopped,
        ' button text back to the idle string.
        DiskCleanScannStatus = 0
        StopFingFileAndFolder()
        Button39.Text = LanguageBD(147)

        HistoryScannStatus = 0
        If VMRegHistoryFind IsNot Nothing Then VMRegHistoryFind.StopSearch() : VMRegHistoryFind = Nothing
        Button40.Text = LanguageBD(147)
    End Sub

    Public Sub OneClickAutoRescanReg()
        On Error Resume Next
        ' Form6's countdown timer is turned off first so that it cannot fire while the rescan
        ' replaces ListView1's contents.
        Form6.Timer2.Enabled = False
        JButtState1 = 77 : Label1.Visible = True : ScanButton.Text = LanguageBD(185) : RegErrorScannStatus = 1
        ' AutoScanErrInitCheck is replaced by a fresh hidden ListView with checkboxes and five
        ' blank columns, so no entries from the previous scan carry over.
        Panel1.Visible = True : ProgressBar2.Value = 0 : ListView1.Items.Clear() : AutoScanErrInitCheck = Nothing : AutoScanErrInitCheck = New ListView : AutoScanErrInitCheck.CheckBoxes = True : AutoScanErrInitCheck.Columns.Add("") : AutoScanErrInitCheck.Columns.Add("") : AutoScanErrInitCheck.Columns.Add("") : AutoScanErrInitCheck.Columns.Add("") : AutoScanErrInitCheck.Columns.Add("") : AutoScanErrInitCheck.Items.Clear()
        ComboBox10.SelectedIndex = 0 : ToolStripLabel1.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ' All twelve category icons go back to the unchecked image before any category runs.
        PictureBox19.Image = My.Resources.checkbox1a : PictureBox20.Image = My.Resources.checkbox1a : PictureBox21.Image = My.Resources.checkbox1a : PictureBox22.Image = My.Resources.checkbox1a : PictureBox23.Image = My.Resources.checkbox1a : PictureBox24.Image = My.Resources.checkbox1a : PictureBox25.Image = My.Resources.checkbox1a : PictureBox26.Image = My.Resources.checkbox1a : PictureBox27.Image = My.Resources.checkbox1a : PictureBox28.Image = My.Resources.checkbox1a : PictureBox29.Image = My.Resources.checkbox1a : PictureBox30.Image = My.Resources.checkbox1a
        ' The registry ignore list is loaded into memory before scanning.
        GetIgnore(AppPath() & "Data\RegIgnore.joyo", IgnoredLoad.InMemory, 0)

        ' Only categories 0 and 1 run here. Each line runs only while RegErrorScannStatus is still
        ' 1, so if the flag is cleared during ActiveXCOM, for example by StopOneClickAutoScan,
        ' FileTyped is skipped. Timer3 runs only while a category is scanning, and the category's
        ' icon shows an arrow until it finishes.
        If RegErrorScannStatus = 1 Then Timer3.Enabled = True : CurrentSearchCategory = 0 : PictureBox19.Image = My.Resources.arrow1 : Label36.Text = Label4.Text & ":" : Label1.Left = Label36.Left + Label36.Width - 2 : Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30 : templbl = LanguageBD(190) & " " & Label4.Text : Form6.Label2.Text = LanguageBD(190) & " " & Label4.Text : templbl = Form6.Label2.Text : ActiveXCOM() : Timer3.Enabled = False : PictureBox19.Visible = True : PictureBox19.Image = My.Resources.checkbox1
        If RegErrorScannStatus = 1 Then Timer3.Enabled = True : CurrentSearchCategory = 1 : PictureBox20.Image = My.Resources.arrow1 : Label36.Text = Label5.Text & ":" : Label1.Left = Label36.Left + Label36.Width - 2 : Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30 : templbl = LanguageBD(190) & " " & Label5.Text : Form6.Label2.Text = LanguageBD(190) & " " & Label5.Text : templbl = Form6.Label2.Text : FileTyped() : Timer3.Enabled = False : PictureBox20.Visible = True : PictureBox20.Image = My.Resources.checkbox1
        If RegErrorScannStatus = 1 Then Label1.Visible = False : Label36.Text = LanguageBD(186)

        ' The scan state is reset whether or not both categories ran.
        RegErrorScannStatus = 0 : ScanButton.Text = LanguageBD(147) : JButtState1 = 1

        TimeToDel = Val(SettingAPP(33))
        Form6.Timer3.Enabled = False
        CurAutoOperation = 1
        ' If the rescan found registry errors, Form6's progress bar is reset to a 0–100 block bar
        ' and the delete countdown restarts from SettingAPP(33) with CurAutoOperation set to 1.
        If ListView1.Items.Count > 0 Then
            NoFoundAll = 0
            Form6.Label2.Text = LanguageBD(241)
            Form6.ProgressBar3.Visible = True
            Form6.ProgressBar3.Refresh()
            Form6.ProgressBar3.Style = ProgressBarStyle.Blocks
            Form6.ProgressBar3.Minimum = 0
            Form6.ProgressBar3.Maximum = 100
            Form6.ProgressBar3.Value = 0
            Form6.Label2.Text = LanguageBD(189)
            Form6.Label3.Left = Form6.Label2.Left + Form6.Label2.Width - 5
            Form6.Label3.Text = TimeToDel
            Form6.Button10.Visible = True
            Form6.Label3.Visible = True
            Form6.Timer2.Enabled = True
        Else
            Form6.Label2.Text = LanguageBD(241)
            Form6.Button10.Visible = False
            Form6.Label3.Visible = False
            ' If the rescan found no registry errors, NoFoundAll is 0 when items are still checked
            ' in ListView7 or ListView9, and 7 otherwise.
            If ListView7.CheckedItems.Count > 0 Or ListView9.CheckedItems.Count > 0 Then
                NoFoundAll = 0
            Else
                NoFoundAll = 7
            End If
        End If
    End Sub
End Class
