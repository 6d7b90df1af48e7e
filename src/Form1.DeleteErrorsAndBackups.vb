' Deletes the registry entries checked in the scan results and writes INI-style backup files of
' registry data. DeleteErrors walks AutoScanErrInitCheck from last row to first and uses each
' row's Tag to choose between deleting one value and deleting a whole key. It removes each handled
' row, then refreshes the counters. CreateBackupAutomatic saves the same checked rows to
' vBackUPpath using the same Tag grouping, so it must run before DeleteErrors removes them. The
' other two backup functions save one uninstall key or each checked program key. Every function
' uses On Error Resume Next, so a failing step is skipped and the loop goes on.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 on every path; the work shows up only in the registry, the two list views,
    ''' NeedRescanReg and the status labels.
    ''' </summary>
    Function DeleteErrors() As Integer
        ' With errors resumed, a failed DelRegValue or DelRegKeys call is silent and the row is
        ' still removed further down.
        On Error Resume Next
        Dim RegInSFolder As String = ""
        Dim RegInSSource As String
        ' Receives the status of each GetRegValue call; zero is taken to mean the value was read.
        Dim HelpWordsL As Integer = 0
        Dim SelItemCount As Integer = ListView1.CheckedItems.Count
        Dim SelItemCountP As Integer
        ' Counts rows so that DoEvents runs once every third row (1, 2, 3, then back to 0).
        Dim TryFixDB As Integer = 0
        ' Walks from the last index down so that RemoveAt never shifts a row not yet visited; with
        ' 5 rows, removing index 3 leaves 0 to 2 in place.
        For SelItemCountP = AutoScanErrInitCheck.Items.Count - 1 To 0 Step -1
            TryFixDB = TryFixDB + 1
            If TryFixDB < 3 Then
            Else
                ' Lets the window repaint and the progress bar move during a long delete.
                System.Windows.Forms.Application.DoEvents()
                TryFixDB = 0
            End If
            If AutoScanErrInitCheck.Items(SelItemCountP).Checked = True Then
                ' Tags 9, 13, 14, 151, 161, 18, 19 and 21 delete the value named in SubItems(0)
                ' under the key path in SubItems(2). Tags 10, 11, 12, 15, 16, 17 and 20 delete the
                ' whole key in SubItems(2).
                Select Case AutoScanErrInitCheck.Items(SelItemCountP).Tag
                    Case 9
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                        ' Only tags 9, 10 and 11 set NeedRescanReg.
                        NeedRescanReg = 1
                    Case 10
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                        NeedRescanReg = 1
                        ' The number of backslashes in the deleted key's path decides how many
                        ' parent levels are checked. Each check passes ShortKeyOneBackSlash(path,
                        ' 1) to InitOthersRegObect, and a False result deletes
                        ' ShortKeyOneBackSlash(path, 0).
                        Select Case CountCHARstr(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, "\")
                            Case 3
                                ' With three backslashes, only one level above the deleted key is
                                ' checked.
                                If InitOthersRegObect("HKEY_CLASSES_ROOT", ShortKeyOneBackSlash(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, 1), False, 0) = False Then
                                    Call DelRegKeys(ShortKeyOneBackSlash(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, 0), True)
                                End If
                            Case 4
                                ' With four backslashes, the first level is checked here, the same
                                ' way as in the three-backslash case.
                                If InitOthersRegObect("HKEY_CLASSES_ROOT", ShortKeyOneBackSlash(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, 1), False, 0) = False Then
                                    Call DelRegKeys(ShortKeyOneBackSlash(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, 0), True)
                                End If
                                ' Holds the once-shortened path so that the next check reaches one
                                ' level further up.
                                RegInSSource = ShortKeyOneBackSlash(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, 0)
                                If InitOthersRegObect("HKEY_CLASSES_ROOT", ShortKeyOneBackSlash(RegInSSource, 1), False, 0) = False Then
                                    Call DelRegKeys(ShortKeyOneBackSlash(RegInSSource, 0), True)
                                End If
                        End Select
                        ' The entry's own key runs from HKEY_CLASSES_ROOT down to the name in SubItems(0),
                        ' e.g. CLSID\{X} for HKEY_CLASSES_ROOT\CLSID\{X}\Implemented Categories\{Y}.
                        Dim Key10 As String = Mid(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, Len("HKEY_CLASSES_ROOT\") + 1)
                        ' Cuts Key10 just after the first case-insensitive match of "\" plus the
                        ' name. For "CLSID\{X}\Implemented Categories\{Y}" with name "{X}", InStr
                        ' gives 6, and 6 + 3 = 9 leaves "CLSID\{X}". If there is no match, InStr
                        ' gives 0 and only the first Len(name) characters are kept.
                        Key10 = Strings.Left(Key10, InStr(LCase(Key10), "\" & LCase(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)) + Len(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text))
                        ' Reads the entry key's ShellFolder value; HelpWordsL reports whether the
                        ' read worked.
                        RegInSFolder = GetRegValue(RegistryHive.ClassesRoot, Key10, "ShellFolder", HelpWordsL)
                        Dim RegInSFolder2 As String
                        ' A value that was read is kept for the CLSID lookup below; otherwise a
                        ' fixed text is used as the CLSID subkey name.
                        If HelpWordsL = 0 Then
                            RegInSFolder2 = RegInSFolder
                        Else
                            RegInSFolder2 = "Dorretro.com: Welcome :)"
                        End If
                        ' RegInSFolder is reused here for the Source Filter value, with the same
                        ' status handling.
                        RegInSFolder = GetRegValue(RegistryHive.ClassesRoot, Key10, "Source Filter", HelpWordsL)
                        Dim RegInSSource2 As String
                        If HelpWordsL = 0 Then
                            RegInSSource2 = RegInSFolder
                        Else
                            RegInSSource2 = "Dorretro.com: Welcome :)"
                        End If
                        ' The entry key is kept if any listed subkey exists, or if the CLSID named
                        ' by its ShellFolder or Source Filter value exists; otherwise it is
                        ' deleted. Plain Or evaluates every InitKey call, not just the calls up to
                        ' the first True.
                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\InprocServer32") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\InprocServer") Or _
                            InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\DefaultIcon") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\Shell") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\shellex") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\ToolboxBitmap32") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\TypeLib") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\PropertySheetHandlers") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\DropHandler") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\IconHandler") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\LocalServer32") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\DragDropHandlers") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\ProxyStubClsid32") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\ProxyStubClsid") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\Implemented Categories") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\ExtendedErrors") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\0") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\HELPDIR") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\LocalServer") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\Required Categories") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\AsynchronousInterface") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\SynchronousInterface") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\InprocHandler32") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\InprocHandler") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\AutoTreatAs") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\TreatAs") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\AutoConvertTo") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\Forward") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\BaseInterface") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\SupportedExtension") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\PersistentHandler") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\OpenWithProgids") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\OpenWithList") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\CurVer") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\Extensions") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\protocol") Or _
                           InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Key10 & "\protocol") Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & RegInSFolder2) _
                           Or InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & RegInSSource2) Then
                        Else
                            ' Keys that are empty, "ftp" or "Wow6432Node\ftp" are never deleted;
                            ' the test trims and ignores case. The empty check keeps the bare root
                            ' path from reaching DelRegKeys.
                            If Trim(Key10) = "" Or LCase(Trim(Key10)) = LCase("ftp") Or LCase(Trim(Key10)) = LCase("Wow6432Node\ftp") Then
                            Else
                                Call DelRegKeys("HKEY_CLASSES_ROOT\" & Key10, True)
                            End If
                        End If
                    Case 11
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                        NeedRescanReg = 1
                    ' None of the remaining tags sets NeedRescanReg.
                    Case 12
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                    Case 13
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 14
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 15
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                    Case 151
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 16
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                    Case 161
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 17
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                    Case 18
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 19
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                    Case 20
                        Call DelRegKeys(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, True)
                    Case 21
                        Call DelRegValue(AutoScanErrInitCheck.Items(SelItemCountP).SubItems(2).Text, AutoScanErrInitCheck.Items(SelItemCountP).SubItems(0).Text)
                End Select
                ' Adds one step per handled row on Form2's bar. The cap stops Value from going
                ' past Maximum, which the ProgressBar would reject.
                If Form2.ProgressBar1.Value < Form2.ProgressBar1.Maximum Then
                    Form2.ProgressBar1.Value = Form2.ProgressBar1.Value + 1
                End If
                ' The row is removed whatever the deletion returned, because any error was
                ' resumed.
                AutoScanErrInitCheck.Items.RemoveAt(SelItemCountP)
            End If
            ' The ListView1 row at the same index is dropped if it is checked. The Count test
            ' keeps the index in range when ListView1 has fewer rows.
            If ListView1.Items.Count > SelItemCountP Then
                If ListView1.Items(SelItemCountP).Checked = True Then
                    ListView1.Items.RemoveAt(SelItemCountP)
                End If
            End If
        Next
        ' The Form6 label is refreshed only while Form6 is shown; it shows ListView1's remaining
        ' checked count.
        If Form6.Visible = True Then
            Form6.LinkLabel31.Text = LanguageBD(202) & ": " & ListView1.CheckedItems.Count & " " & LanguageBD(196)
        End If
        ' Shows ListView1's total and checked counts after removal, with text from LanguageBD by
        ' index.
        ToolStripLabel1.Text = LanguageBD(164) & " " & ListView1.Items.Count & " | " & LanguageBD(162) & " " & ListView1.CheckedItems.Count
        Return 0
    End Function

    ''' <summary>
    ''' Writes a Data header and one backup record per checked row into the file at vBackUPpath, and
    ''' returns 0. It reads the rows but does not remove them, so DeleteErrors can still use them
    ''' afterwards.
    ''' </summary>
    Function CreateBackupAutomatic() As Integer
        On Error Resume Next
        Dim sOU As Integer = 0
        ' Makes sure the Backup folder under AppPath() exists before any write.
        If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        RestoreFirst = 0
        ' An existing file adds to its count: a stored Errors value of 12 plus 5 checked rows
        ' gives 17. A missing or non-numeric value reads as 0 through Val, and Date and Time are
        ' overwritten.
        If InitFileEX(vBackUPpath) = True Then
            sOU = CInt(Val(sGetINI(vBackUPpath, "Data", "Errors", "0")))
            writeINI(vBackUPpath, "Data", "Errors", (sOU + AutoScanErrInitCheck.CheckedItems.Count).ToString, False)
            writeINI(vBackUPpath, "Data", "Date", Format(Now, "dd.MM.yyyy"), False)
            writeINI(vBackUPpath, "Data", "Time", Format(Now, "H:mm:ss"), False)
        Else
            ' A new file starts its Errors count at the number of checked rows.
            writeINI(vBackUPpath, "Data", "Errors", CStr(AutoScanErrInitCheck.CheckedItems.Count), False)
            writeINI(vBackUPpath, "Data", "Date", Format(Now, "dd.MM.yyyy"), False)
            writeINI(vBackUPpath, "Data", "Time", Format(Now, "H:mm:ss"), False)
        End If
        Dim i As Integer
        ' Walks forward, because this loop removes no rows.
        For i = 0 To AutoScanErrInitCheck.Items.Count - 1
            If AutoScanErrInitCheck.Items(i).Checked = True Then
                ' Uses the same Tag grouping as DeleteErrors. Value tags pass True with
                ' SubItems(0) and SubItems(1), so one value can be saved; key tags pass False with
                ' empty strings, so the whole key is saved.
                Select Case AutoScanErrInitCheck.Items(i).Tag
                    Case 9
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 10
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 11
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 12
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 13
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 14
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 15
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 151
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 16
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 161
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 17
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 18
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 19
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                    Case 20
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, False, "", "", False, 0)
                    Case 21
                        SaveRegBackUP(vBackUPpath, AutoScanErrInitCheck.Items(i).SubItems(2).Text, True, AutoScanErrInitCheck.Items(i).SubItems(0).Text, AutoScanErrInitCheck.Items(i).SubItems(1).Text, False, 0)
                End Select
                ' Moves the same Form2 bar as DeleteErrors, with the same cap at Maximum.
                If Form2.ProgressBar1.Value < Form2.ProgressBar1.Maximum Then
                    Form2.ProgressBar1.Value = Form2.ProgressBar1.Value + 1
                End If
            End If
        Next i
        Return 0
    End Function

    ''' <summary>
    ''' Backs up the key in CurentUninstallS to vBackUPpath, recording CurentUninstallNameS as the
    ''' software name, and returns 0.
    ''' </summary>
    Function CreateBackupUninstallM() As Integer
        On Error Resume Next
        If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        RestoreFirst = 0
        ' With an empty CurentUninstallS nothing is written, but the folder is still made and
        ' RestoreFirst is still reset.
        If CurentUninstallS <> "" Then
            writeINI(vBackUPpath, "Data", "Software", CurentUninstallNameS, False)
            writeINI(vBackUPpath, "Data", "Date", Format(Now, "dd.MM.yyyy"), False)
            writeINI(vBackUPpath, "Data", "Time", Format(Now, "H:mm:ss"), False)
            SaveRegBackUP(vBackUPpath, CurentUninstallS, False, "", "", False, 0)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' For each checked program, from last row to first, picks the next free numbered backup name
    ''' in the folder that vBackUPpath held on entry. It then writes a header and the key from
    ''' SubItems(4) there, and returns 0.
    ''' </summary>
    Function CreateBackupSoftwareM() As Integer
        On Error Resume Next
        If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        RestoreFirst = 0
        Dim i As Integer
        Dim k, l, m As Integer
        Dim SearchKey As String
        ' Keeps the starting folder, because vBackUPpath is overwritten with a file path on each
        ' pass and later names are built from PathName.
        Dim PathName As String = vBackUPpath
        ProgressBSleep = 0
        l = 0
        ' Resets the bar before setting the real Maximum, so an earlier Value cannot carry over.
        ' With 3 checked rows, Maximum becomes 4 and the bar is shown; with 1 row it becomes 2 and
        ' visibility is left unchanged.
        ProgressBar4.Maximum = 1
        ProgressBar4.Value = 0
        ProgressBar4.Maximum = ManualSoftInitCheck.CheckedItems.Count + 1
        If ProgressBar4.Maximum > 2 Then
            ProgressBar4.Visible = True
        End If
        For i = ManualSoftInitCheck.Items.Count - 1 To 0 Step -1
            If ManualSoftInitCheck.Items(i).Checked = True Then
                m = 20000
                ' Tries suffixes 0 to 20000 and stops at the first file name that does not exist
                ' yet.
                For k = 0 To m
                    If Not InitFileEX(PathName & "\" & "Cydetra Software Keys" & " " & k.ToString & ".Backup") Then
                        ' At k = 0 the name without a number is preferred, and " 0" is used only
                        ' when that name is taken. When " 0" already exists, the search moves on
                        ' to " 1", " 2" and so on.
                        If k = 0 Then
                            If Not InitFileEX(PathName & "\" & "Cydetra Software Keys" & ".Backup") Then
                                vBackUPpath = PathName & "\" & "Cydetra Software Keys" & ".Backup"
                            Else
                                vBackUPpath = PathName & "\" & "Cydetra Software Keys" & " " & k.ToString & ".Backup"
                            End If
                        Else
                            vBackUPpath = PathName & "\" & "Cydetra Software Keys" & " " & k.ToString & ".Backup"
                        End If
                        Exit For
                    End If
                    If k > 99999 Then
                        Exit For
                    End If
                Next k
                ' SubItems(4) holds the registry path. A path with no backslash is not saved, yet
                ' the counter below still advances.
                SearchKey = ManualSoftInitCheck.Items(i).SubItems(4).Text
                If InStr(SearchKey, "\") <> 0 Then
                    writeINI(vBackUPpath, "Data", "Software", ManualSoftInitCheck.Items(i).SubItems(1).Text & " (" & ManualSoftInitCheck.Items(i).SubItems(2).Text & ")", False)
                    writeINI(vBackUPpath, "Data", "Date", Format(Now, "dd.MM.yyyy"), False)
                    writeINI(vBackUPpath, "Data", "Time", Format(Now, "H:mm:ss"), False)
                    SaveRegBackUP(vBackUPpath, SearchKey, False, "", "", False, 0)
                End If
                l = l + 1
                ' l counts the checked rows handled and is assigned straight to Value on every
                ' pass.
                ProgressBar4.Value = l
                ProgressBSleep = ProgressBSleep + 1
                ' Above 49 steps, PerformStep runs only on every fifth row; otherwise it runs on
                ' every row. PerformStep adds the bar's Step on top of the Value just set, and the
                ' next assignment of l resets it.
                If ProgressBar4.Maximum > 49 Then
                    If ProgressBSleep < 5 Then
                    Else
                        ProgressBar4.PerformStep()
                        ProgressBSleep = 0
                    End If
                Else
                    ProgressBar4.PerformStep()
                End If
            End If
        Next i
        Return 0
    End Function

End Class
