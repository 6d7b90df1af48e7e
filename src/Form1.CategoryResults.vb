' Event handlers for registry searches: each VReg searcher raises SearchFound for every match, and
' the handler passes the match to a category check or runs its own test and lists unresolved
' entries in ListView1 through AddItem. Most handlers share one pattern: they show the current key
' or value in Label1 on every second hit, run the check, then advance ProgressBar2 by one. Before
' each AddText, AddValue or AddItem call, the target control is picked by assigning LabelsName,
' ProgBarName or ListViewName. Some handlers start a second searcher on the key just found, so
' that searcher's settings are rewritten for each hit. On Error Resume Next in every handler means
' a failing step is skipped and the handler carries on to its next statement.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "VMReg"
#Region "CheckAppPath"
    ''' <summary>
    ''' Each App Path key found is passed as root and key to CheckAppPath. SleepRefresh toggles 0
    ''' and 1 and resets once it reaches 2, so starting from 0 the label skips the first hit and
    ''' shows the second, then repeats.
    ''' </summary>
    Private Sub VMRegAppPath_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegAppPath.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sKey)
        End If
        CheckAppPath(sRootKey, sKey)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckStartUP"
    ''' <summary>
    ''' Passes the value text, converted with CStr, to CheckStartUP, and the label shows that text
    ''' instead of the key name.
    ''' </summary>
    Private Sub VMRegStartUP_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegStartUP.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(CStr(sValue))
        End If
        CheckStartUP(sRootKey, sKey, sValueName, CStr(sValue))
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckSharedDll"
    Private Sub VMRegSharedDll_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegSharedDll.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sValueName)
        End If
        ' The type comparison ignores case, so values whose type matches MulStr in any casing
        ' never reach CheckSharedDll, but they still count toward the progress bar.
        If LCase(vType) <> LCase(MulStr) Then
            CheckSharedDll(sRootKey, sKey, sValueName, CStr(sValue))

        End If
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckUninstall"

    ''' <summary>
    ''' For each key found, a non-recursive value search on VMRegUninstall2 runs over that key, and
    ''' each value it raises is handled by VMRegUninstall2_SearchFound.
    ''' </summary>
    Private Sub VMRegUninstall_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegUninstall.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sKey)
        End If
        ' CurrentSubScan picks the hive: 1 reads the key under HKEY_LOCAL_MACHINE, 2 under
        ' HKEY_CURRENT_USER, and any other value starts no nested search while the hit is still
        ' counted.
        Select Case CurrentSubScan
            Case 1

                VMRegUninstall2.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegUninstall2.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
                VMRegUninstall2.SubKey = sKey
                VMRegUninstall2.SearchString = ""
                VMRegUninstall2.RecurseSearch = False
                VMRegUninstall2.SearchWithoutKeys = True
                VMRegUninstall2.SearchWithoutValue = False
                VMRegUninstall2.SearchThreadCount = 0
                VMRegUninstall2.DoSearch()


            Case 2
                VMRegUninstall2.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegUninstall2.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
                VMRegUninstall2.SubKey = sKey
                VMRegUninstall2.SearchString = ""
                VMRegUninstall2.RecurseSearch = False
                VMRegUninstall2.SearchWithoutKeys = True
                VMRegUninstall2.SearchWithoutValue = False
                VMRegUninstall2.SearchThreadCount = 0
                VMRegUninstall2.DoSearch()

        End Select
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub

    ''' <summary>
    ''' Values found inside one uninstall key go to CheckUninstall, except those whose type matches
    ''' MulStr, ignoring case.
    ''' </summary>
    Private Sub VMRegUninstall2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegUninstall2.SearchFound
        On Error Resume Next
        If LCase(vType) <> LCase(MulStr) Then
            CheckUninstall(sRootKey, sKey, sValueName, CStr(sValue))
        End If
    End Sub
#End Region
#Region "CheckMSI"
    ''' <summary>
    ''' Stores each MSI key name found; no label or progress update happens here.
    ''' </summary>
    Private Sub VMRegMSI_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegMSI.SearchFound
        On Error Resume Next

        ' The write assumes INSTALERD already has a slot at index Mass. The ReDim then adds one
        ' spare slot, so with Mass 0 and UBound 0 the name goes to slot 0, Mass becomes 1 and
        ' UBound becomes 1, ready for the next hit.
        INSTALERD(Mass) = sKey
        Mass = Mass + 1

        ReDim Preserve INSTALERD(UBound(INSTALERD) + 1)
    End Sub
#End Region
#Region "CheckHistory"
    Private Sub VMRegHistory_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistory.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sKey)
        End If
        CheckHistory(sRootKey, sKey)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub

    Private Sub VMRegHistoryWithList_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistoryWithList.SearchFound
        On Error Resume Next
        Dim Path As String = ""
        Dim Temp As String
        ' Assigning False to an Integer stores 0. GetRegValue is given Result and is read as
        ' succeeding only when Result is still 0 afterwards.
        Dim Result As Integer = False
        Path = ""

        ' The value is read again from HKEY_CURRENT_USER whatever sRootKey holds, so this check
        ' only makes sense for searches rooted there.
        Temp = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, sKey, sValueName, Result)


        ' An empty value is listed with the LanguageBD(12) text and an empty path. Non-empty
        ' values named MRUList are skipped; other values go through DecodeEnvironmentPath first.
        If Result = 0 Then
            If Trim(Temp) = "" Then
                Me.ListViewName = Me.ListView1
                AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(12), 161)
            Else
                Path = DecodeEnvironmentPath(Temp)
                If sValueName <> "MRUList" Then
                    ' Characters 2 and 3 being ":\" marks a drive path, for example "C:\x.exe".
                    ' Such a path is listed only when InitFileEX2 and CheckWithExtension both
                    ' return False. Any other text is listed only when CheckInSysPath returns
                    ' False.
                    If Mid(CorectStr(Path), 2, 2) = ":\" Then
                        If Not InitFileEX2(CorectStr(Path)) Then
                            If Not (CheckWithExtension(Path)) Then
                                Me.ListViewName = Me.ListView1
                                AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(1), 161)
                            End If
                        End If
                    Else
                        If Not (CheckInSysPath(Path)) Then
                            Me.ListViewName = Me.ListView1
                            AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(1), 161)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Here the value name itself is the ProgID. Blank names are ignored, and a name for which
    ''' InitKey under HKEY_CLASSES_ROOT returns False is listed with the LanguageBD(64) text.
    ''' </summary>
    Private Sub VMRegHistoryWithProgID_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistoryWithProgID.SearchFound
        On Error Resume Next
        Dim Path As String = ""

        Path = ""
        Dim Temp As String = sValueName
        If Trim(Temp) = "" Then Exit Sub
        Dim Test As Boolean
        Test = InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Temp)

        If Not (Test) Then
            Me.ListViewName = Me.ListView1
            AddItem(Temp, "", sRootKey & "\" & sKey, LanguageBD(64), 161)
        End If

    End Sub

    Private Sub VMRegHistoryUserChoice_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistoryUserChoice.SearchFound
        On Error Resume Next
        Dim Path As String = ""

        Dim Result As Integer
        Dim wasErr As Boolean

        ' The key's ProgId value is read first to decide whether a value named Hash, in any
        ' casing, is skipped. It is skipped when ProgId reads with Result 0 and is neither blank
        ' nor the literal "vErrorV64/32_NoName", or when the read gives a Result of 5 or more.
        Dim Temp As String = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, sKey, "ProgId", Result)
        If Result = 0 Then
            If Trim(Temp) <> "vErrorV64/32_NoName" Then
                If Trim(Temp) <> "" Then
                    If LCase(Trim(sValueName)) = LCase(Trim("Hash")) Then Exit Sub
                End If
            End If
        Else
            If Result >= 5 Then
                If LCase(Trim(sValueName)) = LCase(Trim("Hash")) Then Exit Sub
            End If
        End If

        ' Result and Temp are reset before the second read, so the outcome of the ProgId read
        ' cannot leak into the test of the found value.
        Result = 0
        Temp = ""

        Temp = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, sKey, sValueName, Result)
        If Result = 0 Then
            If Trim(Temp) = "" Then
                Me.ListViewName = Me.ListView1
                AddItem(sValueName, Temp, sRootKey & "\" & sKey, LanguageBD(12), 161)
            Else
                ' A non-empty value is treated as a ProgID name and listed with LanguageBD(64)
                ' when InitKey under HKEY_CLASSES_ROOT returns False. An empty value is listed
                ' with LanguageBD(12).
                wasErr = InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, Temp)
                If Not (wasErr) Then
                    Me.ListViewName = Me.ListView1
                    AddItem(sValueName, Temp, sRootKey & "\" & sKey, LanguageBD(64), 161)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' RunMRU entries are checked like paths. The MRUList value, matched in any casing, is skipped
    ''' before any read.
    ''' </summary>
    Private Sub VMRegHistoryRunMRU_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHistoryRunMRU.SearchFound
        On Error Resume Next
        Dim Path As String = ""
        Dim Temp As String
        Dim Result As Integer = False

        If LCase(sValueName) = LCase("MRUList") Then Exit Sub
        Temp = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, sKey, sValueName, Result)
        If Result = 0 Then
            ' A trailing "\1" is cut off before the path test, so "notepad\1" becomes "notepad".
            ' The result is then checked as a non-drive path through CheckInSysPath.
            If LCase(Strings.Right(Trim(Temp), 2)) = LCase("\1") Then Temp = Strings.Left(Trim(Temp), Len(Trim(Temp)) - 2)
            If Trim(Temp) = "" Then
                Me.ListViewName = Me.ListView1
                AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(12), 161)
            Else
                Path = DecodeEnvironmentPath(Temp)
                If Mid(CorectStr(Path), 2, 2) = ":\" Then
                    If Not InitFileEX2(CorectStr(Path)) Then
                        If Not (CheckWithExtension(Path)) Then
                            Me.ListViewName = Me.ListView1
                            AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(1), 161)
                        End If
                    End If
                Else
                    If Not (CheckInSysPath(Path)) Then
                        Me.ListViewName = Me.ListView1
                        AddItem(sValueName, Path, sRootKey & "\" & sKey, LanguageBD(1), 161)
                    End If
                End If
            End If
        End If
    End Sub
#End Region
#Region "CheckStartMenu"
    Private Sub VMRegStartMenu_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegStartMenu.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sKey)
        End If
        CheckStartMenu(sRootKey, sKey)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckFont"
    Private Sub VMRegFont_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegFont.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sValueName)
        End If
        CheckFont(sRootKey, sKey, sValueName)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckHelp"
    Private Sub VMRegHelp_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegHelp.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            Me.LabelsName = Me.Label1
            AddText(sValueName)
        End If
        CheckHelp(sRootKey, sKey, sValueName)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 2 Then SleepRefresh = 0
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub
#End Region
#Region "CheckMedia"


    ''' <summary>
    ''' Unlike the other category handlers, this one updates the label on every hit rather than
    ''' every second one.
    ''' </summary>
    Private Sub VMRegMedia_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegMedia.SearchFound
        On Error Resume Next
        Me.LabelsName = Me.Label1
        AddText(sKey)
        CheckMedia(sRootKey, sKey)
        Me.ProgBarName = Me.ProgressBar2
        AddValue(1)
    End Sub

    ''' <summary>
    ''' Each key found starts a recursive key-name search under it in HKEY_CURRENT_USER on
    ''' VMRegMedia2. The shared searcher's settings are rewritten for every hit.
    ''' </summary>
    Private Sub VMRegMedia1_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegMedia1.SearchFound
        On Error Resume Next
        VMRegMedia2.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegMedia2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMedia2.SubKey = sKey
        VMRegMedia2.SearchString = ""
        VMRegMedia2.RecurseSearch = True
        VMRegMedia2.SearchWithoutKeys = False
        VMRegMedia2.SearchWithoutValue = True
        VMRegMedia2.DoSearch()
    End Sub

    Private Sub VMRegMedia2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegMedia2.SearchFound
        On Error Resume Next
        Dim Path As String = ""
        Dim Temp As String
        Dim Result As Integer = False
        Dim sSubKeyText As String
        Dim sSubKeyValueMedia As String
        ' A value name of "*" is shown as the LanguageBD(115) text; any other name is shown as it
        ' is.
        If sValueName = "*" Then
            sSubKeyValueMedia = LanguageBD(115)
        Else
            sSubKeyValueMedia = sValueName
        End If
        ' sSubKeyText is the last segment of the key. For "A\B\Close" the last backslash is at
        ' index 3 and the length is 9, so 9 - 3 - 1 = 5 characters give "Close". With no
        ' backslash, Last is -1 and the whole key is kept.
        Dim Last As Integer = sKey.LastIndexOf("\")
        sSubKeyText = Strings.Right(sKey, Len(sKey) - Last - 1)
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_USER, sKey) = True Then
            Path = ""
            ' The empty value name reads the key's default value. An empty default is listed with
            ' LanguageBD(12); otherwise the decoded path is tested.
            Temp = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, sKey, "", Result)
            If Result = 0 Then
                If Trim(Temp) = "" Then
                    Me.ListViewName = Me.ListView1
                    AddItem(sSubKeyValueMedia, Path, sRootKey & "\" & sKey, LanguageBD(12), 20)
                Else
                    Path = DecodeEnvironmentPath(Temp)
                    If Mid(CorectStr(Path), 2, 2) = ":\" Then
                        If Not InitFileEX2(CorectStr(Path)) Then
                            If Not (CheckWithExtension(Path)) Then
                                Me.ListViewName = Me.ListView1
                                ' For a missing drive path, the raw value Temp is listed rather
                                ' than the decoded Path, so the user sees the text as stored in
                                ' the registry.
                                AddItem(sSubKeyValueMedia, Temp, sRootKey & "\" & sKey, LanguageBD(1), 20)
                            End If
                        End If
                    Else
                        ' A relative sound name is flagged only when all three lookups fail:
                        ' CheckInSysPath, the file under MediaPath, and the file under MediaPath
                        ' plus the key's last segment.
                        If Not (CheckInSysPath(Path)) And Not InitFileEX2(MediaPath & "\" & Path) And Not InitFileEX2(MediaPath & "\" & sSubKeyText & "\" & Path) Then
                            Me.ListViewName = Me.ListView1
                            AddItem(sSubKeyValueMedia, Temp, sRootKey & "\" & sKey, LanguageBD(1), 20)
                        End If
                    End If
                End If
            End If
        End If

    End Sub
#End Region
#End Region

End Class
