' Scans Windows uninstall entries and App Paths entries in the registry and adds a row to
' ListView1 when the path an entry references fails this program's file and registry checks.
' CheckUninstall handles one value of an Uninstall key; it reads the LocalMachine or CurrentUser
' hive depending on CurrentSubScan. For MsiExec uninstall strings it first looks for the
' installer's own package files before reporting. CheckAppPath reads the default value of an App
' Paths key under LocalMachine and applies similar checks. Both write to the shared ListViewName
' field before each AddItem call, so AddItem targets ListView1.
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks one value (name SvalueNames, data SVALUE) of the uninstall key SKey and reports it
    ''' when it is empty or its target cannot be found. RootKey is used only to build the displayed
    ''' key path. The function always returns 0, including on the early Exit Function paths, which
    ''' return the Integer default.
    ''' </summary>
    Function CheckUninstall(ByVal RootKey As String, ByVal SKey As String, ByVal SvalueNames As String, ByVal SVALUE As String) As Integer
        ' With Resume Next, a failing registry or file call does not stop the scan; execution
        ' continues with the following statement.
        On Error Resume Next
        Dim FilePath As String = ""
        Dim FilePathValue As String
        Dim SysDetect As Integer = 0
        ' b is first assigned by the For loop further down, so the INSTALERD(b) lookups before
        ' that loop read INSTALERD(0).
        Dim b As Integer
        ' Case 1 reads the LocalMachine hive and Case 2 reads CurrentUser. Any other value of
        ' CurrentSubScan reports nothing and returns 0.
        Select Case CurrentSubScan
            Case 1
                ' Entries whose SystemComponent value reads "1" are skipped entirely; Exit Select
                ' jumps straight to Return 0.
                If GetRegValue(RegistryHive.LocalMachine, SKey, "SystemComponent", SysDetect) = "1" Then
                    Exit Select
                End If
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, SKey) = True Then
                    FilePath = "" : FilePathValue = SVALUE
                    ' An empty or all-blank value is reported only when its name is
                    ' UninstallString, compared case-insensitively; blank values with other names
                    ' are ignored.
                    If Trim(FilePathValue) = "" Then
                        If LCase(SvalueNames) = LCase("UninstallString") Then

                            ListViewName = ListView1
                            AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(12), 15)

                        Else

                        End If
                    Else
                        ' Environment references are expanded before the drive test below.
                        FilePath = DecodeEnvironmentPath(FilePathValue)
                        If Mid$(CorectStr(FilePath), 2, 2) = ":\" Then
                            ' A drive path is reported only if InitFileEX2 returns False and
                            ' CheckWithExtension also fails. UninstallString gets LanguageBD(26),
                            ' and any other value name gets LanguageBD(1).
                            If InitFileEX2(CorectStr(FilePath)) = False Then
                                If Not CheckWithExtension(FilePath) Then
                                    If LCase(SvalueNames) = LCase("UninstallString") Then

                                        ListViewName = ListView1
                                        AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(26), 15)

                                    Else

                                        ListViewName = ListView1
                                        AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(1), 151)

                                    End If
                                End If
                            End If

                        Else

                            ' Values that are not drive-rooted are examined only when the name is
                            ' UninstallString; other names produce no row.
                            If LCase(SvalueNames) = LCase("UninstallString") Then


                                ' For an MsiExec command line, the product key is the GUID taken
                                ' from the command text and passed through decodeMSI.
                                If LCase(SVALUE).IndexOf(LCase("MsiExec")) <> -1 Then
                                    ' If the Transforms value under that product key passes
                                    ' InitFileEX2, the entry counts as resolved and the function
                                    ' returns without adding a row.
                                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE))) Then

                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)), "Transforms", Nothing))) Then

                                            Exit Function


                                        End If
                                    End If


                                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList") Then


                                        ' The SourceList check joins LastUsedSource and
                                        ' PackageName with a backslash into a single path. The
                                        ' function returns early if that path passes InitFileEX2.
                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList", "LastUsedSource", Nothing) & "\" & GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList", "PackageName", Nothing))) Then


                                            Exit Function


                                        End If

                                    End If
                                End If

                                ' The same two checks are repeated using the uninstall key's own
                                ' name as the product code. For example,
                                ' "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{ABC}" is
                                ' lowercased and stripped of the prefix to give "{abc}". Replace
                                ' removes only that exact prefix, so any other SKey passes through
                                ' whole.
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), ""))) Then


                                    If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")), "Transforms", Nothing))) Then


                                        Exit Function


                                    End If

                                End If

                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList") Then


                                    If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList", "LastUsedSource", Nothing) & "\" & GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList", "PackageName", Nothing))) Then


                                        Exit Function


                                    End If

                                End If

                                ' Each INSTALERD root is tried in turn. VB's Or does not
                                ' short-circuit, so both the LocalMachine and CurrentUser
                                ' InstallProperties keys are always probed.
                                For b = 0 To UBound(INSTALERD)
                                    If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties") Or InitKey(ERegistryPossibleRoots.HKEY_CURRENT_USER, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties") Then


                                        ' If the LocalPackage value under either hive passes
                                        ' InitFileEX2, the entry is treated as resolved and the
                                        ' function returns.
                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.LocalMachine, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties", "LocalPackage", Nothing))) Or InitFileEX2(CorectStr(GetRegValue(RegistryHive.CurrentUser, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties", "LocalPackage", Nothing))) Then


                                            Exit Function


                                        End If

                                    End If

                                Next
                                ' This point is reached only when no installer file was found. The
                                ' whole decoded command line is then given to CheckInSysPath, and
                                ' the entry is reported with LanguageBD(26) unless that check
                                ' succeeds.
                                If Not (CheckInSysPath(FilePath)) Then
                                    ListViewName = ListView1
                                    AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(26), 15)
                                End If
                            End If

                        End If

                    End If
                End If
            ' Mirrors Case 1 step for step, but reads SystemComponent and key existence from
            ' CurrentUser. The later InstallProperties probing still tries both hives.
            Case 2
                If GetRegValue(RegistryHive.CurrentUser, SKey, "SystemComponent", SysDetect) = "1" Then

                    Exit Select

                End If
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_USER, SKey) = True Then
                    FilePath = "" : FilePathValue = SVALUE
                    If Trim(FilePathValue) = "" Then
                        If LCase(SvalueNames) = LCase("UninstallString") Then

                            ListViewName = ListView1
                            AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(12), 15)


                        Else

                        End If
                    Else
                        ' Path expansion and the drive test follow the same rules as Case 1.
                        FilePath = DecodeEnvironmentPath(FilePathValue)
                        If Mid$(CorectStr(FilePath), 2, 2) = ":\" Then
                            If InitFileEX2(CorectStr(FilePath)) = False Then
                                If Not CheckWithExtension(FilePath) Then
                                    If LCase(SvalueNames) = LCase("UninstallString") Then

                                        ListViewName = ListView1
                                        AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(26), 15)

                                    Else
                                        ListViewName = ListView1
                                        AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(1), 151)

                                    End If
                                End If
                            End If

                        Else

                            ' Runs the same MSI fallback chain as Case 1, and a match at any step
                            ' ends the function without a row.
                            If LCase(SvalueNames) = LCase("UninstallString") Then


                                If LCase(SVALUE).IndexOf(LCase("MsiExec")) <> -1 Then
                                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE))) Then

                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)), "Transforms", Nothing))) Then

                                            Exit Function

                                        End If
                                    End If


                                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList") Then


                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList", "LastUsedSource", Nothing) & "\" & GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(ReturnGuidFromSTR(SVALUE)) & "\SourceList", "PackageName", Nothing))) Then

                                            Exit Function

                                        End If

                                    End If
                                End If


                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), ""))) Then


                                    If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")), "Transforms", Nothing))) Then

                                        Exit Function

                                    End If

                                End If

                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList") Then


                                    If InitFileEX2(CorectStr(GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList", "LastUsedSource", Nothing) & "\" & GetRegValue(RegistryHive.ClassesRoot, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\SourceList", "PackageName", Nothing))) Then

                                        Exit Function

                                    End If

                                End If

                                ' Each INSTALERD root is probed under both hives, exactly as in
                                ' Case 1.
                                For b = 0 To UBound(INSTALERD)
                                    If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties") Or InitKey(ERegistryPossibleRoots.HKEY_CURRENT_USER, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties") Then


                                        If InitFileEX2(CorectStr(GetRegValue(RegistryHive.LocalMachine, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties", "LocalPackage", Nothing))) Or InitFileEX2(CorectStr(GetRegValue(RegistryHive.CurrentUser, INSTALERD(b) & "\Products\" & decodeMSI(Replace(LCase(SKey), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"), "")) & "\InstallProperties", "LocalPackage", Nothing))) Then


                                            Exit Function


                                        End If

                                    End If

                                Next
                                ' The same system-path check decides whether the CurrentUser entry
                                ' is reported.
                                If Not (CheckInSysPath(FilePath)) Then
                                    ListViewName = ListView1
                                    AddItem(SvalueNames, FilePath, RootKey & "\" & SKey, LanguageBD(26), 15)

                                End If
                            End If

                        End If

                    End If

                End If
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Checks the LocalMachine App Paths key SKey and reports it when its default value is empty or
    ''' points to nothing found. There is no As clause and no return value is assigned, so the
    ''' function returns Nothing.
    ''' </summary>
    Function CheckAppPath(ByVal RootKey As String, ByVal SKey As String)
        On Error Resume Next
        Dim FilePath As String = ""
        Dim FilePathValue As String
        Dim SysDetect As Integer = 0
        ' Only keys that exist under LocalMachine are checked, whatever RootKey says.
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, SKey) = True Then
            ' The empty value name reads the key's default value, which holds the application
            ' path.
            FilePath = "" : FilePathValue = GetRegValue(RegistryHive.LocalMachine, SKey, "", SysDetect)
            ' The rest runs only if SysDetect is still 0 after the GetRegValue call.
            If SysDetect = 0 Then
                If Trim(FilePathValue) = "" Then
                    ' An empty default value is reported with LanguageBD(12) unless
                    ' InitOthersRegObect succeeds for the key.
                    If Not InitOthersRegObect("HKEY_LOCAL_MACHINE", SKey, False, 0) Then


                        ListViewName = ListView1
                        ' The last segment of the key path is the row's name; for "...\App
                        ' Paths\tool.exe" that is "tool.exe".
                        AddItem(GetLastKeyInPath(RootKey & "\" & SKey), FilePath, RootKey & "\" & SKey, LanguageBD(12), 12)

                    End If
                Else
                    '-- If File can be found on system PATH, then don't add it to the list
                    If Not CheckInSysPath(GetLastKeyInPath(SKey)) Then
                        ' The system-path check above uses the key name, not the value, so an
                        ' entry can be skipped even when its stored path is wrong.
                        FilePath = DecodeEnvironmentPath(FilePathValue)
                        ' Drive-rooted paths are reported only if InitFileEX2, InitFileEX2's
                        ' fallback InitOthersRegObect and CheckWithExtension all fail, in that
                        ' order.
                        If Mid$(CorectStr(FilePath), 2, 2) = ":\" Then
                            If InitFileEX2(CorectStr(FilePath)) = False Then
                                If Not InitOthersRegObect("HKEY_LOCAL_MACHINE", SKey, False, 0) Then
                                    If Not CheckWithExtension(FilePath) Then

                                        ListViewName = ListView1
                                        AddItem(GetLastKeyInPath(RootKey & "\" & SKey), FilePath, RootKey & "\" & SKey, LanguageBD(1), 12)

                                    End If
                                End If
                            End If
                        Else
                            ' A value without a drive prefix is tried against the system path
                            ' first. It is then tried through InitOthersRegObect before being
                            ' reported with LanguageBD(1).
                            If Not CheckInSysPath(FilePath) Then
                                '--- Maybe the FilePath  has only the filename
                                If Not InitOthersRegObect("HKEY_LOCAL_MACHINE", SKey, False, 0) Then


                                    ListViewName = ListView1
                                    AddItem(GetLastKeyInPath(RootKey & "\" & SKey), FilePath, RootKey & "\" & SKey, LanguageBD(1), 12)

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


    End Function

End Class
