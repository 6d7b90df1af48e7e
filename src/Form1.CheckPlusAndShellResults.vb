' Scans HKEY_CLASSES_ROOT for shell, shell-extension, ActiveX and type-library registrations and
' adds to ListView1, through AddItem, each entry whose referenced key, class or file does not
' resolve. Registry search components raise SearchFound for each key they find, and the handlers
' here check that key. Some handlers set up a second search component on the found key and call
' DoSearch, so checks move down into nested handler lists. CheckPLUS and CheckWowW32Folder retry
' InitFileEX2 with rewritten paths, such as a truncated path or a 32-bit redirected folder, before
' a path counts as failing. IgnoredList matches a key, value name or value data against
' IgnoreListReg. Every report first sets the shared ListViewName to ListView1 and then calls
' AddItem.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries rewritten forms of str in a fixed order and returns True as soon as InitFileEX2
    ''' accepts one. The forms are: the text before a "\.\" or "\..\" segment, str with ",@" turned
    ''' into a backslash, the text before "\%LCID%", and finally the containing folder. If every
    ''' form fails, the result is False.
    ''' </summary>
    Public Function CheckPLUS(str As String) As Boolean
        On Error Resume Next
        CheckPLUS = False
        Dim strLoKup As String

        Dim lenPath As Integer
        ' IndexOf is 0-based and Mid is 1-based, so Mid(str, 1, lenPath) keeps exactly the
        ' characters before the marker. For "C:\App\.\x.dll", IndexOf gives 6 and the lookup is
        ' "C:\App". A marker at index 0 is rejected by the "> 0" test, because it would leave an
        ' empty prefix.
        If str.IndexOf("\.\") > 0 Then


            lenPath = str.IndexOf("\.\")
            If lenPath > 0 Then
                strLoKup = Mid(str, 1, lenPath)
                If InitFileEX2(CorectStr(strLoKup)) Then
                    Return True
                End If
            End If
        End If

        ' Same truncation for a parent segment: "C:\A\..\b.exe" gives index 4, so "C:\A" is
        ' tested.
        If str.IndexOf("\..\") > 0 Then

            lenPath = str.IndexOf("\..\")
            If lenPath > 0 Then
                strLoKup = Mid(str, 1, lenPath)
                If InitFileEX2(CorectStr(strLoKup)) Then
                    Return True
                End If
            End If
        End If
        ' Every success above returns at once, so CheckPLUS is still False here and these guards
        ' always pass.
        If CheckPLUS = False Then
            lenPath = str.IndexOf(",@")
            If lenPath > 0 Then
                ' Replace changes every ",@" in the string, not just the first. For example,
                ' "C:\Lib,@x.dll" becomes "C:\Lib\x.dll", and that whole path is tested.
                strLoKup = Replace(str, ",@", "\")
                If InitFileEX2(CorectStr(strLoKup)) Then
                    Return True
                End If
            End If
        End If



        If CheckPLUS = False Then
            ' Both sides are lower-cased, so "\%lcid%" matches in any case. The index found in
            ' LCase(str) is then used to cut the original str.
            lenPath = LCase(str).IndexOf("\%LCID%".ToLower)
            If lenPath > 0 Then
                strLoKup = Mid(str, 1, lenPath)
                If InitFileEX2(CorectStr(strLoKup)) Then
                    Return True
                End If
            End If
        End If

        If CheckPLUS = False Then

            ' Used only when every earlier form failed. A file name with no dot (IndexOf -1) or a
            ' leading dot (IndexOf 0) makes the folder from GetOnlyPathFolder the candidate.
            lenPath = GetFileNameOnly(str, True).IndexOf(".")
            If lenPath <= 0 Then
                If InitFileEX2(GetOnlyPathFolder(CorectStr(str))) = True Then
                    CheckPLUS = True
                End If
            End If
        End If


        Return CheckPLUS
    End Function
    ''' <summary>
    ''' Tries the 32-bit redirected form of a path taken from the value data or the value name.
    ''' "\system32\" is mapped to "\syswow64\" only when Key contains "\Wow6432Node\". "\Program
    ''' Files\" is mapped to "\Program Files (x86)\" for any key. The order is data before name,
    ''' system32 before Program Files. It returns True at the first candidate that is a drive-letter
    ''' path and that InitFileEX2 accepts.
    ''' </summary>
    Public Function CheckWowW32Folder(Key As String, valname As String, Valdata As String, Optional Category As Integer = 0) As Boolean
        Dim boFound As Boolean = False
        Dim aFile As String
        ' The test looks for the literal text in the raw value before any decoding. An environment
        ' variable that only expands to a system32 path does not take this branch.
        If InStr(Key.ToLower, "\Wow6432Node\".ToLower) <> 0 Then
            If InStr(Valdata.ToLower, "\system32\".ToLower) <> 0 Then
                ' The path is expanded and then lower-cased as a whole, so the tested candidate is
                ' lower case. For example, "%SystemRoot%\System32\a.dll" becomes
                ' "...\syswow64\a.dll" under the expanded root.
                aFile = CorectStr(Replace(DecodeEnvironmentPath(Valdata).ToLower, "\system32\".ToLower, "\SysWOW64\".ToLower))
                ' Mid(aFile, 2, 2) = ":\" requires a form like "c:\...". Relative and UNC
                ' candidates are never passed to InitFileEX2.
                If Mid(aFile, 2, 2) = ":\" Then
                    If InitFileEX2(aFile) = True Then
                        boFound = True
                        Return boFound
                    End If
                End If
            End If
            If InStr(valname.ToLower, "\system32\".ToLower) <> 0 Then
                aFile = CorectStr(Replace(DecodeEnvironmentPath(valname).ToLower, "\system32\".ToLower, "\SysWOW64\".ToLower))
                If Mid(aFile, 2, 2) = ":\" Then
                    If InitFileEX2(aFile) = True Then
                        boFound = True
                        Return boFound
                    End If
                End If
            End If
        End If


        ' The Program Files mapping is outside the Wow6432Node block, so it is also tried for
        ' native keys.
        If InStr(Valdata.ToLower, "\Program Files\".ToLower) <> 0 Then

            aFile = CorectStr(Replace(DecodeEnvironmentPath(Valdata).ToLower, "\Program Files\".ToLower, "\Program Files (x86)\".ToLower))
            If Mid(aFile, 2, 2) = ":\" Then
                If InitFileEX2(aFile) = True Then
                    boFound = True
                    Return boFound
                End If
            End If
        End If

        ' The last candidate sets boFound without returning early, so its result leaves through
        ' the final Return.
        If InStr(valname.ToLower, "\Program Files\".ToLower) <> 0 Then
            aFile = CorectStr(Replace(DecodeEnvironmentPath(valname).ToLower, "\Program Files\".ToLower, "\Program Files (x86)\".ToLower))
            If Mid(aFile, 2, 2) = ":\" Then
                If InitFileEX2(aFile) = True Then
                    boFound = True
                Else

                End If

            Else


            End If

        Else

        End If

        Return boFound
    End Function
    ''' <summary>
    ''' Each IgnoreListReg entry has the form "text‡¦‡type". Type "1" compares the text with key,
    ''' "2" with ValName and "3" with ValVal. Matching is whole-string and case-insensitive, and the
    ''' first match ends the loop with True. If IgnoreListReg is Nothing, or no entry matches, the
    ''' result is False.
    ''' </summary>
    Public Function IgnoredList(ValName As String, ValVal As String, key As String) As Boolean
        On Error Resume Next

        IgnoredList = False

        If IgnoreListReg Is Nothing Then
            Exit Function
        End If
        Dim u As Integer
        Dim ss() As String
        ' The loop stops at UBound - 1, so the last array element is not read. With UBound 3, only
        ' indices 0 to 2 are compared.
        For u = 0 To UBound(IgnoreListReg) - 1
            If Trim(IgnoreListReg(u)) <> "" Then
                ss = Split(IgnoreListReg(u), "‡¦‡")
                ss(0) = Trim(ss(0))
                ' Code 10 is a line feed. Replace removes every line feed in the text, not only
                ' the leading one.
                If AscW(Mid(ss(0), 1, 1)) = 10 Then
                    ss(0) = Replace(ss(0), Chr(10), "")
                End If
                ' Code 63 is "?". Only one leading "?" is removed. For example, "?HKCU\Soft"
                ' becomes "HKCU\Soft".
                If AscW(Mid(ss(0), 1, 1)) = 63 Then
                    ss(0) = Strings.Right(ss(0), Len(ss(0)) - 1)

                End If

                ' An entry needs exactly one separator, giving two parts. Entries with none or
                ' several are skipped, as are type codes other than "1" to "3".
                If UBound(ss) = 1 Then
                    Select Case ss(1)
                        Case "1"
                            If LCase(key) = LCase(ss(0)) Then
                                IgnoredList = True
                                Exit For
                            End If
                        Case "2"
                            If LCase(ValName) = LCase(ss(0)) Then
                                IgnoredList = True
                                Exit For
                            End If
                        Case "3"
                            If LCase(ValVal) = LCase(ss(0)) Then
                                IgnoredList = True
                                Exit For
                            End If
                    End Select



                End If

            End If
        Next
    End Function
    ''' <summary>
    ''' Handles each key found by VMRegExt. A key is reported with LanguageBD(23) only when its
    ''' default value can be read (ry stays 0) and none of these exist under HKEY_CLASSES_ROOT:
    ''' "Component Categories\&lt;last segment&gt;", "CLSID\&lt;last segment&gt;", and, for a
    ''' non-empty default value, "Component Categories\&lt;value&gt;", "CLSID\&lt;value&gt;" or a
    ''' key named by the value itself.
    ''' </summary>
    Private Sub VMRegExt_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegExt.SearchFound
        On Error Resume Next
        Dim strVal As String = ""
        Dim strVal2 As String
        Dim ry As Integer = 0
        Dim vSubkey As String
        Dim strPos As Integer
        strPos = sKey.LastIndexOf("\")
        ' The last path segment is taken. For "A\B\{1}", LastIndexOf gives 3 and Right(7 - 3 - 1)
        ' gives "{1}". A key with no backslash gives -1, so the whole name is kept.
        vSubkey = Strings.Right(sKey, Len(sKey) - strPos - 1)
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
            strVal = "" : strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
            If ry = 0 Then
                If Trim(strVal2) = "" Then

                    If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Component Categories\" & vSubkey) And Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & vSubkey) Then

                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(23), 10)
                    End If
                Else
                    If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Component Categories\" & vSubkey) And Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & vSubkey) Then
                        If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Component Categories\" & strVal2) And Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then
                            If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, strVal2) Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(23), 10)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles each key found by VMRegShellEX_COM. It first looks for a server subkey under the
    ''' path returned by GetParentKeyPath(sKey, 2). If none is found and InitOthersRegObect with
    ''' mode 3 rejects the key, it reports the key and stops. Otherwise it checks the key itself
    ''' according to its name.
    ''' </summary>
    Private Sub VMRegShellEX_COM_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShellEX_COM.SearchFound
        On Error Resume Next
        Dim strVal As String = ""
        Dim strVal2 As String
        Dim ry As Integer = 0
        Dim Keyname As String, vSubkey As String
        Dim strPos As Integer
        Dim boCLSIDFound As Integer = 0
        strPos = sKey.LastIndexOf("\")
        Keyname = Strings.Right(sKey, Len(sKey) - strPos - 1)
        vSubkey = GetParentKeyPath(sKey, 2)
        Select Case LCase(Keyname)
            ' These six handler-container names skip the server probe, so boCLSIDFound stays 0 for
            ' them and they always go through the InitOthersRegObect test below.
            Case LCase("IconHandler"), LCase("DropHandler"), LCase("CopyHookHandlers"), LCase("DragDropHandlers"), LCase("PropertySheetHandlers"), LCase("ContextMenuHandlers")
                boCLSIDFound = 0
            Case LCase("ExtShellFolderViews")
                boCLSIDFound = 0
            Case Else

                ' Probes InProcServer32, then InprocHandler32, then LocalServer32, and stops at
                ' the first that exists.
                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, vSubkey & "\InProcServer32") Then boCLSIDFound = 1
                If boCLSIDFound = 0 Then
                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, vSubkey & "\InprocHandler32") Then boCLSIDFound = 1
                End If
                If boCLSIDFound = 0 Then
                    If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, vSubkey & "\LocalServer32") Then boCLSIDFound = 1
                End If

        End Select


        ' Exit Sub after the report keeps the same key from being reported again by the name-based
        ' checks further down.
        If boCLSIDFound = 0 Then
            If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
                If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, 0, 3) Then
                    strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
                    If ry = 0 Then

                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal2, "HKEY_CLASSES_ROOT" & "\" & sKey, LanguageBD(23), 10)

                        Exit Sub
                    End If

                End If
            End If

        End If


        ' A name starting with "{" is checked as a class identifier. With an empty default value
        ' it is reported with LanguageBD(9) when CLSID\<name> is missing. With a non-empty default
        ' it is reported with LanguageBD(23) when neither CLSID\<name> nor CLSID\<default> exists.
        If Mid(Keyname, 1, 1) = "{" Then

            If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
                strVal = "" : strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
                If ry = 0 Then
                    If Trim(strVal2) = "" Then
                        If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & Keyname) Then

                            ListViewName = ListView1
                            AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(9), 10)
                        End If
                    Else
                        If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & Keyname) Then
                            If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(23), 10)
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' For IconHandler and DropHandler, the default value must name an existing CLSID. An
            ' empty value is reported with LanguageBD(12), and a missing class with LanguageBD(9).
            ' The other container names start VMRegShellEX_COM2 on this key instead.
            Select Case LCase(Keyname)
                Case LCase("IconHandler")
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
                        strVal = "" : strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
                        If ry = 0 Then
                            If Trim(strVal2) = "" Then

                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(12), 10)
                            Else
                                If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(9), 10)
                                End If
                            End If
                        End If

                    End If
                Case LCase("DropHandler")
                    If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
                        strVal = "" : strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
                        If ry = 0 Then
                            If Trim(strVal2) = "" Then

                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(12), 10)
                            Else
                                If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(9), 10)

                                End If
                            End If
                        End If
                    End If

                ' These five branches set up VMRegShellEX_COM2 identically. Only SubKey carries
                ' the found key, and RecurseSearch False limits the search to its direct children.
                ' Each child is passed to VMRegShellEX_COM2_SearchFound.
                Case LCase("CopyHookHandlers")
                    VMRegShellEX_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_COM2.SubKey = sKey
                    VMRegShellEX_COM2.SearchString = ""
                    VMRegShellEX_COM2.RecurseSearch = False
                    VMRegShellEX_COM2.SearchWithoutKeys = False
                    VMRegShellEX_COM2.SearchWithoutValue = True
                    VMRegShellEX_COM2.DoSearch()
                Case LCase("DragDropHandlers")
                    VMRegShellEX_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_COM2.SubKey = sKey
                    VMRegShellEX_COM2.SearchString = ""
                    VMRegShellEX_COM2.RecurseSearch = False
                    VMRegShellEX_COM2.SearchWithoutKeys = False
                    VMRegShellEX_COM2.SearchWithoutValue = True
                    VMRegShellEX_COM2.DoSearch()
                Case LCase("PropertySheetHandlers")
                    VMRegShellEX_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_COM2.SubKey = sKey
                    VMRegShellEX_COM2.SearchString = ""
                    VMRegShellEX_COM2.RecurseSearch = False
                    VMRegShellEX_COM2.SearchWithoutKeys = False
                    VMRegShellEX_COM2.SearchWithoutValue = True
                    VMRegShellEX_COM2.DoSearch()
                Case LCase("ContextMenuHandlers")
                    VMRegShellEX_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_COM2.SubKey = sKey
                    VMRegShellEX_COM2.SearchString = ""
                    VMRegShellEX_COM2.RecurseSearch = False
                    VMRegShellEX_COM2.SearchWithoutKeys = False
                    VMRegShellEX_COM2.SearchWithoutValue = True
                    VMRegShellEX_COM2.DoSearch()
                Case LCase("ExtShellFolderViews")
                    VMRegShellEX_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                    VMRegShellEX_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                    VMRegShellEX_COM2.SubKey = sKey
                    VMRegShellEX_COM2.SearchString = ""
                    VMRegShellEX_COM2.RecurseSearch = False
                    VMRegShellEX_COM2.SearchWithoutKeys = False
                    VMRegShellEX_COM2.SearchWithoutValue = True
                    VMRegShellEX_COM2.DoSearch()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Checks one entry inside a handler list. An entry is reported with LanguageBD(9) when its
    ''' default value is empty and CLSID\&lt;entry name&gt; is missing. It is reported with
    ''' LanguageBD(23) when the default is non-empty and neither CLSID\&lt;entry name&gt;,
    ''' CLSID\&lt;default&gt; nor a top-level key named by the default exists.
    ''' </summary>
    Private Sub VMRegShellEX_COM2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShellEX_COM2.SearchFound
        On Error Resume Next
        Dim strVal As String = ""
        Dim strVal2 As String
        Dim ry As Integer = 0
        Dim vSubkey As String
        Dim strPos As Integer
        strPos = sKey.LastIndexOf("\")
        vSubkey = Strings.Right(sKey, Len(sKey) - strPos - 1)
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
            strVal = "" : strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
            If ry = 0 Then
                If Trim(strVal2) = "" Then
                    If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & vSubkey) Then

                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(9), 10)
                    End If
                Else
                    If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & vSubkey) Then
                        If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then
                            If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, strVal2) Then
                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey, LanguageBD(23), 10)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When InitOthersRegObect with mode 0 rejects skey, the key is reported at once with an empty
    ''' value. Otherwise VMRegShell_COM lists its direct subkeys, and each one reaches
    ''' VMRegShell_COM_SearchFound. The return value is always 0.
    ''' </summary>
    Public Function Shells_COM(skey As String) As Integer

        On Error Resume Next


        If Not InitOthersRegObect("HKEY_CLASSES_ROOT", skey, 0, 0) Then

            ListViewName = ListView1
            AddItem(GetShotAXkey(skey, 2), "", "HKEY_CLASSES_ROOT" & "\" & skey, LanguageBD(23), 10)

        Else

            VMRegShell_COM.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMRegShell_COM.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegShell_COM.SubKey = skey
            VMRegShell_COM.SearchString = ""
            VMRegShell_COM.RecurseSearch = False
            VMRegShell_COM.SearchWithoutKeys = False
            VMRegShell_COM.SearchWithoutValue = True
            VMRegShell_COM.DoSearch()

        End If


        Return 0
    End Function
    ''' <summary>
    ''' Same flow as Shells_COM, but it uses GetShotAXkey level 1, last AddItem argument 11, and the
    ''' VMRegShell_FTYPE search component.
    ''' </summary>
    Public Function Shells_FTYPE(skey As String) As Integer

        On Error Resume Next

        If Not InitOthersRegObect("HKEY_CLASSES_ROOT", skey, 0, 0) Then

            ListViewName = ListView1
            AddItem(GetShotAXkey(skey, 1), "", "HKEY_CLASSES_ROOT" & "\" & skey, LanguageBD(23), 11)
        Else
            VMRegShell_FTYPE.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMRegShell_FTYPE.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegShell_FTYPE.SubKey = skey
            VMRegShell_FTYPE.SearchString = ""
            VMRegShell_FTYPE.RecurseSearch = False
            VMRegShell_FTYPE.SearchWithoutKeys = False
            VMRegShell_FTYPE.SearchWithoutValue = True
            VMRegShell_FTYPE.DoSearch()
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Checks one verb key found under a shell key. The Command subkey's default value must be
    ''' non-empty and resolve to a file. The DropTarget subkey's CLSID value must name an existing
    ''' class. boTouched records whether either subkey existed.
    ''' </summary>
    Private Sub VMRegShell_COM_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegShell_COM.SearchFound
        On Error Resume Next
        Dim strVal As String = ""
        Dim strVal2 As String
        Dim ry As Integer = 0
        Dim boTouched As Integer = 0


        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey & "\Command") Then
            strVal = "" : boTouched = 1
            strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey & "\Command", "", ry)
            If ry = 0 Then
                ' An empty command is reported with LanguageBD(12), unless InitOthersRegObect with
                ' mode 1 accepts the Command key.
                If Trim(strVal2) = "" Then

                    If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey & "\Command", 0, 1) Then
                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal, sRootKey & "\" & sKey & "\Command", LanguageBD(12), 10)
                    End If
                Else
                    ' A command that expands to a drive-letter path must pass InitFileEX2 or
                    ' CheckWithExtension before it is reported with LanguageBD(2). Any other
                    ' command, such as a bare program name, is judged by CheckInSysPath. Both
                    ' paths are skipped when InitOthersRegObect with mode 1 accepts the key.
                    strVal = DecodeEnvironmentPath(strVal2)
                    If Mid(CorectStr(strVal), 2, 2) = ":\" Then

                        If Not InitFileEX2(CorectStr(strVal)) = True Then
                            If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey & "\Command", 0, 1) Then
                                If Not CheckWithExtension(strVal) Then
                                    ListViewName = ListView1
                                    AddItem(GetShotAXkey(sKey, 2), strVal, sRootKey & "\" & sKey & "\Command", LanguageBD(2), 10)
                                End If
                            End If

                        End If
                    Else
                        If Not CheckInSysPath(strVal) Then
                            If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey & "\Command", 0, 1) Then


                                ListViewName = ListView1
                                AddItem(GetShotAXkey(sKey, 2), strVal, sRootKey & "\" & sKey & "\Command", LanguageBD(2), 10)
                            End If
                        End If

                    End If

                End If
            End If
        End If

        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey & "\DropTarget") Then
            strVal = "" : boTouched = 1
            ' This reads the named value "CLSID", not the default value that the Command check
            ' uses.
            strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey & "\DropTarget", "CLSID", ry)
            If ry = 0 Then
                ' A result equal to this marker string is never reported. Only other readable
                ' values are judged as empty or as a missing class.
                If strVal2 <> "vErrorV64/32_NoName" Then


                    If Trim(strVal2) = "" Then

                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey & "\DropTarget", LanguageBD(12), 10)
                    Else
                        If Not InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "CLSID\" & strVal2) Then

                            ListViewName = ListView1
                            AddItem(GetShotAXkey(sKey, 2), strVal2, sRootKey & "\" & sKey & "\DropTarget", LanguageBD(9), 10)
                        End If
                    End If

                End If
            End If
        End If
        ' Only a verb key with neither Command nor DropTarget is judged as a whole. It is reported
        ' with LanguageBD(23) when InitOthersRegObect with mode 0 rejects it and its default value
        ' can be read.
        If boTouched = 0 Then
            If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
                If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, 0, 0) Then
                    strVal2 = GetRegValue(RegistryHive.ClassesRoot, sKey, "", ry)
                    If ry = 0 Then

                        ListViewName = ListView1
                        AddItem(GetShotAXkey(sKey, 2), strVal2, "HKEY_CLASSES_ROOT" & "\" & sKey, LanguageBD(23), 10)

                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each type-library key found, InitOthersRegObect with mode 2 decides the outcome. A
    ''' rejected key is reported with LanguageBD(50) and an empty value. An accepted key has its
    ''' direct children passed to VMRegTypeLib_COM2's SearchFound event.
    ''' </summary>
    Private Sub VMRegTypeLib_COM_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegTypeLib_COM.SearchFound
        On Error Resume Next
        Dim strVal As String = ""
        Dim ry As Integer = 0
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, sKey) Then
            strVal = ""
            If Not InitOthersRegObect("HKEY_CLASSES_ROOT", sKey, 0, 2) Then

                ListViewName = ListView1
                AddItem(GetShotAXkey(sKey, 2), "", sRootKey & "\" & sKey, LanguageBD(50), 10)
            Else
                VMRegTypeLib_COM2.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                VMRegTypeLib_COM2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                VMRegTypeLib_COM2.SubKey = sKey
                VMRegTypeLib_COM2.SearchString = ""
                VMRegTypeLib_COM2.RecurseSearch = False
                VMRegTypeLib_COM2.SearchWithoutKeys = False
                VMRegTypeLib_COM2.SearchWithoutValue = True
                VMRegTypeLib_COM2.DoSearch()

            End If

        End If

    End Sub

End Class
