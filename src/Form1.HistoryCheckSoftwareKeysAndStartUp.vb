' Fills three views of the form from the registry: recent-file and Run-dialog history, the
' top-level software keys, and startup entries. Each method first discards its VReg instances and
' creates new ones. Before every DoSearch it sets RootKey, SubKey, SearchFlags and the recursion
' switches again. Most passes are repeated under Wow6432Node when isWin64 is true. Shared form
' fields (CurrentScan, CurrentSubScan, ScanSoftwareControl, ListNotChangeIfLoad) change between
' the searches, so they mark which pass is running and when a load is in progress. StartUPRunKeys
' then merges entries read from a backup file into the startup list, skipping any that match a row
' already present.
Imports WindowsApplication1.VReg
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Sub History()

        ' Any failing statement is skipped and execution carries on, so a missing key or a failed
        ' search does not stop the later passes.
        On Error Resume Next

            SleepRefresh1 = 0
            ' Each VReg is dropped and replaced with a new instance, so no settings or results
            ' held by the previous instance carry into this run.
            VMRegHistory = Nothing
            VMRegHistory = New VReg
            VMRegHistoryWithList = Nothing
            VMRegHistoryWithList = New VReg
            VMRegHistoryWithProgID = Nothing
            VMRegHistoryWithProgID = New VReg
            VMRegHistoryUserChoice = Nothing
            VMRegHistoryUserChoice = New VReg
            VMRegHistoryRunMRU = Nothing
            VMRegHistoryRunMRU = New VReg

            ProgressBar2.Value = 0
            ' The bar's range is the total subkey count of four locations, added together whether
            ' or not those locations are searched later. For example, 40 FileExts subkeys plus 10
            ' OpenSaveMRU subkeys plus 0 under each Wow6432Node path gives a Maximum of 50. RunMRU
            ' is not counted because it is searched by value name, not by key.
            ProgressBar2.Maximum = GetRegCount(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts", GetCountType.Regkeys) + _
                                   GetRegCount(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU", GetCountType.Regkeys) + _
                                   GetRegCount(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\FileExts", GetCountType.Regkeys) + _
                                   GetRegCount(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU", GetCountType.Regkeys)

            ' A status of 0 ends the method. The check is repeated before each search, so if the
            ' status becomes 0 while one search runs, the remaining searches do not start.
            If RegErrorScannStatus = 0 Then Exit Sub
            ' CurrentScan stays 70 for the whole method, while CurrentSubScan moves through 1, 2
            ' and 3 to mark the FileExts, OpenSaveMRU and RunMRU passes.
            CurrentScan = 70
            CurrentSubScan = 1

            VMRegHistory.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
            ' A non-recursive KEY_NAME search with SearchWithoutValue set covers only the direct
            ' subkeys of SubKey. The only text filter is the empty SearchString.
            VMRegHistory.SearchFlags = SEARCH_FLAGS.KEY_NAME
            VMRegHistory.SubKey = "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts"
            VMRegHistory.SearchString = ""
            VMRegHistory.RecurseSearch = False
            VMRegHistory.SearchWithoutKeys = False
            VMRegHistory.SearchWithoutValue = True
            ' These history searches take CountCore as their thread count, while every other
            ' search in this code passes 0.
            VMRegHistory.SearchThreadCount = CountCore
            VMRegHistory.DoSearch()

            If RegErrorScannStatus = 0 Then Exit Sub
            ' The same instance is reused for the Wow6432Node pass. Every search property is
            ' assigned again, so nothing depends on values left from the first pass.
            If isWin64() Then
                VMRegHistory.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
                VMRegHistory.SearchFlags = SEARCH_FLAGS.KEY_NAME
                VMRegHistory.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\FileExts"
                VMRegHistory.SearchString = ""
                VMRegHistory.RecurseSearch = False
                VMRegHistory.SearchWithoutKeys = False
                VMRegHistory.SearchWithoutValue = True
                VMRegHistory.SearchThreadCount = CountCore
                VMRegHistory.DoSearch()
            End If

            If RegErrorScannStatus = 0 Then Exit Sub
            ' The OpenSaveMRU keys are searched only when NumAutoScaned equals 3. Their subkeys
            ' are still included in the progress maximum above either way.
            If NumAutoScaned = 3 Then

                CurrentSubScan = 2
                VMRegHistory.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
                VMRegHistory.SearchFlags = SEARCH_FLAGS.KEY_NAME
                VMRegHistory.SubKey = "Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU"
                VMRegHistory.SearchString = ""
                VMRegHistory.RecurseSearch = False
                VMRegHistory.SearchWithoutKeys = False
                VMRegHistory.SearchWithoutValue = True
                VMRegHistory.SearchThreadCount = CountCore
                VMRegHistory.DoSearch()

                If RegErrorScannStatus = 0 Then Exit Sub
                If isWin64() Then
                    VMRegHistory.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
                    VMRegHistory.SearchFlags = SEARCH_FLAGS.KEY_NAME
                    VMRegHistory.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU"
                    VMRegHistory.SearchString = ""
                    VMRegHistory.RecurseSearch = False
                    VMRegHistory.SearchWithoutKeys = False
                    VMRegHistory.SearchWithoutValue = True
                    VMRegHistory.SearchThreadCount = CountCore
                    VMRegHistory.DoSearch()
                End If
            End If

            If RegErrorScannStatus = 0 Then Exit Sub
            CurrentSubScan = 3

            VMRegHistoryRunMRU.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
            ' RunMRU entries are searched as values (VALUE_NAME with SearchWithoutKeys set).
            ' SearchThreadCount is never assigned for this instance.
            VMRegHistoryRunMRU.SearchFlags = SEARCH_FLAGS.VALUE_NAME
            VMRegHistoryRunMRU.SubKey = "Software\Microsoft\Windows\CurrentVersion\Explorer\RunMRU"
            VMRegHistoryRunMRU.SearchString = ""
            VMRegHistoryRunMRU.RecurseSearch = False
            VMRegHistoryRunMRU.SearchWithoutKeys = True
            VMRegHistoryRunMRU.SearchWithoutValue = False
            VMRegHistoryRunMRU.DoSearch()

            If RegErrorScannStatus = 0 Then Exit Sub
            If isWin64() Then
                VMRegHistoryRunMRU.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
                VMRegHistoryRunMRU.SearchFlags = SEARCH_FLAGS.VALUE_NAME
                VMRegHistoryRunMRU.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\RunMRU"
                VMRegHistoryRunMRU.SearchString = ""
                VMRegHistoryRunMRU.RecurseSearch = False
                VMRegHistoryRunMRU.SearchWithoutKeys = True
                VMRegHistoryRunMRU.SearchWithoutValue = False
                VMRegHistoryRunMRU.DoSearch()
            End If

    End Sub


    Public Sub SoftwareKeys()
        On Error Resume Next
        ' The displayed software list is cleared before the searches start.
        ListView3.Items.Clear()

        FastGetItemSoftKey = 0

        ' The bar runs as a marquee during the scan. It is switched back to Blocks and hidden once
        ' both passes finish.
        ProgressBar7.Visible = True
        ProgressBar7.Style = ProgressBarStyle.Marquee
        ProgressBar7.Minimum = 0
        ProgressBar7.Maximum = 100
        ProgressBar7.Value = 0

        ' This label is set before ManualSoftInitCheck is replaced, so its counts come from the
        ' list left by the previous run.
        ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count
        ListNotChangeIfLoad = 0
        ' ManualSoftInitCheck becomes a new ListView with five blank columns. It is not added to
        ' any container here. CheckBoxes must be on for its CheckedItems count at the end to carry
        ' meaning.
        ManualSoftInitCheck = Nothing
        ManualSoftInitCheck = New ListView
        ManualSoftInitCheck.Columns.Add("")
        ManualSoftInitCheck.Columns.Add("")
        ManualSoftInitCheck.Columns.Add("")
        ManualSoftInitCheck.Columns.Add("")
        ManualSoftInitCheck.Columns.Add("")
        TextBox3.Text = ""
        ManualSoftInitCheck.CheckBoxes = True
        VMRegSoftwareKeySet = Nothing
        VMRegSoftwareKeySet = New VReg
        VMRegSoftwareKeySet2 = Nothing
        VMRegSoftwareKeySet2 = New VReg

        ' The same four searches run twice in the same order: HKCU Software, HKCU Wow6432Node,
        ' HKLM Software, then HKLM Wow6432Node. The first pass runs with ScanSoftwareControl at 0
        ' and the second with it at 1.
        ScanSoftwareControl = 0

        VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
        VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
        VMRegSoftwareKeySet.SubKey = "Software"
        VMRegSoftwareKeySet.SearchString = ""
        VMRegSoftwareKeySet.RecurseSearch = False
        VMRegSoftwareKeySet.SearchWithoutKeys = False
        VMRegSoftwareKeySet.SearchWithoutValue = True
        ' A thread count of 0 is passed to every software-key search.
        VMRegSoftwareKeySet.SearchThreadCount = 0
        VMRegSoftwareKeySet.DoSearch()
        If isWin64() Then
            VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
            VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
            VMRegSoftwareKeySet.SubKey = "Software\Wow6432Node"
            VMRegSoftwareKeySet.SearchString = ""
            VMRegSoftwareKeySet.RecurseSearch = False
            VMRegSoftwareKeySet.SearchWithoutKeys = False
            VMRegSoftwareKeySet.SearchWithoutValue = True
            VMRegSoftwareKeySet.SearchThreadCount = 0
            VMRegSoftwareKeySet.DoSearch()
        End If
        VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
        VMRegSoftwareKeySet.SubKey = "Software"
        VMRegSoftwareKeySet.SearchString = ""
        VMRegSoftwareKeySet.RecurseSearch = False
        VMRegSoftwareKeySet.SearchWithoutKeys = False
        VMRegSoftwareKeySet.SearchWithoutValue = True
        VMRegSoftwareKeySet.SearchThreadCount = 0
        VMRegSoftwareKeySet.DoSearch()

        If isWin64() Then
            VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
            VMRegSoftwareKeySet.SubKey = "Software\Wow6432Node"
            VMRegSoftwareKeySet.SearchString = ""
            VMRegSoftwareKeySet.RecurseSearch = False
            VMRegSoftwareKeySet.SearchWithoutKeys = False
            VMRegSoftwareKeySet.SearchWithoutValue = True
            VMRegSoftwareKeySet.SearchThreadCount = 0
            VMRegSoftwareKeySet.DoSearch()
        End If
        ' Switching to 1 marks the second pass over the same four locations.
        ScanSoftwareControl = 1
        VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
        VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
        VMRegSoftwareKeySet.SubKey = "Software"
        VMRegSoftwareKeySet.SearchString = ""
        VMRegSoftwareKeySet.RecurseSearch = False
        VMRegSoftwareKeySet.SearchWithoutKeys = False
        VMRegSoftwareKeySet.SearchWithoutValue = True
        VMRegSoftwareKeySet.SearchThreadCount = 0
        VMRegSoftwareKeySet.DoSearch()
        If isWin64() Then
            VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
            VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
            VMRegSoftwareKeySet.SubKey = "Software\Wow6432Node"
            VMRegSoftwareKeySet.SearchString = ""
            VMRegSoftwareKeySet.RecurseSearch = False
            VMRegSoftwareKeySet.SearchWithoutKeys = False
            VMRegSoftwareKeySet.SearchWithoutValue = True
            VMRegSoftwareKeySet.SearchThreadCount = 0
            VMRegSoftwareKeySet.DoSearch()
        End If
        VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
        VMRegSoftwareKeySet.SubKey = "Software"
        VMRegSoftwareKeySet.SearchString = ""
        VMRegSoftwareKeySet.RecurseSearch = False
        VMRegSoftwareKeySet.SearchWithoutKeys = False
        VMRegSoftwareKeySet.SearchWithoutValue = True
        VMRegSoftwareKeySet.SearchThreadCount = 0
        VMRegSoftwareKeySet.DoSearch()

        If isWin64() Then
            VMRegSoftwareKeySet.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegSoftwareKeySet.SearchFlags = SEARCH_FLAGS.KEY_NAME
            VMRegSoftwareKeySet.SubKey = "Software\Wow6432Node"
            VMRegSoftwareKeySet.SearchString = ""
            VMRegSoftwareKeySet.RecurseSearch = False
            VMRegSoftwareKeySet.SearchWithoutKeys = False
            VMRegSoftwareKeySet.SearchWithoutValue = True
            VMRegSoftwareKeySet.SearchThreadCount = 0
            VMRegSoftwareKeySet.DoSearch()
        End If
        ' The counts are read again after both passes, from the new list.
        ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count
        ' Setting this back to 1 closes the window that opened when it was set to 0 at the start.
        ListNotChangeIfLoad = 1
        ProgressBar7.Value = 100
        ProgressBar7.Style = ProgressBarStyle.Blocks
        ProgressBar7.Visible = False
    End Sub

    Public Sub StartUPRunKeys()
        On Error Resume Next
        SetWinStyle(3, True)
        ' Layout and repainting are held off while rows are added. Because of On Error Resume
        ' Next, the matching EndUpdate and ResumeLayout at the end are still reached after a
        ' failing step.
        ListView4.SuspendLayout()
        ListView4.BeginUpdate()
        ListView4.Items.Clear()
        ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
        ListNotChangeIfLoad = 0
        VMRegStartUPRunKey = Nothing
        VMRegStartUPRunKey = New VReg


        VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
        ' The Run and RunOnce keys are searched by value data, with SearchWithoutKeys set and no
        ' recursion. HKLM is searched both natively and under Wow6432Node; HKCU is searched
        ' natively only.
        VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUPRunKey.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        VMRegStartUPRunKey.SearchString = ""
        VMRegStartUPRunKey.RecurseSearch = False
        VMRegStartUPRunKey.SearchWithoutKeys = True
        VMRegStartUPRunKey.SearchWithoutValue = False
        VMRegStartUPRunKey.SearchThreadCount = 0
        VMRegStartUPRunKey.DoSearch()
        If isWin64() Then
            VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUPRunKey.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
            VMRegStartUPRunKey.SearchString = ""
            VMRegStartUPRunKey.RecurseSearch = False
            VMRegStartUPRunKey.SearchWithoutKeys = True
            VMRegStartUPRunKey.SearchWithoutValue = False
            VMRegStartUPRunKey.SearchThreadCount = 0
            VMRegStartUPRunKey.DoSearch()
        End If

        VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUPRunKey.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
        VMRegStartUPRunKey.SearchString = ""
        VMRegStartUPRunKey.RecurseSearch = False
        VMRegStartUPRunKey.SearchWithoutKeys = True
        VMRegStartUPRunKey.SearchWithoutValue = False
        VMRegStartUPRunKey.SearchThreadCount = 0
        VMRegStartUPRunKey.DoSearch()
        If isWin64() Then
            VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUPRunKey.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce"
            VMRegStartUPRunKey.SearchString = ""
            VMRegStartUPRunKey.RecurseSearch = False
            VMRegStartUPRunKey.SearchWithoutKeys = True
            VMRegStartUPRunKey.SearchWithoutValue = False
            VMRegStartUPRunKey.SearchThreadCount = 0
            VMRegStartUPRunKey.DoSearch()
        End If

        VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUPRunKey.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        VMRegStartUPRunKey.SearchString = ""
        VMRegStartUPRunKey.RecurseSearch = False
        VMRegStartUPRunKey.SearchWithoutKeys = True
        VMRegStartUPRunKey.SearchWithoutValue = False
        VMRegStartUPRunKey.SearchThreadCount = 0
        VMRegStartUPRunKey.DoSearch()
        VMRegStartUPRunKey.RootKey = ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartUPRunKey.SearchFlags = SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUPRunKey.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
        VMRegStartUPRunKey.SearchString = ""
        VMRegStartUPRunKey.RecurseSearch = False
        VMRegStartUPRunKey.SearchWithoutKeys = True
        VMRegStartUPRunKey.SearchWithoutValue = False
        VMRegStartUPRunKey.SearchThreadCount = 0
        VMRegStartUPRunKey.DoSearch()
        ' Shortcuts in the all-users and current-user startup folders are added with these two
        ' location labels. The backup merge below maps file paths onto the same labels.
        GetStartUpLNK(GetSpecialFolderPath(Folder.CSIDL_COMMON_STARTUP), "StartUP Folder\All User")
        GetStartUpLNK(Environment.GetFolderPath(Environment.SpecialFolder.Startup), "StartUP Folder\Current User")
        ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count

        Dim q2 As StreamReader
        Dim i As Integer
        Dim z As Integer
        Dim j1() As String
        Dim j2() As String
        Dim j3() As String
        Dim Findfun As Integer = 0
        Dim n As System.Drawing.Icon = Nothing

        ' The backup file is read whole from the Backup folder under AppPath and split into
        ' records.
        q2 = New StreamReader(AppPath() & "Backup\Cydetra StartUP Manager.Backup")
        ' Records are split on the first character of the line end (vbCr on Windows, vbLf under
        ' Mono). With CRLF line ends each later record keeps a leading vbLf, which is why the path
        ' check below strips vbLf before taking the parent folder.
        j1 = q2.ReadToEnd.Split(Environment.NewLine.Chars(0))

        ' The loop stops one short of the last split piece, so any text after the final line break
        ' is not processed.
        For i = 0 To UBound(j1) - 1
            If Trim(j1(i)) <> "" Then
                ' A record is used only when it has exactly five fields separated by the "‡¦‡"
                ' marker. Fields 0, 1, 2 and 4 are read here.
                j2 = Split(j1(i), "‡¦‡")
                If UBound(j2) = 4 Then
                    ' The location field is split on "|". Its first part is the location shown in
                    ' the list, and the next two parts are carried into the row's Tag.
                    j3 = Split(j2(0), "|")
                    ' A location holding a drive path is compared, case-insensitively, with the
                    ' parent folders of the two startup folders. A match is replaced by the label
                    ' used at 305 and 306, so backup rows compare equal to live startup-folder
                    ' rows in the duplicate check below.
                    If InStr(j3(0), ":\") <> 0 Then
                        Select Case LCase(My.Computer.FileSystem.GetParentPath(Replace(j3(0), vbLf, "")))
                            Case LCase(GetSpecialFolderPath(Folder.CSIDL_COMMON_STARTUP))
                                j3(0) = "StartUP Folder\All User"
                            Case LCase(GetSpecialFolderPath(Folder.CSIDL_STARTUP))
                                j3(0) = "StartUP Folder\Current User"
                        End Select
                    End If
                    ' Only records whose last field is "1" are merged into the list.
                    If j2(4) = "1" Then
                        ' The image is added before the duplicate check, and the new row takes the
                        ' last image index (Images.Count - 1). That is why the image has to be
                        ' added first. A skipped record still adds an image. Both the file's own
                        ' icon and the fallback from ImageList2 are tinted DimGray at 0.3.
                        If InitFileEX(CorectStr(j2(2))) Then
                            n = Drawing.Icon.ExtractAssociatedIcon(CorectStr(j2(2)))
                            Dim nb As Drawing.Bitmap = n.ToBitmap
                            ImageList5ForSrartUp.Images.Add(Tint(nb, Color.DimGray, 0.3F))
                            ' The extracted icon and its bitmap are disposed once Tint has been
                            ' called on the bitmap.
                            nb.Dispose()
                            n.Dispose()
                        Else
                            ImageList5ForSrartUp.Images.Add(Tint(ImageList2.Images(0), Color.DimGray, 0.3F))
                        End If
                        Findfun = 0

                        ' A row counts as a duplicate when its name, command and location all
                        ' match the record after trimming and lowercasing. One full match sets
                        ' Findfun and skips the add.
                        For z = 0 To ListView4.Items.Count - 1
                            If ListView4.Items(z).Text.ToLower.Trim = j2(1).ToLower.Trim Then
                                If ListView4.Items(z).SubItems(1).Text.ToLower.Trim = j2(2).ToLower.Trim Then
                                    If ListView4.Items(z).SubItems(2).Text.ToLower.Trim = j3(0).ToLower.Trim Then
                                        Findfun = 1
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        If Findfun = 0 Then
                            ListView4.Items.Add(j2(1), ImageList5ForSrartUp.Images.Count - 1)
                            ' SubItems.Add(1) first creates a subitem with the text "1", which is
                            ' then replaced by the command path. The location is added the same
                            ' way at the next line.
                            ListView4.Items(ListView4.Items.Count - 1).SubItems.Add(1).Text = j2(2)
                            ListView4.Items(ListView4.Items.Count - 1).SubItems.Add(2).Text = j3(0)
                            ListView4.Items(ListView4.Items.Count - 1).SubItems(1).Tag = "7"
                            ' The Tag rebuilds a "‡¦‡"-separated record from the name, command,
                            ' mapped location, the two extra location parts and a final "1".
                            ListView4.Items(ListView4.Items.Count - 1).SubItems(2).Tag = j2(1) & "‡¦‡" & j2(2) & "‡¦‡" & j3(0) & "‡¦‡" & j3(1) & "‡¦‡" & j3(2) & "‡¦‡" & "1"
                            ' The indent and the DimGray text set rows restored from the backup
                            ' apart from the live entries above them.
                            ListView4.Items(ListView4.Items.Count - 1).IndentCount = 1
                            ListView4.Items(ListView4.Items.Count - 1).ForeColor = Color.DimGray
                        End If
                        ' The count label is refreshed after each record the loop handles, not
                        ' only after the loop.
                        ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count
                    End If
                End If
            End If
        Next

        ' The reader is closed before the list is released for layout and ListNotChangeIfLoad
        ' returns to 1.
        q2.Close()
        SetWinStyle(3, True)
        ListView4.EndUpdate()
        ListView4.ResumeLayout()
        ListNotChangeIfLoad = 1
    End Sub

End Class
