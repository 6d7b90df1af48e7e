' Scans file-type and class keys under HKEY_CLASSES_ROOT for references that point nowhere, and
' adds one ListView1 row per finding through AddItem, with a LanguageBD text as the reason. Four
' small helpers each set up one shared VReg search field to list the direct subkey names of a
' given key and start it; their results come back through that field, not through the return
' value. CheckFileType does work only when CurrentSubScan1 is 1. It checks the DefaultIcon, CLSID,
' CurVer, shellex and shell subkeys, plus extension-only subkeys, and hands the shellex,
' OpenWithList and ShellNew keys to those helpers. When the form closes, StopAllOnExitCydetra
' stops and releases each search field. The form then may show Form10, saves the window size if
' that setting is on, and kills its own process.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets VMRegShellEX_COM to match key names directly under HKCR\skey, with an empty search
    ''' string and no recursion, then starts it. Because of On Error Resume Next, if the field is
    ''' Nothing (as StopAllOnExitCydetra leaves it), each member access fails silently and the
    ''' function still returns 0.
    ''' </summary>
    Public Function ShellEX_COM(ByVal skey As String) As Integer
        On Error Resume Next
        VMRegShellEX_COM.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMRegShellEX_COM.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegShellEX_COM.SubKey = skey
        VMRegShellEX_COM.SearchString = ""
        VMRegShellEX_COM.RecurseSearch = False
        VMRegShellEX_COM.SearchWithoutKeys = False
        VMRegShellEX_COM.SearchWithoutValue = True
        ' The search's findings are not passed back here, and the constant 0 carries no status.
        VMRegShellEX_COM.DoSearch()
        Return 0
    End Function

    ''' <summary>
    ''' Same setup on VMRegShellEX_FTYPE. CheckFileType calls this with "&lt;SKey&gt;\shellex" only
    ''' after InitOthersRegObect has returned True for that key.
    ''' </summary>
    Public Function ShellEX_FTYPE(ByVal skey As String) As Integer
        On Error Resume Next
        VMRegShellEX_FTYPE.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMRegShellEX_FTYPE.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegShellEX_FTYPE.SubKey = skey
        VMRegShellEX_FTYPE.SearchString = ""
        VMRegShellEX_FTYPE.RecurseSearch = False
        VMRegShellEX_FTYPE.SearchWithoutKeys = False
        VMRegShellEX_FTYPE.SearchWithoutValue = True
        VMRegShellEX_FTYPE.DoSearch()
        Return 0
    End Function

    ''' <summary>
    ''' Same setup on VMRegOpenWithList_FTYPEd. CheckFileType calls it for
    ''' "&lt;SKey&gt;\OpenWithList" when InitOthersRegObect returned True.
    ''' </summary>
    Public Function OpenWithList_FTYPE(ByVal skey As String) As Integer
        On Error Resume Next
        VMRegOpenWithList_FTYPEd.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMRegOpenWithList_FTYPEd.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegOpenWithList_FTYPEd.SubKey = skey
        VMRegOpenWithList_FTYPEd.SearchString = ""
        VMRegOpenWithList_FTYPEd.RecurseSearch = False
        VMRegOpenWithList_FTYPEd.SearchWithoutKeys = False
        VMRegOpenWithList_FTYPEd.SearchWithoutValue = True
        VMRegOpenWithList_FTYPEd.DoSearch()
        Return 0
    End Function

    ''' <summary>
    ''' Same setup on VMRegShellNew_FTYPEd. CheckFileType calls it with the extension key itself
    ''' when InitOthersRegObect returned True in mode 0.
    ''' </summary>
    Public Function ShellNew_FTYPE(ByVal skey As String) As Integer
        On Error Resume Next
        VMRegShellNew_FTYPEd.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMRegShellNew_FTYPEd.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegShellNew_FTYPEd.SubKey = skey
        VMRegShellNew_FTYPEd.SearchString = ""
        VMRegShellNew_FTYPEd.RecurseSearch = False
        VMRegShellNew_FTYPEd.SearchWithoutKeys = False
        VMRegShellNew_FTYPEd.SearchWithoutValue = True
        VMRegShellNew_FTYPEd.DoSearch()
        Return 0
    End Function

    ''' <summary>
    ''' SKey is relative to HKCR, and RootKey is used only as the display prefix of the reported
    ''' path. No return type is declared and nothing is assigned, so callers get Nothing. All
    ''' results are ListView1 rows.
    ''' </summary>
    Function CheckFileType(ByVal RootKey As String, ByVal SKey As String)
        On Error Resume Next
        Dim i1 As Long
        Dim c2 As String
        Dim c1 As String
        ' i1 is the status out-argument of every GetRegValue call here. Only i1 = 0 lets a branch
        ' inspect the value; any other status skips it without a report.
        i1 = 0&
        ' keyFound is set to 7 whenever one of the inspected subkeys exists. Only zero versus
        ' nonzero matters, at the final fallback check.
        Dim keyFound As Integer
        keyFound = 0
        ' Cases 0, 2 and 3, and any other value, do nothing.
        Select Case CurrentSubScan1
            Case 0
            Case 1
                ' An empty DefaultIcon value is reported with LanguageBD(15), unless
                ' InitOthersRegObect in mode 1 accepts the key.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\DefaultIcon") = True Then
                    c2 = ""
                    keyFound = 7
                    c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey & "\DefaultIcon", "", i1)
                    If i1 = 0 Then
                        If Trim(c1) = "" Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\DefaultIcon", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 1), c2, RootKey & "\" & SKey & "\DefaultIcon", LanguageBD(15), 11)
                            End If
                        Else
                            ' c2 gets the expanded value, and it is also what the row shows.
                            c2 = DecodeEnvironmentPath(c1)
                            ' Tests characters 2 and 3 after CorectStr. For example,
                            ' "C:\Windows\a.dll" yields ":\" and is handled as an absolute path,
                            ' while a bare "shell32.dll" yields "he" and goes to the system-path
                            ' branch.
                            If Mid(CorectStr(c2), 2, 2) = ":\" Then
                                ' An absolute icon path is reported only when InitFileEX2,
                                ' InitOthersRegObect and CheckWithExtension all return False. Any
                                ' one of them returning True suppresses the row.
                                If InitFileEX2(CorectStr(c2)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\DefaultIcon", False, 1) = False Then
                                        If CheckWithExtension(c2) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 1), c2, RootKey & "\" & SKey & "\DefaultIcon", LanguageBD(14), 11)
                                        End If
                                    End If
                                End If
                            Else

                                ' A relative icon name that CheckInSysPath cannot find is still
                                ' not reported when the type shows other signs of use. These are a
                                ' FriendlyTypeName that resolves to a file, or an existing shell
                                ' or shellex subkey; any one sets c18 to 1.
                                If CheckInSysPath(c2) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\DefaultIcon", False, 1) = False Then
                                        Dim c18 As Integer
                                        c18 = 0
                                        ' This overwrites both c1 and i1 from the DefaultIcon
                                        ' read. Nothing after this reuses the earlier values.
                                        c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey, "FriendlyTypeName", i1)
                                        If i1 = 0 Then
                                            If Trim(c1) <> "" Then
                                                If InitFileEX2(CorectStr(DecodeEnvironmentPath(c1))) Then
                                                    c18 = 1
                                                End If
                                            End If
                                        End If
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\shell") = True Then
                                            c18 = 1
                                        End If

                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\shellex") = True Then
                                            c18 = 1
                                        End If
                                        ' c18 still 0 means none of the three signs were found, so
                                        ' the row is added with LanguageBD(14).
                                        If c18 = 0 Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 1), c2, RootKey & "\" & SKey & "\DefaultIcon", LanguageBD(14), 11)
                                        End If
                                    End If
                                End If


                            End If
                        End If
                    End If
                End If
                ' The CLSID default value must name a key under HKCR\CLSID. Empty gives
                ' LanguageBD(12) and a missing class gives LanguageBD(9), each unless
                ' InitOthersRegObect in mode 0 accepts the key. The value shown is c1, not the
                ' cleared c2.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\CLSID") = True Then
                    c2 = ""
                    keyFound = 7
                    c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey & "\CLSID", "", i1)
                    If i1 = 0 Then
                        If Trim(c1) = "" Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\CLSID", False, 0) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\CLSID", LanguageBD(12), 11)
                            End If
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & c1) = False Then
                                If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\CLSID", False, 0) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\CLSID", LanguageBD(9), 11)
                                End If
                            End If
                        End If
                    End If
                End If

                ' CurVer's default value names another key at the HKCR root. Unlike CLSID, there
                ' is no InitOthersRegObect exemption: empty gives LanguageBD(12) and missing gives
                ' LanguageBD(51).
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\CurVer") = True Then
                    c2 = ""
                    keyFound = 7
                    c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey & "\CurVer", "", i1)
                    If i1 = 0 Then
                        If Trim(c1) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\CurVer", LanguageBD(12), 11)
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, c1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\CurVer", LanguageBD(51), 11)
                            End If
                        End If
                    End If
                End If

                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\shellex") = True Then
                    c2 = ""

                    keyFound = 7

                    ' A shellex key that InitOthersRegObect rejects in mode 2 is reported with
                    ' LanguageBD(50). An accepted one is passed on for subkey enumeration instead.
                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\shellex", False, 2) = False Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(SKey, 1), c2, RootKey & "\" & SKey & "\shellex", LanguageBD(50), 11)
                    Else
                        ShellEX_FTYPE(SKey & "\shellex")
                    End If
                End If

                ' Shells_FTYPE checks the shell subkey. If the field c3 is 0 afterwards,
                ' ToolStripButton1 is hidden through ElementsName and VisibleElement(False).
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\shell") = True Then
                    keyFound = 7
                    Shells_FTYPE(SKey & "\shell")
                    If c3 = 0 Then
                        ElementsName = ToolStripButton1
                        VisibleElement(False)
                    End If
                End If

                ' Matches extension and wildcard keys, including their 32-bit view, without regard
                ' to case. ".txt" matches on its first character. "Wow6432Node\.txt" matches
                ' because its first 13 characters, the length of "Wow6432Node\.", lowercase to
                ' "wow6432node\.".
                If Mid(SKey, 1, 1) = "." Or Mid(SKey, 1, 1) = "*" Or LCase(Mid(SKey, 1, Len("Wow6432Node" & "\" & "."))) = "wow6432node" & "\" & "." Or LCase(Mid(SKey, 1, Len("Wow6432Node" & "\" & "*"))) = "wow6432node" & "\" & "*" Then
                    ' Acceptance by InitOthersRegObect counts as a found key and starts the
                    ' ShellNew enumeration. Only rejected extensions go on to the PerceivedType
                    ' and ProgID checks.
                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey, False, 0) = True Then
                        keyFound = 7
                        ShellNew_FTYPE(SKey)
                    Else
                        ' This goes on only when CheckInSystemExKey returns False, that is, when
                        ' PerceivedType is blank or has no SystemFileAssociations entry.
                        If CheckInSystemExKey(SKey) = False Then
                            c2 = ""
                            ' The extension's default value names its class key. A blank value is
                            ' not reported, while a class key that does not exist is reported with
                            ' LanguageBD(8). This branch does not set keyFound.
                            c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey, "", i1)
                            If i1 = 0 Then
                                If Trim(c1) = "" Then

                                Else
                                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, c1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey, LanguageBD(8), 11)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\OpenWithList") = True Then
                        keyFound = 7
                        c2 = ""
                        ' This uses the same accept-or-report rule as shellex: rejection gives
                        ' LanguageBD(50) and acceptance starts the OpenWithList enumeration.
                        If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey & "\OpenWithList", False, 2) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 1), c2, RootKey & "\" & SKey & "\OpenWithList", LanguageBD(50), 11)
                        Else
                            OpenWithList_FTYPE(SKey & "\OpenWithList")
                        End If
                    End If
                    ' The PersistentHandler default value must name an HKCR\CLSID key. Empty gives
                    ' LanguageBD(12) and missing gives LanguageBD(9), with no InitOthersRegObect
                    ' exemption.
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey & "\PersistentHandler") = True Then
                        c2 = ""
                        keyFound = 7
                        c1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, SKey & "\PersistentHandler", "", i1)
                        If i1 = 0 Then
                            If Trim(c1) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\PersistentHandler", LanguageBD(12), 11)
                            Else
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & c1) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 1), c1, RootKey & "\" & SKey & "\PersistentHandler", LanguageBD(9), 11)
                                End If
                            End If
                        End If
                    End If
                End If

                ' This is a fallback for a key that has none of the inspected subkeys. If the key
                ' exists and InitOthersRegObect rejects it in mode 3, it is listed with an empty
                ' value and LanguageBD(50).
                If keyFound = 0 Then
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey) = True Then
                        If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey, False, 3) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 1), "", RootKey & "\" & SKey, LanguageBD(50), 11)
                        End If
                    End If
                End If

            Case 2
            Case 3
        End Select
    End Function

    ''' <summary>
    ''' The result starts as True and becomes False only when the key exists, the PerceivedType read
    ''' returns status 0, and the value is blank or has no HKCR\SystemFileAssociations subkey. For
    ''' example, a PerceivedType of "text" keeps True only if SystemFileAssociations\text exists. A
    ''' missing key or a failed read also returns True.
    ''' </summary>
    Function CheckInSystemExKey(ByVal keysJ As String) As Boolean
        On Error Resume Next
        ' The roles are swapped from CheckFileType: here i1 holds the value and c2 the read
        ' status.
        Dim i1 As String
        Dim c2 As Long
        c2 = 0&
        CheckInSystemExKey = True
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, keysJ) = True Then

            i1 = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, keysJ, "PerceivedType", c2)
            If c2 = 0 Then
                If Trim(i1) = "" Then

                    CheckInSystemExKey = False
                Else
                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "SystemFileAssociations\" & i1) = False Then
                        CheckInSystemExKey = False
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Disables Timer3 and clears RegErrorScannStatus before releasing the search fields. Each VReg
    ''' field that is not Nothing gets StopSearch and is then set to Nothing. After this, the setup
    ''' helpers above only fail silently until the fields are created again. The function assigns no
    ''' result, so it returns 0.
    ''' </summary>
    Function StopAllOnExitCydetra() As Integer

        On Error Resume Next
        Timer3.Enabled = False
        RegErrorScannStatus = 0
        ' The Nothing check skips fields that were never created or were already released, so
        ' calling this a second time does no harm.
        If Not VMRegCount Is Nothing Then
            VMRegCount.StopSearch()
            VMRegCount = Nothing
        End If
        If Not VMRegExt Is Nothing Then
            VMRegExt.StopSearch()
            VMRegExt = Nothing
        End If
        If Not VMRegShellEX_COM Is Nothing Then
            VMRegShellEX_COM.StopSearch()
            VMRegShellEX_COM = Nothing
        End If
        If Not VMRegShellEX_COM2 Is Nothing Then
            VMRegShellEX_COM2.StopSearch()
            VMRegShellEX_COM2 = Nothing
        End If
        If Not VMRegShell_COM Is Nothing Then
            VMRegShell_COM.StopSearch()
            VMRegShell_COM = Nothing
        End If
        If Not VMRegShellEX_FTYPE Is Nothing Then
            VMRegShellEX_FTYPE.StopSearch()
            VMRegShellEX_FTYPE = Nothing
        End If
        If Not VMRegOpenWithList_FTYPEd Is Nothing Then
            VMRegOpenWithList_FTYPEd.StopSearch()
            VMRegOpenWithList_FTYPEd = Nothing
        End If
        If Not VMRegShellNew_FTYPEd Is Nothing Then
            VMRegShellNew_FTYPEd.StopSearch()
            VMRegShellNew_FTYPEd = Nothing
        End If
        If Not VMRegShellEX_FTYPE2 Is Nothing Then
            VMRegShellEX_FTYPE2.StopSearch()
            VMRegShellEX_FTYPE2 = Nothing
        End If
        If Not VMRegShell_FTYPE Is Nothing Then
            VMRegShell_FTYPE.StopSearch()
            VMRegShell_FTYPE = Nothing
        End If
        If Not VMRegTypeLib_COM2 Is Nothing Then
            VMRegTypeLib_COM2.StopSearch()
            VMRegTypeLib_COM2 = Nothing
        End If
        If Not VMRegAppPath Is Nothing Then
            VMRegAppPath.StopSearch()
            VMRegAppPath = Nothing
        End If
        If Not VMRegStartUP Is Nothing Then
            VMRegStartUP.StopSearch()
            VMRegStartUP = Nothing
        End If
        If Not VMRegSharedDll Is Nothing Then
            VMRegSharedDll.StopSearch()
            VMRegSharedDll = Nothing
        End If
        If Not VMRegUninstall Is Nothing Then
            VMRegUninstall.StopSearch()
            VMRegUninstall = Nothing
        End If
        If Not VMRegUninstall2 Is Nothing Then
            VMRegUninstall2.StopSearch()
            VMRegUninstall2 = Nothing
        End If
        If Not VMRegMSI Is Nothing Then
            VMRegMSI.StopSearch()
            VMRegMSI = Nothing
        End If
        If Not VMRegHistory Is Nothing Then
            VMRegHistory.StopSearch()
            VMRegHistory = Nothing
        End If
        If Not VMRegHistoryWithList Is Nothing Then
            VMRegHistoryWithList.StopSearch()
            VMRegHistoryWithList = Nothing
        End If
        If Not VMRegHistoryWithProgID Is Nothing Then
            VMRegHistoryWithProgID.StopSearch()
            VMRegHistoryWithProgID = Nothing
        End If
        If Not VMRegHistoryUserChoice Is Nothing Then
            VMRegHistoryUserChoice.StopSearch()
            VMRegHistoryUserChoice = Nothing
        End If
        If Not VMRegHistoryRunMRU Is Nothing Then
            VMRegHistoryRunMRU.StopSearch()
            VMRegHistoryRunMRU = Nothing
        End If
        If Not VMRegStartMenu Is Nothing Then
            VMRegStartMenu.StopSearch()
            VMRegStartMenu = Nothing
        End If
        If Not VMRegFont Is Nothing Then
            VMRegFont.StopSearch()
            VMRegFont = Nothing
        End If
        If Not VMRegHelp Is Nothing Then
            VMRegHelp.StopSearch()
            VMRegHelp = Nothing
        End If
        If Not VMRegMedia Is Nothing Then
            VMRegMedia.StopSearch()
            VMRegMedia = Nothing
        End If
        If Not VMRegMedia1 Is Nothing Then
            VMRegMedia1.StopSearch()
            VMRegMedia1 = Nothing
        End If
        If Not VMRegMedia2 Is Nothing Then
            VMRegMedia2.StopSearch()
            VMRegMedia2 = Nothing
        End If
        If Not VMRegDeepScan Is Nothing Then
            VMRegDeepScan.StopSearch()
            VMRegDeepScan = Nothing
        End If
        If Not VMRegDeepScan1 Is Nothing Then
            VMRegDeepScan1.StopSearch()
            VMRegDeepScan1 = Nothing
        End If
        If Not VMRegSoftwareKeySet Is Nothing Then
            VMRegSoftwareKeySet.StopSearch()
            VMRegSoftwareKeySet = Nothing
        End If
        If Not VMRegSoftwareKeySet2 Is Nothing Then
            VMRegSoftwareKeySet2.StopSearch()
            VMRegSoftwareKeySet2 = Nothing
        End If
        If Not VMRegStartUPRunKey Is Nothing Then
            VMRegStartUPRunKey.StopSearch()
            VMRegStartUPRunKey = Nothing
        End If
        If Not VMRegUnistallManagers Is Nothing Then
            VMRegUnistallManagers.StopSearch()
            VMRegUnistallManagers = Nothing
        End If
        If Not VMRegManualFind Is Nothing Then
            VMRegManualFind.StopSearch()
            VMRegManualFind = Nothing
        End If
        If Not VMRegHistoryFind Is Nothing Then
            VMRegHistoryFind.StopSearch()
            VMRegHistoryFind = Nothing
        End If
        ' VMReg and VMReg1 are handled the same way and are released last.
        If Not VMReg Is Nothing Then
            VMReg.StopSearch()
            VMReg = Nothing
        End If
        If Not VMReg1 Is Nothing Then
            VMReg1.StopSearch()
            VMReg1 = Nothing
        End If
        ' Resets the status label, sets JButtState1 to 1 and clears the auto-scan flag, so the UI
        ' no longer shows a running scan.
        Label1.Text = ""
        JButtState1 = 1
        NowAutoScanRun = False
    End Function

    ''' <summary>
    ''' All searches are stopped before any dialog is shown.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        StopAllOnExitCydetra()
        ' Form10 opens modally, with ExtF1 set to 7 first, when DeleteItemsErr is True or when
        ' InitFileEX(LPatch) returns False. Otherwise the dialog is skipped.
        If DeleteItemsErr = True Then
            ExtF1 = 7
            Form10.ShowDialog(Me)
            Form10.Dispose()
        Else
            If InitFileEX(LPatch) = False Then
                ExtF1 = 7
                Form10.ShowDialog(Me)
                Form10.Dispose()
            End If
        End If
        ' When SettingAPP(46) is "1", the size is written to the UI section of the config file
        ' under the application path. A maximized window stores -1 for both width and height
        ' instead of its pixel size.
        If SettingAPP(46) = "1" Then
            If Me.WindowState = FormWindowState.Maximized Then
                writeINI(AppPath() & ConfPatch, "UI", "WinSW", "-1", False)
                writeINI(AppPath() & ConfPatch, "UI", "WinSH", "-1", False)
            Else
                writeINI(AppPath() & ConfPatch, "UI", "WinSW", Me.Width.ToString, False)
                writeINI(AppPath() & ConfPatch, "UI", "WinSH", Me.Height.ToString, False)
            End If
        End If
        ' Killing the current process ends it at once, so the close never completes normally:
        ' FormClosed and any later cleanup do not run, and e.Cancel is never consulted.
        Process.GetCurrentProcess.Kill()
    End Sub

End Class
