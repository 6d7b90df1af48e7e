' Scans Windows registry entries for references to files that cannot be found, and separately
' prepares the uninstall-manager view. UninstallManagers empties the uninstall list, its icon
' lists, counters and progress bar. It then runs VReg key-name searches over the Installer
' UserData and Uninstall keys of both hives, adding the Wow6432Node branches only on 64-bit
' Windows. Most Check functions take one registry entry and decode an environment path from it.
' They test a drive-rooted path with InitFileEX2 and CheckWithExtension, or a bare name with
' CheckInSysPath, and add a blank or unresolved entry to ListView1 with a LanguageBD message.
' Every routine runs under On Error Resume Next, so a failing statement is skipped and the scan
' goes on.
Imports WindowsApplication1.Module1
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears everything the uninstall view shows before a new pass, so rows and icons from an
    ''' earlier run do not pile up. ProgressBar3.Maximum is set from the subkey counts before any
    ''' search starts, and Mass and INSTALERD are reset to their starting state before the searches
    ''' run.
    ''' </summary>
    Public Sub UninstallManagers()
        ' Any statement that throws is skipped, including a failing registry search, and execution
        ' continues with the next line.
        On Error Resume Next
        ListView5.Items.Clear()
        ImageList5IconFile2.Images.Clear()
        ImageList5IconFile.Images.Clear()

        VirtualLVUninstallM = Nothing
        ' A fresh Collection replaces the old one, and the following Clear leaves it empty in
        ' either case.
        VirtualLVUninstallM = New Collection
        VirtualLVUninstallM.Clear()

        ' Both counts are zero at this point because the collection and the list were just
        ' emptied.
        ToolStripLabel6.Text = LanguageBD(164) & " " & VirtualLVUninstallM.Count & " | " & LanguageBD(391) & " " & ListView5.Items.Count
        TextBox2.Text = ""
        ProgressBar3.Value = 0
        ' The maximum is the sum of subkey counts under four Uninstall locations: native and
        ' Wow6432Node in HKLM and HKCU. All four are counted whatever isWin64 returns. For
        ' example, 120 + 15 + 80 + 0 gives a maximum of 235.
        ProgressBar3.Maximum = GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys)

        Mass = 0
        ReDim INSTALERD(1)

        ' Each MSI search gets a new VReg instance. Each uses key-name matching with an empty
        ' search string, one level only, and SearchWithoutValue True. The native HKLM path runs
        ' first, then its Wow6432Node twin only on 64-bit systems.
        VMRegMSI = Nothing
        VMRegMSI = New VReg
        VMRegMSI.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegMSI.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMSI.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData"
        VMRegMSI.SearchString = ""
        VMRegMSI.RecurseSearch = False
        VMRegMSI.SearchWithoutKeys = False
        VMRegMSI.SearchWithoutValue = True
        VMRegMSI.SearchThreadCount = 0
        VMRegMSI.DoSearch()
        If isWin64() Then
            VMRegMSI = Nothing
            VMRegMSI = New VReg
            VMRegMSI.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegMSI.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegMSI.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Installer\UserData"
            VMRegMSI.SearchString = ""
            VMRegMSI.RecurseSearch = False
            VMRegMSI.SearchWithoutKeys = False
            VMRegMSI.SearchWithoutValue = True
            VMRegMSI.SearchThreadCount = 0
            VMRegMSI.DoSearch()
        End If
        VMRegMSI = Nothing
        VMRegMSI = New VReg
        ' The same pair of searches runs against HKEY_CURRENT_USER.
        VMRegMSI.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegMSI.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMSI.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData"
        VMRegMSI.SearchString = ""
        VMRegMSI.RecurseSearch = False
        VMRegMSI.SearchWithoutKeys = False
        VMRegMSI.SearchWithoutValue = True
        VMRegMSI.SearchThreadCount = 0
        VMRegMSI.DoSearch()
        If isWin64() Then
            VMRegMSI = Nothing
            VMRegMSI = New VReg
            VMRegMSI.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegMSI.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegMSI.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Installer\UserData"
            VMRegMSI.SearchString = ""
            VMRegMSI.RecurseSearch = False
            VMRegMSI.SearchWithoutKeys = False
            VMRegMSI.SearchWithoutValue = True
            VMRegMSI.SearchThreadCount = 0
            VMRegMSI.DoSearch()
        End If
        'Uninstallmanagers 
        VMRegUnistallManagers = Nothing
        ' Unlike the MSI searches, one VReg instance is reused for every Uninstall search. Only
        ' RootKey and SubKey differ across the up to four DoSearch calls, which run in the order
        ' HKLM, HKLM Wow6432Node, HKCU, HKCU Wow6432Node.
        VMRegUnistallManagers = New VReg
        VMRegUnistallManagers.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegUnistallManagers.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegUnistallManagers.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        VMRegUnistallManagers.SearchString = ""
        VMRegUnistallManagers.RecurseSearch = False
        VMRegUnistallManagers.SearchWithoutKeys = False
        VMRegUnistallManagers.SearchWithoutValue = True
        VMRegUnistallManagers.SearchThreadCount = 0
        VMRegUnistallManagers.DoSearch()
        If isWin64() Then
            ' On 64-bit Windows the 32-bit registry view under Wow6432Node is searched as well; on
            ' 32-bit systems this block is skipped.
            VMRegUnistallManagers.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegUnistallManagers.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegUnistallManagers.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"
            VMRegUnistallManagers.SearchString = ""
            VMRegUnistallManagers.RecurseSearch = False
            VMRegUnistallManagers.SearchWithoutKeys = False
            VMRegUnistallManagers.SearchWithoutValue = True
            VMRegUnistallManagers.SearchThreadCount = 0
            VMRegUnistallManagers.DoSearch()
        End If

        VMRegUnistallManagers.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegUnistallManagers.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegUnistallManagers.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        VMRegUnistallManagers.SearchString = ""
        VMRegUnistallManagers.RecurseSearch = False
        VMRegUnistallManagers.SearchWithoutKeys = False
        VMRegUnistallManagers.SearchWithoutValue = True
        VMRegUnistallManagers.SearchThreadCount = 0
        VMRegUnistallManagers.DoSearch()

        If isWin64() Then
            VMRegUnistallManagers.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegUnistallManagers.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegUnistallManagers.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"
            VMRegUnistallManagers.SearchString = ""
            VMRegUnistallManagers.RecurseSearch = False
            VMRegUnistallManagers.SearchWithoutKeys = False
            VMRegUnistallManagers.SearchWithoutValue = True
            VMRegUnistallManagers.SearchThreadCount = 0
            VMRegUnistallManagers.DoSearch()
        End If
    End Sub
    ''' <summary>
    ''' Checks one entry whose value name holds the file path; the value data is only passed to
    ''' AddItem for display. A blank name is reported with LanguageBD(12). Other names are reported
    ''' with LanguageBD(1) only when the file cannot be found. Rows from this check carry the number
    ''' 14.
    ''' </summary>
    Public Function CheckSharedDll(ByVal RootKey As String, ByVal SKey As String, ByVal SVALUEname As String, ByVal SVALUE As String)
        On Error Resume Next
        Dim SFILE As String
        Dim SVALUEn As String
        Dim iretValue As Integer

        SFILE = ""
        SVALUEn = SVALUEname
        If Trim(SVALUEn) = "" Then
            ListViewName = ListView1
            ' AddItem is called right after the shared ListViewName is pointed at ListView1, a
            ' pattern every reporting branch in this file repeats.
            AddItem(SVALUEname, SVALUE, RootKey & "\" & SKey, LanguageBD(12), 14)
        Else
            SFILE = DecodeEnvironmentPath(SVALUEn)
            ' Mid$ is one-based, so characters 2 and 3 are compared. For example,
            ' "C:\Windows\x.dll" yields ":\" and is treated as a full path, while "x.dll" yields
            ' ".d" and goes to the system-path search.
            If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
                If InitFileEX2(CorectStr(SFILE)) = False Then
                    ' CheckWithExtension is tried only after InitFileEX2 fails, so a file is
                    ' reported only when both miss.
                    If CheckWithExtension(SFILE) = False Then
                        ListViewName = ListView1
                        AddItem(SVALUEname, SVALUE, RootKey & "\" & SKey, LanguageBD(1), 14)
                    End If
                End If
            Else
                If CheckInSysPath(SFILE) = False Then
                    ListViewName = ListView1
                    AddItem(SVALUEname, SVALUE, RootKey & "\" & SKey, LanguageBD(1), 14)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Tests both the value data and the value name as possible file paths and adds at most one row
    ''' per entry, numbered 21. Only drive-rooted paths are checked; bare names are ignored rather
    ''' than searched on the system path. A file must fail InitFileEX2, CheckWithExtension and
    ''' CheckPLUS in turn before it is reported. Every way out returns 0.
    ''' </summary>
    Public Function CheckDeepScan(ByVal RootKey As String, ByVal SKey As String, ByVal SVALUEname As String, ByVal SVALUE As String, ByVal Stype As String) As Integer
        On Error Resume Next
        Dim SFILE As String
        Dim SFILE1 As String
        Dim SVALUEn As String
        Dim SVALUEO As String
        Dim iretValue As Integer

        SFILE = ""
        SFILE1 = ""
        SVALUEO = SVALUE
        SVALUEn = SVALUEname
        SFILE = DecodeEnvironmentPath(SVALUEO)
        SFILE1 = DecodeEnvironmentPath(SVALUEn)
        If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
            ' Keys under UserAssist, Uninstall or SharedDLLs fall into the empty Then branch and
            ' are not checked. InStr returns a match position, so any nonzero match makes the Or
            ' true.
            If InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\Explorer\UserAssist")) Or InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\Uninstall")) Or InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\SharedDLLs")) Then
            Else
                ' In sub-scans 5, 6 and 7, a value whose type matches ExpandStr and has a
                ' semicolon after its first character, such as "C:\a;C:\b", is left unchecked. The
                ' whole entry is skipped, value name included.
                Select Case CurrentSubScan
                    Case 5, 6, 7
                        If LCase$(Stype) = LCase$(ExpandStr) Then
                            If SVALUE.IndexOf(";") > 0 Then
                                Exit Function
                            End If
                        End If
                End Select
                If InitFileEX2(CorectStr(SFILE)) = False Then
                    If CheckWithExtension(SFILE) = False Then
                        If CheckPLUS(SFILE) = False Then
                            ListViewName = ListView1
                            AddItem(SVALUEname, SVALUE, RootKey & "\" & SKey, LanguageBD(1), 21)
                            ' Leaving here keeps the value name from producing a second row for
                            ' the same entry.
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If
        ' The value name gets the same tests minus the semicolon rule, and the row still shows the
        ' original name and data.
        If Mid$(CorectStr(SFILE1), 2, 2) = ":\" Then
            If InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\Explorer\UserAssist")) Or InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\Uninstall")) Or InStr(LCase(SKey), LCase("\Microsoft\Windows\CurrentVersion\SharedDLLs")) Then
            Else
                If InitFileEX2(CorectStr(SFILE1)) = False Then
                    If CheckWithExtension(SFILE1) = False Then
                        If CheckPLUS(SFILE1) = False Then
                            ListViewName = ListView1
                            AddItem(SVALUEname, SVALUE, RootKey & "\" & SKey, LanguageBD(1), 21)
                        End If
                    End If
                End If
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Checks a startup entry whose data is the file or command path, with rows numbered 13.
    ''' CurrentSubScan picks the hive used for the key-existence test: 1 means HKLM, 2 means HKCU,
    ''' and any other value does nothing. RootKey only appears in the displayed location.
    ''' </summary>
    Public Function CheckStartUP(ByVal RootKey As String, ByVal SKey As String, ByVal SvalueName As String, ByVal SVALUE As String)
        On Error Resume Next
        Dim SFILE As String
        Dim SVALUEn As String
        Dim iretValue As Integer

        Select Case CurrentSubScan
            Case 1
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, SKey) Then
                    SFILE = ""
                    SVALUEn = SVALUE
                    ' An entry with both name and data blank is skipped with a result of 0. One
                    ' with only blank data is reported as empty with LanguageBD(12).
                    If Trim(SvalueName) = "" Then
                        If Trim(SVALUE) = "" Then
                            CheckStartUP = 0
                            Exit Function
                        End If
                    End If
                    If Trim(SVALUEn) = "" Then
                        ListViewName = ListView1
                        AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(12), 13)
                    Else
                        ' The row shows the decoded path held in SFILE, not the raw data, unlike
                        ' CheckFont and CheckHelp.
                        SFILE = DecodeEnvironmentPath(SVALUEn)
                        If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
                            If InitFileEX2(CorectStr(SFILE)) = False Then
                                If CheckWithExtension(SFILE) = False Then
                                    ListViewName = ListView1
                                    AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(1), 13)
                                End If
                            End If
                        Else
                            If CheckInSysPath(SFILE) = False Then
                                ListViewName = ListView1
                                AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(1), 13)
                            End If
                        End If
                    End If
                End If
            Case 2
                ' Same logic as case 1, with the key tested under HKEY_CURRENT_USER.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_USER, SKey) Then
                    SFILE = ""
                    SVALUEn = SVALUE
                    If Trim(SvalueName) = "" Then
                        If Trim(SVALUE) = "" Then
                            CheckStartUP = 0
                            Exit Function
                        End If
                    End If
                    If Trim(SVALUEn) = "" Then
                        ListViewName = ListView1
                        AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(12), 13)
                    Else
                        SFILE = DecodeEnvironmentPath(SVALUEn)
                        If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
                            If InitFileEX2(CorectStr(SFILE)) = False Then
                                If CheckWithExtension(SFILE) = False Then
                                    ListViewName = ListView1
                                    AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(1), 13)
                                End If
                            End If
                        Else
                            If CheckInSysPath(SFILE) = False Then
                                ListViewName = ListView1
                                AddItem(SvalueName, SFILE, RootKey & "\" & SKey, LanguageBD(1), 13)
                            End If
                        End If
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Reads the named value from HKLM whatever RootKey says, with rows numbered 18. Blank data is
    ''' reported with LanguageBD(12). A drive-rooted path missed by InitFileEX2 and
    ''' CheckWithExtension, or a bare name missed by CheckInSysPath, is reported with LanguageBD(6)
    ''' and the undecoded data.
    ''' </summary>
    Public Function CheckFont(ByVal RootKey As String, ByVal SKey As String, ByVal SValueName As String)
        On Error Resume Next
        Dim SFILE As String
        Dim SVALUEn As String
        Dim iretValue As Integer

        If CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, SKey) Then
            SFILE = ""
            SVALUEn = GetRegValue(RegistryHive.LocalMachine, SKey, SValueName, iretValue)
            ' Any nonzero iretValue from GetRegValue skips the entry without adding a row.
            If iretValue = 0 Then
                If Trim(SVALUEn) = "" Then
                    ListViewName = ListView1
                    AddItem(SValueName, SFILE, RootKey & "\" & SKey, LanguageBD(12), 18)
                Else
                    SFILE = DecodeEnvironmentPath(SVALUEn)
                    If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
                        If InitFileEX2(CorectStr(SFILE)) = False Then
                            If CheckWithExtension(SFILE) = False Then
                                ListViewName = ListView1
                                AddItem(SValueName, SVALUEn, RootKey & "\" & SKey, LanguageBD(6), 18)
                            End If
                        End If
                    Else
                        If CheckInSysPath(SFILE) = False Then
                            ListViewName = ListView1
                            AddItem(SValueName, SVALUEn, RootKey & "\" & SKey, LanguageBD(6), 18)
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Only starts a one-level key-name search of SKey under HKEY_CURRENT_USER on the shared
    ''' VMRegMedia1 instance; it adds no rows itself and ignores RootKey. SearchThreadCount is not
    ''' set here, so it keeps whatever value VMRegMedia1 already holds.
    ''' </summary>
    Public Function CheckMedia(ByVal RootKey As String, ByVal SKey As String)
        On Error Resume Next
        VMRegMedia1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegMedia1.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMedia1.SubKey = SKey
        VMRegMedia1.SearchString = ""
        VMRegMedia1.RecurseSearch = False
        VMRegMedia1.SearchWithoutKeys = False
        VMRegMedia1.SearchWithoutValue = True
        VMRegMedia1.DoSearch()
    End Function
    ''' <summary>
    ''' Reads the data as a folder and the value name as the file, with rows numbered 19 and text
    ''' LanguageBD(7). For name "app.hlp" and data "C:\Help", both "C:\Help" and "C:\Help\app.hlp"
    ''' go to InitFileEX2. A row is added only when every probe fails.
    ''' </summary>
    Public Function CheckHelp(ByVal RootKey As String, ByVal SKey As String, ByVal SValueName As String)
        On Error Resume Next
        Dim SFILE As String
        Dim SVALUEn As String
        Dim iretValue As Integer

        If CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, SKey) Then
            SFILE = ""
            SVALUEn = GetRegValue(RegistryHive.LocalMachine, SKey, SValueName, iretValue)
            If iretValue = 0 Then
                If Trim(SVALUEn) = "" Then
                    ListViewName = ListView1
                    AddItem(SValueName, SFILE, RootKey & "\" & SKey, LanguageBD(12), 19)
                Else
                    SFILE = DecodeEnvironmentPath(SVALUEn)
                    If Mid$(CorectStr(SFILE), 2, 2) = ":\" Then
                        If InitFileEX2(CorectStr(SFILE)) = False And InitFileEX2(CorectStr(SFILE & "\" & SValueName)) = False Then
                            ' CheckWithExtension is also tried on the bare value name, so the
                            ' entry counts as present if any of the three forms resolves.
                            If CheckWithExtension(SFILE) = False And CheckWithExtension(SFILE & "\" & SValueName) = False And CheckWithExtension(SValueName) = False Then
                                ListViewName = ListView1
                                AddItem(SValueName, SVALUEn, RootKey & "\" & SKey, LanguageBD(7), 19)
                            End If
                        End If
                    Else
                        ' When the data is not drive-rooted, the value name rather than the data
                        ' is searched on the system path.
                        If CheckInSysPath(SValueName) = False Then
                            ListViewName = ListView1
                            AddItem(SValueName, SVALUEn, RootKey & "\" & SKey, LanguageBD(7), 19)
                        End If
                    End If
                End If
            End If
        End If
    End Function
End Class
