' Checks the COM registration stored under one HKEY_CLASSES_ROOT subkey and adds a row to
' ListView1 for each reference that the helper checks cannot resolve, such as a server path, icon
' path, AppID, ProgID, TypeLib or CLSID value. The single method branches on the outside value
' CurrentSubScan: 1 walks the server, icon, reference and category subkeys of a class key, 2
' checks proxy/stub and TypeLib values, and 3 hands a key to a VMRegTypeLib_COM search. Every
' lookup goes to HKEY_CLASSES_ROOT, while RootKey only prefixes the location shown in each row. In
' case 1 the outside flag ScanEXtentedErrs starts at 0 and is raised to 1 by many of the branches
' that end without a row, and the PersistentHandler, conversion and category subkeys are examined
' only while it is still 0. The shellex and shell subkeys are passed on to ShellEX_COM and
' Shells_COM whatever the flag holds.
Imports WindowsApplication1.VReg
Imports Microsoft.Win32
Imports System.Drawing.Color

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "!Scan ActiveX"
    ''' <summary>
    ''' Declared with no return type and no Return statement, so its value is always Nothing; the
    ''' work shows only as rows added through AddItem and as the value left in ScanEXtentedErrs.
    ''' SKey is a path relative to HKEY_CLASSES_ROOT and is used for every read, whereas RootKey is
    ''' only text joined with "\" and SKey to build the displayed location. Passing a different
    ''' RootKey therefore changes the labels on the rows but not which keys are read.
    ''' </summary>
    Public Function CheckActiveX(ByVal RootKey As String, ByVal SKey As String)
        ' Under On Error Resume Next a runtime error in any call skips only that statement and
        ' execution goes on with the next one. A failed assignment can therefore leave RegString
        ' or ErrNumber holding what an earlier section put there, instead of stopping the scan of
        ' this key.
        On Error Resume Next
        Dim ErrMsg As String = ""
        Dim RegString As String
        Dim ErrNumber As Integer = 0
        ' ScanEXtentedErrs is not declared here, so its value outlives the call; it is reset on
        ' every call, so after return it reflects only this key. Cases 2 and 3 never raise it, so
        ' it is still 0 when they finish.
        ScanEXtentedErrs = 0


        ' CurrentSubScan is read from outside the method rather than passed in. There is no Case
        ' Else, so any value other than 1, 2 or 3 makes the call do nothing beyond resetting
        ' ScanEXtentedErrs.
        Select Case CurrentSubScan
            Case 1
                ' The AppID value on SKey names a key that must exist as AppID\<value> under
                ' HKEY_CLASSES_ROOT. A blank or whitespace-only value is reported with
                ' LanguageBD(12), a value with no matching key with LanguageBD(38). These two rows
                ' pass 9 as the last argument of AddItem, where every other row in the method
                ' passes 10.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey) = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey, "AppID", ErrNumber)
                    If ErrNumber = 0 Then
                        ' When GetRegValue returns the text "vErrorV64/32_NoName" the value is
                        ' neither treated as blank nor looked up, so it adds no row. A read error
                        ' (ErrNumber not 0) is skipped the same way, and in neither case is
                        ' ScanEXtentedErrs raised for the AppID section.
                        If RegString <> "vErrorV64/32_NoName" Then
                            If Trim(RegString) = "" Then
                                ' Every report in this method sets ListViewName to ListView1 right
                                ' before calling AddItem; a new report should keep that pairing.
                                ListViewName = ListView1
                                AddItem("AppID", RegString, RootKey + "\" + SKey, LanguageBD(12), 9)

                            Else
                                ' The lookup path is built by plain concatenation: a value V is
                                ' checked as HKEY_CLASSES_ROOT\AppID\V, with no trimming or quote
                                ' removal, so surrounding spaces in V become part of the key name.
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "AppID\" + RegString) = False Then
                                    ListViewName = ListView1
                                    AddItem("AppID", RegString, RootKey + "\" + SKey, LanguageBD(38), 9)
                                Else
                                    ' An existing AppID key is enough to raise the flag, which
                                    ' alone keeps the extended checks further down from running
                                    ' for this key.
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    End If
                End If
                ' The server-style subkeys (InprocServer32 here, then InprocServer, LocalServer32,
                ' LocalServer, InprocHandler32, InprocHandler, DefaultIcon and ToolboxBitmap32)
                ' share one pattern: read the default value, then report it either as blank or as
                ' pointing at nothing, each section with its own pair of LanguageBD messages. Here
                ' 17 marks a blank value and 16 an unresolved path. Most sections differ only in
                ' subkey name and message numbers, so a change to the pattern has to be repeated
                ' in each copy.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocServer32") = True Then
                    ErrMsg = ""
                    ' The empty value name reads the key's default value. ErrMsg was cleared just
                    ' above, so a blank value produces a row whose value column is empty.
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\InprocServer32", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then

                            ' For a blank value InitOthersRegObect alone decides the outcome:
                            ' False adds the LanguageBD(17) row, True raises the flag and adds
                            ' nothing.
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer32", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer32", LanguageBD(17), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If

                        Else
                            ' From here on ErrMsg holds the decoded path, and that decoded text,
                            ' not the raw registry string, is what the row displays and what
                            ' CheckInSysPath and CheckWithExtension receive.
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            ' A value counts as an absolute path when characters 2 and 3 of the
                            ' CorectStr result are ":\". For C:\Windows\System32\a.dll,
                            ' Mid(...,2,2) gives ":\" and this branch runs; for a bare name such
                            ' as ole32.dll it gives "le", so the Else branch below handles it.
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                ' For an absolute path a row is added only when three checks all
                                ' return False, in this order: InitFileEX2 on the CorectStr path,
                                ' InitOthersRegObect on the registry key, then CheckWithExtension
                                ' on ErrMsg. The first one that returns True ends the chain,
                                ' raises ScanEXtentedErrs and adds nothing, and the later checks
                                ' are not called.
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer32", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer32", LanguageBD(16), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                ' A bare name skips InitFileEX2 and CheckWithExtension. Only
                                ' CheckInSysPath and InitOthersRegObect must both return False for
                                ' the LanguageBD(16) row, and a True from either raises the flag.
                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer32", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer32", LanguageBD(16), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ' A failed read of the default value adds no row but still raises the
                        ' flag, so an unreadable server key also suppresses the extended checks.
                        ScanEXtentedErrs = 1
                    End If

                End If


                ' Same pattern for InprocServer: LanguageBD(19) for a blank value and 18 for a
                ' path that no check resolves.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocServer") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\InprocServer", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then


                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer", LanguageBD(19), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If


                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer", LanguageBD(18), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocServer", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocServer", LanguageBD(18), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' Same pattern for LocalServer32: LanguageBD(43) for a blank value and 42 for an
                ' unresolved path.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\LocalServer32") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\LocalServer32", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer32", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer32", LanguageBD(43), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If

                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer32", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer32", LanguageBD(42), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer32", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer32", LanguageBD(42), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If
                ' Same pattern for LocalServer: LanguageBD(57) for a blank value and 56 for an
                ' unresolved path.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\LocalServer") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\LocalServer", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer", LanguageBD(57), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If

                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer", LanguageBD(56), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\LocalServer", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\LocalServer", LanguageBD(56), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If


                ' Same pattern for InprocHandler32: LanguageBD(59) for a blank value and 58 for an
                ' unresolved path.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocHandler32") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\InprocHandler32", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then


                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler32", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler32", LanguageBD(59), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If


                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler32", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler32", LanguageBD(58), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler32", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler32", LanguageBD(58), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' Same pattern for InprocHandler: LanguageBD(61) for a blank value and 60 for an
                ' unresolved path.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocHandler") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\InprocHandler", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then


                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler", LanguageBD(61), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If


                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler", LanguageBD(60), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\InprocHandler", False, 1) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\InprocHandler", LanguageBD(60), 10)
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' DefaultIcon uses LanguageBD(15) for a blank value and 14 for an unresolved path.
                ' Its absolute-path branch matches the server sections, but its bare-name branch
                ' adds further checks before it reports.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\DefaultIcon") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\DefaultIcon", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then


                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\DefaultIcon", False, 1) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\DefaultIcon", LanguageBD(15), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If

                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\DefaultIcon", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\DefaultIcon", LanguageBD(14), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\DefaultIcon", False, 1) = False Then
                                        ' Before reporting an icon value that is neither an
                                        ' absolute path nor accepted by CheckInSysPath, i collects
                                        ' reasons to stay silent: a LocalizedString value on SKey
                                        ' that InitFileEX2 accepts after decoding, or any of five
                                        ' sibling subkeys that InitKey accepts. Any one of them
                                        ' sets i to 1 and drops the row. In that case
                                        ' ScanEXtentedErrs is left as it was, unlike the other
                                        ' branches that end without a row.
                                        Dim i As Integer = 0
                                        ' This read reuses RegString and ErrNumber and overwrites
                                        ' the DefaultIcon value. ErrMsg still holds the decoded
                                        ' icon path, and that is what a row shows.
                                        RegString = GetRegValue(RegistryHive.ClassesRoot, SKey, "LocalizedString", ErrNumber)
                                        If ErrNumber = 0 Then
                                            If Trim(RegString) <> "" Then
                                                If InitFileEX2(CorectStr(DecodeEnvironmentPath(RegString))) = True Then i = 1
                                            End If
                                        End If
                                        ' The five InitKey probes all run and do not stop at the
                                        ' first hit; their order does not matter, since each can
                                        ' only set i to 1. Windows compares registry key names
                                        ' without regard to case, so the spelling InProcServer32
                                        ' here finds the same key as InprocServer32 above.
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InProcServer32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\clsid") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocHandler32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\LocalServer32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ProgID") = True Then i = 1
                                        If i = 0 Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\DefaultIcon", LanguageBD(14), 10)
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' ToolboxBitmap32 uses LanguageBD(45) for a blank value and 44 for an unresolved
                ' path. Its blank-value branch requires CheckWithExtension to return False in
                ' addition to InitOthersRegObect before it reports.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ToolboxBitmap32") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\ToolboxBitmap32", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then


                            If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\ToolboxBitmap32", False, 1) = False Then
                                If CheckWithExtension(ErrMsg) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\ToolboxBitmap32", LanguageBD(45), 10)
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else
                                ScanEXtentedErrs = 1
                            End If

                        Else
                            ErrMsg = DecodeEnvironmentPath(RegString)
                            If Mid(CorectStr(ErrMsg), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(ErrMsg)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\ToolboxBitmap32", False, 1) = False Then
                                        If CheckWithExtension(ErrMsg) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\ToolboxBitmap32", LanguageBD(44), 10)
                                        Else
                                            ScanEXtentedErrs = 1
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            Else

                                If CheckInSysPath(ErrMsg) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\ToolboxBitmap32", False, 1) = False Then
                                        ' The bare-name branch uses the same five-subkey probe as
                                        ' DefaultIcon but has no LocalizedString check, and, as
                                        ' there, a hit drops the row without raising the flag.
                                        Dim i As Integer = 0
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InProcServer32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\clsid") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\InprocHandler32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\LocalServer32") = True Then i = 1
                                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ProgID") = True Then i = 1
                                        If i = 0 Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\ToolboxBitmap32", LanguageBD(44), 10)
                                        End If
                                    Else
                                        ScanEXtentedErrs = 1
                                    End If
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' ProgID, VersionIndependentProgID and TypeLib are checked only by key existence,
                ' with no file lookup. The row shows the raw RegString rather than a decoded path.
                ' A blank value reports LanguageBD(20) for ProgID and LanguageBD(12) for the other
                ' two.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ProgID") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\ProgID", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProgID", LanguageBD(20), 10)
                        Else
                            ' The ProgID value, after DelChr34, is looked up as a top-level key of
                            ' HKEY_CLASSES_ROOT, so a value P is checked as HKEY_CLASSES_ROOT\P. A
                            ' missing key reports LanguageBD(40), and an existing one raises the
                            ' flag.
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, DelChr34(RegString)) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProgID", LanguageBD(40), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' VersionIndependentProgID uses the same DelChr34 and top-level lookup as ProgID,
                ' and reports LanguageBD(41) when the key is missing.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\VersionIndependentProgID") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\VersionIndependentProgID", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\VersionIndependentProgID", LanguageBD(12), 10)
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, DelChr34(RegString)) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\VersionIndependentProgID", LanguageBD(41), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\TypeLib") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\TypeLib", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TypeLib", LanguageBD(12), 10)
                        Else
                            ' The TypeLib value V is checked as HKEY_CLASSES_ROOT\TypeLib\V, and a
                            ' missing key reports LanguageBD(39). Unlike the ProgID values it is
                            ' not passed through DelChr34, so the text is used exactly as read.
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "TypeLib\" + RegString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TypeLib", LanguageBD(39), 10)
                            Else
                                ScanEXtentedErrs = 1
                            End If
                        End If
                    Else
                        ScanEXtentedErrs = 1
                    End If

                End If

                ' The extended checks run only when ScanEXtentedErrs is still 0, meaning no
                ' section above reached a branch that raises it. For example, if InitFileEX2
                ' accepts the InprocServer32 path, the flag becomes 1 and none of
                ' PersistentHandler, TreatAs, AutoTreatAs, AutoConvertTo or the category subkeys
                ' is examined for this key.
                If ScanEXtentedErrs = 0 Then


                    ' PersistentHandler, TreatAs, AutoTreatAs and AutoConvertTo each hold a value
                    ' that must name an existing CLSID key. A blank value reports LanguageBD(12)
                    ' and a missing key LanguageBD(9). A failed read here adds nothing and leaves
                    ' the flag alone. Raising the flag inside this block does not skip the checks
                    ' that follow, since the gate was tested once on entry.
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\PersistentHandler") = True Then
                        ErrMsg = ""
                        RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\PersistentHandler", "", ErrNumber)
                        If ErrNumber = 0 Then
                            If Trim(RegString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\PersistentHandler", LanguageBD(12), 10)
                            Else
                                ' A value V is checked as HKEY_CLASSES_ROOT\CLSID\V, with V used
                                ' exactly as read.
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\PersistentHandler", LanguageBD(9), 10)
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    End If
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\TreatAs") = True Then
                        ErrMsg = ""
                        RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\TreatAs", "", ErrNumber)
                        If ErrNumber = 0 Then
                            If Trim(RegString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TreatAs", LanguageBD(12), 10)
                            Else
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TreatAs", LanguageBD(9), 10)
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    End If
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\AutoTreatAs") = True Then
                        ErrMsg = ""
                        RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\AutoTreatAs", "", ErrNumber)
                        If ErrNumber = 0 Then
                            If Trim(RegString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\AutoTreatAs", LanguageBD(12), 10)
                            Else
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\AutoTreatAs", LanguageBD(9), 10)
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    End If

                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\AutoConvertTo") = True Then
                        ErrMsg = ""
                        RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\AutoConvertTo", "", ErrNumber)
                        If ErrNumber = 0 Then
                            If Trim(RegString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\AutoConvertTo", LanguageBD(12), 10)
                            Else
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\AutoConvertTo", LanguageBD(9), 10)
                                Else
                                    ScanEXtentedErrs = 1
                                End If
                            End If
                        End If
                    End If


                    ' The category subkeys are tested with InitOthersRegObect using 2 as the last
                    ' argument, where the server sections pass 1. False adds a LanguageBD(50) row
                    ' with an empty value column.
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\Implemented Categories") = True Then
                        ErrMsg = ""

                        If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\Implemented Categories", False, 2) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), "", RootKey + "\" + SKey + "\Implemented Categories", LanguageBD(50), 10)
                        Else

                            ' True instead starts a VMRegExt search by key name over this subkey,
                            ' one level deep and with an empty SearchString. The same VMRegExt
                            ' instance serves all three category subkeys, and each call sets every
                            ' search property before DoSearch, so a search does not inherit
                            ' settings from the previous one; only SubKey differs. Nothing from
                            ' DoSearch is read back here.
                            VMRegExt.RootKey = ROOT_KEYS.HKEY_CLASSES_ROOT
                            VMRegExt.SearchFlags = SEARCH_FLAGS.KEY_NAME
                            VMRegExt.SubKey = SKey + "\Implemented Categories"
                            VMRegExt.SearchString = ""
                            VMRegExt.RecurseSearch = False
                            VMRegExt.SearchWithoutKeys = False
                            VMRegExt.SearchWithoutValue = True
                            VMRegExt.DoSearch()
                        End If
                    End If
                    ' Required Categories follows Implemented Categories exactly: the same
                    ' InitOthersRegObect test, LanguageBD(50) on False, and the same VMRegExt
                    ' settings on True.
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\Required Categories") = True Then
                        ErrMsg = ""

                        If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\Required Categories", False, 2) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), "", RootKey + "\" + SKey + "\Required Categories", LanguageBD(50), 10)
                        Else

                            VMRegExt.RootKey = ROOT_KEYS.HKEY_CLASSES_ROOT
                            VMRegExt.SearchFlags = SEARCH_FLAGS.KEY_NAME
                            VMRegExt.SubKey = SKey + "\Required Categories"
                            VMRegExt.SearchString = ""
                            VMRegExt.RecurseSearch = False
                            VMRegExt.SearchWithoutKeys = False
                            VMRegExt.SearchWithoutValue = True
                            VMRegExt.DoSearch()
                        End If
                    End If
                    ' ExtendedErrors is handled like the two category subkeys, with the same test,
                    ' message and search settings.
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ExtendedErrors") = True Then
                        ErrMsg = ""

                        If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\ExtendedErrors", False, 2) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), "", RootKey + "\" + SKey + "\ExtendedErrors", LanguageBD(50), 10)
                        Else
                            VMRegExt.RootKey = ROOT_KEYS.HKEY_CLASSES_ROOT
                            VMRegExt.SearchFlags = SEARCH_FLAGS.KEY_NAME
                            VMRegExt.SubKey = SKey + "\ExtendedErrors"
                            VMRegExt.SearchString = ""
                            VMRegExt.RecurseSearch = False
                            VMRegExt.SearchWithoutKeys = False
                            VMRegExt.SearchWithoutValue = True
                            VMRegExt.DoSearch()
                        End If
                    End If

                End If

                ' shellex and shell lie outside the ScanEXtentedErrs gate, so in case 1 they are
                ' examined for every key, whatever the earlier sections found.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\shellex") = True Then

                    ' shellex uses the same InitOthersRegObect test with 2 as the category
                    ' subkeys. True passes the subkey path to ShellEX_COM for its own scan instead
                    ' of a VMRegExt search.
                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey + "\shellex", False, 2) = False Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(SKey, 2), ErrMsg, RootKey + "\" + SKey + "\shellex", LanguageBD(50), 10)
                    Else
                        ShellEX_COM(SKey + "\shellex")
                    End If

                End If
                ' shell has no check beyond its existence, and Shells_COM receives its path
                ' directly.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\shell") = True Then

                    Shells_COM(SKey + "\shell")
                End If

            ' Case 2 checks the ProxyStubClsid32, ProxyStubClsid and TypeLib values of SKey. No
            ' branch here raises ScanEXtentedErrs, so a found target or a failed read ends without
            ' any trace.
            Case 2
                ' Both proxy/stub values must name an existing CLSID\<value> key. A blank value
                ' gives LanguageBD(12) and a missing key gives LanguageBD(9), the same pair the
                ' extended checks of case 1 use.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ProxyStubClsid32") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\ProxyStubClsid32", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProxyStubClsid32", LanguageBD(12), 10)
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProxyStubClsid32", LanguageBD(9), 10)
                            End If
                        End If
                    End If
                End If
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\ProxyStubClsid") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\ProxyStubClsid", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProxyStubClsid", LanguageBD(12), 10)
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + RegString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\ProxyStubClsid", LanguageBD(9), 10)
                            End If
                        End If
                    End If

                End If
                ' The TypeLib check matches the one in case 1 except that a missing library
                ' reports LanguageBD(33) instead of 39 and nothing is raised when it exists.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey + "\TypeLib") = True Then
                    ErrMsg = ""
                    RegString = GetRegValue(RegistryHive.ClassesRoot, SKey + "\TypeLib", "", ErrNumber)
                    If ErrNumber = 0 Then
                        If Trim(RegString) = "" Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TypeLib", LanguageBD(12), 10)
                        Else
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "TypeLib\" + RegString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(SKey, 2), RegString, RootKey + "\" + SKey + "\TypeLib", LanguageBD(33), 10)
                            End If
                        End If
                    End If

                End If

            ' Case 3 checks SKey itself rather than its subkeys.
            Case 3
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, SKey) = True Then
                    ErrMsg = ""

                    ' The same InitOthersRegObect test with 2 as for the category subkeys: False
                    ' reports LanguageBD(50) against the key, and True hands the key to
                    ' VMRegTypeLib_COM.
                    If InitOthersRegObect("HKEY_CLASSES_ROOT", SKey, False, 2) = False Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(SKey, 2), "", RootKey + "\" + SKey, LanguageBD(50), 10)
                    Else
                        ' VMRegTypeLib_COM receives the same settings the category searches give
                        ' VMRegExt (key-name search, one level, empty SearchString), but on SKey
                        ' itself. Every property is set before DoSearch, so nothing carries over
                        ' from an earlier call, and nothing from DoSearch is read back here.
                        VMRegTypeLib_COM.RootKey = ROOT_KEYS.HKEY_CLASSES_ROOT
                        VMRegTypeLib_COM.SearchFlags = SEARCH_FLAGS.KEY_NAME
                        VMRegTypeLib_COM.SubKey = SKey
                        VMRegTypeLib_COM.SearchString = ""
                        VMRegTypeLib_COM.RecurseSearch = False
                        VMRegTypeLib_COM.SearchWithoutKeys = False
                        VMRegTypeLib_COM.SearchWithoutValue = True
                        VMRegTypeLib_COM.DoSearch()
                    End If
                End If

        End Select


    End Function
#End Region

End Class
