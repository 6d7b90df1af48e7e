' Checks registry entries under HKEY_CLASSES_ROOT that the VReg search components report, and
' lists in ListView1 those whose referenced file, CLSID or subkey cannot be resolved. Type library
' keys are judged by their HELPDIR or win32 path, shell extension keys by the CLSID they name, and
' shell verb keys by their Command and DropTarget subkeys. When VMRegShellEX_FTYPE reports a
' handler-group key, it configures and starts VMRegShellEX_FTYPE2, whose per-handler results
' arrive in VMRegShellEX_FTYPE2_SearchFound. Every handler sets the shared ListViewName field to
' ListView1 immediately before each AddItem call.
Imports Microsoft.Win32
Imports System
Imports System.IO.DriveInfo
Imports System.Security.Cryptography

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for each key VMRegTypeLib_COM2 reports. The last path segment decides whether the key's
    ''' own default value (HELPDIR) or the default value of its win32 subkey is checked.
    ''' </summary>
    Private Sub VMRegTypeLib_COM2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegTypeLib_COM2.SearchFound

        ' With Resume Next, a failing call moves on to the next statement. If GetRegValue raises,
        ' ShowString stays Nothing and vTypeValue stays 0, so Trim gives "" and the empty-value
        ' branch runs.
        On Error Resume Next

        Dim Datas As String = ""
        Dim ShowString As String
        Dim vTypeValue As Integer = 0

        ' X is the index of the last backslash, and Ell is the text after it. For "A\B", X = 1 and
        ' Right takes 3 - 1 - 1 = 1 character, giving "B". With no backslash, X = -1 and the whole
        ' key is kept.
        Dim X As Integer = sKey.LastIndexOf("\")
        Dim Ell As String = Strings.Right(sKey, Len(sKey) - X - 1)

        ' Both sides are lower-cased, so "HelpDir" and "HELPDIR" both match.
        Select Case LCase(Ell)
            Case LCase("HELPDIR")

                ' The key is checked again before its default value ("" name) is read, so a key
                ' removed since the search reported it adds nothing.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
                    Datas = ""
                    ' vTypeValue is filled in by GetRegValue. The value is examined only when that
                    ' type code comes back as 0.
                    ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey, "", vTypeValue)
                    If vTypeValue = 0 Then
                        If Trim(ShowString) = "" Then

                            ' An empty path is listed with LanguageBD(12) only when
                            ' InitOthersRegObect also returns False for the key.
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, False, 1L) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey, LanguageBD(12), 10)
                            End If

                        Else
                            ' Environment references are expanded first, so the drive-letter test
                            ' below sees the final path.
                            Datas = DecodeEnvironmentPath(ShowString)
                            ' Characters 2 and 3 equal ":\" only for a drive-rooted path such as
                            ' "C:\x\y.tlb", where ":" is at position 2. Any other text is treated
                            ' as a bare or relative name and goes to CheckInSysPath.
                            If Mid$(CorectStr(Datas), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(Datas)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, False, 1L) = False Then
                                        ' A drive-rooted path is listed only after InitFileEX2,
                                        ' InitOthersRegObect and CheckWithExtension all return
                                        ' False. The relative branch has no extension check.
                                        If CheckWithExtension(Datas) = False Then
                                            ListViewName = ListView1
                                            AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey, LanguageBD(24), 10)
                                        End If

                                    End If
                                End If
                            Else
                                If CheckInSysPath(Datas) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, False, 1L) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey, LanguageBD(24), 10)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            ' Any last segment other than HELPDIR is checked through its win32 subkey. The steps
            ' mirror the HELPDIR branch but use the subkey path and, for a non-empty path,
            ' LanguageBD(2) instead of LanguageBD(24).
            Case Else


                ' A key without a win32 subkey adds nothing.
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey + "\win32") = True Then
                    Datas = ""
                    ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey + "\win32", "", vTypeValue)
                    If vTypeValue = 0 Then
                        If Trim(ShowString) = "" Then

                            If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\win32", False, 1L) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey + "\win32", LanguageBD(12), 10)
                            End If

                        Else
                            Datas = DecodeEnvironmentPath(ShowString)
                            If Mid$(CorectStr(Datas), 2, 2) = ":\" Then
                                If InitFileEX2(CorectStr(Datas)) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\win32", False, 1L) = False Then
                                        If CheckWithExtension(Datas) = False Then
                                            ListViewName = ListView1
                                            ' The item's registry column carries the full win32
                                            ' path, so it points at the value that failed rather
                                            ' than at its parent key.
                                            AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey + "\win32", LanguageBD(2), 10)
                                        End If
                                    End If
                                End If
                            Else
                                If CheckInSysPath(Datas) = False Then
                                    If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\win32", False, 1L) = False Then
                                        ListViewName = ListView1
                                        AddItem(GetShotAXkey(sKey, 2), Datas, sRootKey + "\" + sKey + "\win32", LanguageBD(2), 10)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs for each key VMRegShellEX_FTYPE reports. Keys whose last segment starts with "{" are
    ''' checked as CLSID names. Named handler keys are checked by value, and handler-group keys
    ''' trigger a second search.
    ''' </summary>
    Private Sub VMRegShellEX_FTYPE_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShellEX_FTYPE.SearchFound

        On Error Resume Next

        Dim Datas As String = ""
        Dim ShowString As String
        Dim vTypeValue As Integer = 0

        Dim X As Integer = sKey.LastIndexOf("\")
        Dim Ell As String = Strings.Right(sKey, Len(sKey) - X - 1)

        ' Only the first character is tested, so "{" followed by anything takes this branch.
        If Mid$(Ell, 1, 1) = "{" Then
            If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
                Datas = ""
                ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey, "", vTypeValue)
                If vTypeValue = 0 Then
                    If Trim(ShowString) = "" Then
                        ' With an empty default value, the item is listed with LanguageBD(10) only
                        ' when CLSID\<segment> is also absent.
                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + Ell) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(10), 11)
                        End If
                    Else
                        ' With a non-empty value, the item is listed only when neither the segment
                        ' nor the value resolves under CLSID\.
                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + Ell) = False Then
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + ShowString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(23), 11)
                            End If
                        End If
                    End If
                End If
            End If
        Else

            Select Case LCase(Ell)
                ' IconHandler and DropHandler take a single CLSID as their default value. An empty
                ' value is listed at once with LanguageBD(12), without any lookup.
                Case LCase("IconHandler")

                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
                        Datas = ""
                        ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey, "", vTypeValue)
                        If vTypeValue = 0 Then
                            If Trim(ShowString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(12), 11)
                            Else
                                ' A non-empty value is looked up as CLSID\<value>, and a miss is
                                ' listed with LanguageBD(9).
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + ShowString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(9), 11)
                                End If
                            End If
                        End If
                    End If

                Case LCase("DropHandler")

                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
                        Datas = ""
                        ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey, "", vTypeValue)
                        If vTypeValue = 0 Then
                            If Trim(ShowString) = "" Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(12), 11)
                            Else
                                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + ShowString) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(9), 11)
                                End If
                            End If
                        End If
                    End If

                ' Each group key starts a non-recursive key-name search of its own children on the
                ' shared VMRegShellEX_FTYPE2 component. All six properties are reassigned before
                ' every DoSearch, so settings from a previous group never carry over.
                Case LCase("CopyHookHandlers")

                    VMRegShellEX_FTYPE2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_FTYPE2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_FTYPE2.SubKey = sKey
                    VMRegShellEX_FTYPE2.SearchString = ""
                    ' RecurseSearch False limits the results to the group's direct children, which
                    ' VMRegShellEX_FTYPE2_SearchFound then checks one by one.
                    VMRegShellEX_FTYPE2.RecurseSearch = False

                    VMRegShellEX_FTYPE2.SearchWithoutKeys = False
                    VMRegShellEX_FTYPE2.SearchWithoutValue = True
                    ' The five group cases are identical apart from the name they match, so any
                    ' change to one must be repeated in the others.
                    VMRegShellEX_FTYPE2.DoSearch()

                Case LCase("DragDropHandlers")

                    VMRegShellEX_FTYPE2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_FTYPE2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_FTYPE2.SubKey = sKey
                    VMRegShellEX_FTYPE2.SearchString = ""
                    VMRegShellEX_FTYPE2.RecurseSearch = False

                    VMRegShellEX_FTYPE2.SearchWithoutKeys = False
                    VMRegShellEX_FTYPE2.SearchWithoutValue = True
                    VMRegShellEX_FTYPE2.DoSearch()

                Case LCase("PropertySheetHandlers")

                    VMRegShellEX_FTYPE2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_FTYPE2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_FTYPE2.SubKey = sKey
                    VMRegShellEX_FTYPE2.SearchString = ""
                    VMRegShellEX_FTYPE2.RecurseSearch = False

                    VMRegShellEX_FTYPE2.SearchWithoutKeys = False
                    VMRegShellEX_FTYPE2.SearchWithoutValue = True
                    VMRegShellEX_FTYPE2.DoSearch()

                Case LCase("ContextMenuHandlers")

                    VMRegShellEX_FTYPE2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_FTYPE2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_FTYPE2.SubKey = sKey
                    VMRegShellEX_FTYPE2.SearchString = ""
                    VMRegShellEX_FTYPE2.RecurseSearch = False

                    VMRegShellEX_FTYPE2.SearchWithoutKeys = False
                    VMRegShellEX_FTYPE2.SearchWithoutValue = True
                    VMRegShellEX_FTYPE2.DoSearch()

                Case LCase("ExtShellFolderViews")

                    VMRegShellEX_FTYPE2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_FTYPE2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_FTYPE2.SubKey = sKey
                    VMRegShellEX_FTYPE2.SearchString = ""
                    VMRegShellEX_FTYPE2.RecurseSearch = False

                    VMRegShellEX_FTYPE2.SearchWithoutKeys = False
                    VMRegShellEX_FTYPE2.SearchWithoutValue = True
                    VMRegShellEX_FTYPE2.DoSearch()


            End Select

        End If
    End Sub

    ''' <summary>
    ''' Checks each child of a handler group. An empty default value relies on the child's own name
    ''' being a CLSID.
    ''' </summary>
    Private Sub VMRegShellEX_FTYPE2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShellEX_FTYPE2.SearchFound

        On Error Resume Next

        Dim Datas As String = ""
        Dim ShowString As String
        Dim vTypeValue As Integer = 0

        Dim X As Integer = sKey.LastIndexOf("\")
        Dim Ell As String = Strings.Right(sKey, Len(sKey) - X - 1)

        ' A non-empty value gets three chances to resolve before it is listed with LanguageBD(23):
        ' CLSID\<child name>, CLSID\<value>, and finally the value itself as a key path under
        ' HKEY_CLASSES_ROOT.
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
            Datas = ""
            ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey, "", vTypeValue)
            If vTypeValue = 0 Then
                If Trim(ShowString) = "" Then
                    ' For an empty value, only the child name is tried, as in the "{" branch of
                    ' VMRegShellEX_FTYPE_SearchFound.
                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + Ell) = False Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(10), 11)
                    End If
                Else
                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + Ell) = False Then
                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + ShowString) = False Then
                            ' This third lookup lets a value that already holds a full key path,
                            ' such as one starting with "CLSID\", resolve as it stands.
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, ShowString) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey, LanguageBD(23), 11)
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs for each shell verb key. A verb with neither a Command nor a DropTarget subkey is
    ''' listed once. Otherwise both subkeys are checked independently, so one verb can produce two
    ''' items.
    ''' </summary>
    Private Sub VMRegShell_FTYPE_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShell_FTYPE.SearchFound

        On Error Resume Next

        Dim Datas As String = ""
        Dim ShowString As String
        Dim vTypeValue As Integer = 0

        ' The LanguageBD(27) item is added only when both InitKey calls return False and the verb
        ' key itself still exists.
        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey + "\Command") = False Then
            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey + "\DropTarget") = False Then
                If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) = True Then
                    ListViewName = ListView1
                    AddItem(GetShotAXkey(sKey, 1), "", sRootKey + "\" + sKey, LanguageBD(27), 11)
                    ' Leaving here keeps a verb that has already been listed for missing subkeys
                    ' from being listed again by the checks below.
                    Exit Sub
                End If
            End If
        End If


        ' The Command default value goes through the same path checks as the type library handler,
        ' with LanguageBD(11) for an empty value and LanguageBD(2) for an unresolved path.
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey + "\Command") = True Then
            Datas = ""
            ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey + "\Command", "", vTypeValue)
            If vTypeValue = 0 Then
                If Trim(ShowString) = "" Then

                    If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\Command", False, 1L) = False Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 1), Datas, sRootKey + "\" + sKey + "\Command", LanguageBD(11), 11)
                    End If

                Else
                    Datas = DecodeEnvironmentPath(ShowString)
                    ' As above, a value such as "C:\..." is tested as a file, and anything else is
                    ' looked up through CheckInSysPath.
                    If Mid$(CorectStr(Datas), 2, 2) = ":\" Then
                        If InitFileEX2(CorectStr(Datas)) = False Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\Command", False, 1L) = False Then
                                If CheckWithExtension(Datas) = False Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 1), Datas, sRootKey + "\" + sKey + "\Command", LanguageBD(2), 11)
                                End If
                            End If
                        End If
                    Else
                        If CheckInSysPath(Datas) = False Then
                            If InitOthersRegObect("HKEY_CLASSES_ROOT", sKey + "\Command", False, 1L) = False Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 1), Datas, sRootKey + "\" + sKey + "\Command", LanguageBD(2), 11)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' DropTarget is checked even when Command was present.
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey + "\DropTarget") = True Then
            Datas = ""
            ' This reads the value named "CLSID", not the default value, so Datas is unused on
            ' this path.
            ShowString = GetRegValue(RegistryHive.ClassesRoot, sKey + "\DropTarget", "CLSID", vTypeValue)
            If vTypeValue = 0 Then
                ' Results equal to this sentinel string are skipped, so they are never treated as
                ' a CLSID. A real empty value is listed with LanguageBD(12), and a CLSID missing
                ' under CLSID\ is listed with LanguageBD(9).
                If ShowString <> "vErrorV64/32_NoName" Then
                    If Trim(ShowString) = "" Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey + "\DropTarget", LanguageBD(12), 11)
                    Else
                        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" + ShowString) = False Then
                            ListViewName = ListView1
                            AddItem(GetShotAXkey(sKey, 1), ShowString, sRootKey + "\" + sKey + "\DropTarget", LanguageBD(9), 11)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
