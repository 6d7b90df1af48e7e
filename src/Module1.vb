' Shared helpers and global state for a program that reads, backs up and removes registry keys and
' values, startup shortcuts and file entries. Registry helpers take either a hive enum or a full
' "HKEY_...\sub\key" string that is split at the first backslash, and they work through
' Microsoft.Win32. CorectStr and the InitFileEX family cut command lines down to one path and
' decide whether that path is missing. Backup and ignore files are UTF-16 text with one record per
' line and fields joined by "‡¦‡". SaveRegBackUP opens objReader before VReg.DoSearch and closes
' it afterwards, and VMRegCreateBackup_SearchFound writes into that same writer.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft

Module Module1
    Private Finfo As System.IO.FileInfo

    Public RollBacupNoView As Boolean = False
    Public CountCore As Integer = 0
    Public LV_Border_Color As System.Drawing.Color = Drawing.Color.Gainsboro
    Public ConfPatch As String = "Data\Config.set"
    ''' <summary>
    ''' Recreated for each full-key backup in SaveRegBackUP; WithEvents lets
    ''' VMRegCreateBackup_SearchFound receive every item its search reports.
    ''' </summary>
    Private WithEvents VMRegCreateBackup As VReg
    ''' <summary>
    ''' Shared writer: SaveRegBackUP opens it in append mode with UTF-16 encoding and closes it, and
    ''' the SearchFound handler writes records into it while it is open.
    ''' </summary>
    Private objReader As System.IO.StreamWriter
    ''' <summary>
    ''' Writer used only by AddInIgnore, which opens and closes it within each call.
    ''' </summary>
    Private objWrirer1 As System.IO.StreamWriter
    ''' <summary>
    ''' Counts found items across all backups so Application.DoEvents runs once every nine items
    ''' rather than on each one.
    ''' </summary>
    Private StepDoEv As Integer = 0
    ''' <summary>
    ''' Reset to 0 before a full-key search and set to 1 by the first found item; if it is still 0
    ''' afterwards, the search reported nothing and SaveRegBackUP writes a single "Key" record
    ''' instead.
    ''' </summary>
    Private NoItemForBackUp As Integer
    ''' <summary>
    ''' Chooses where GetIgnore puts the lines it reads: Form7's list view, or the
    ''' IgnoreListReg/IgnoreListFS arrays.
    ''' </summary>
    Public Enum IgnoredLoad
        InListView = 1
        InMemory = 2
    End Enum
    ''' <summary>
    ''' Selects what GetRegCount returns: the subkey count or the value count.
    ''' </summary>
    Public Enum GetCountType
        Regkeys = 1
        RegValues = 2
    End Enum
    ''' <summary>
    ''' Members are numbered from 0 in the order shown; InitRegKey and InitRegKey2 map each member
    ''' to a Registry field by name, so reordering does not change the mapping.
    ''' </summary>
    Public Enum ERegistryPossibleRoots
        HKEY_CLASSES_ROOT
        HKEY_CURRENT_CONFIG
        HKEY_CURRENT_USER
        HKEY_DYNDATA
        HKEY_LOCALE_MACHINE
        HKEY_PERFORMANCE_DATA
        HKEY_USERS
    End Enum
    Public Enum FilesObgV
        DirectoryOnly = 1
        DirectoryAndFile = 2
    End Enum

    Public LPatch As String
    Public LangPath As String
    Public CurrentDiskC As String
    Public CurrentDiskCIdentify As Integer
    Public NeedRescanReg As Integer
    Public NumRescan As Integer
    Public StartUPSoftKeyFirst As Integer = 0
    Public CheckAutoUPDLastVer As Integer = 0
    Public CheckAutoUPDLastFile As Integer = 0
    Public JFolderScan As Boolean = False
    Public RBcopleate As Integer = 0
    Public OPTcopleate As Integer = 0
    Public TabLeftJ As Integer = 0
    Public RunRestRegErr As Integer = 0
    Public CydetraProgLoadComplete As Integer = 0
    Public ListNotChangeIfLoad As Integer = 0
    Public AutoScanOk As Integer = 0
    ''' <summary>
    ''' Indexes run from 0 to 440, so there are 441 text entries; code here reads entries such as
    ''' 164, 295 and 410 to 413 by fixed index, and SaveLastENGLISH writes all of them.
    ''' </summary>
    Public LanguageBD(440) As String
    Public VListRCenter(0) As String
    Public StopSearchFS As Integer = 0
    Public OStype As Integer = 6
    Public XPsize As Integer = 0
    Public XPsizeH As Integer = 0
    Public XPsizeW As Integer = 0
    Public ExtF1 As Integer = 0
    ''' <summary>
    ''' Indexes run from 0 to 10; SetWinStyle reads slots 0, 2, 3, 4, 6 and 8 as the base extended
    ''' style of the matching Form1 list view.
    ''' </summary>
    Public ListLVDefStyle(10) As Integer
    Public PathForOneBackF As String = ""
    Public templbl As String = ""

    Public SysWinPath As String
    Public xx As Integer
    Public yy As Integer
    ''' <summary>
    ''' Opens the subkey with write access, so it returns True only when the key exists and can be
    ''' opened for writing. A Nothing result gives False, and if OpenSubKey throws, control jumps to
    ''' keyerr and returns the False still held in blnReturn.
    ''' </summary>
    Public Function CheckKeyExist(ByVal lngRootKey As ERegistryPossibleRoots, ByVal strKey As String) As Boolean
        On Error GoTo keyerr
        Dim r As Microsoft.Win32.RegistryKey
        Dim blnReturn As Boolean
        r = InitRegKey(lngRootKey)
        r = r.OpenSubKey(strKey, True)
        If r Is Nothing Then
            blnReturn = False
        Else
            blnReturn = True
        End If
        If Not (r Is Nothing) Then
            r.Close()
            r = Nothing
        End If
        CheckKeyExist = blnReturn
        Exit Function
keyerr:
        r.Close()
        r = Nothing
        CheckKeyExist = blnReturn

    End Function
    ''' <summary>
    ''' Maps the enum to the static root key; a value outside the enum matches no Case and leaves
    ''' the result Nothing.
    ''' </summary>
    Private Function InitRegKey(ByVal lngRoot As ERegistryPossibleRoots) As RegistryKey
        On Error GoTo errhandler
        Select Case lngRoot
            Case ERegistryPossibleRoots.HKEY_CLASSES_ROOT
                InitRegKey = Registry.ClassesRoot
            Case ERegistryPossibleRoots.HKEY_CURRENT_CONFIG
                InitRegKey = Registry.CurrentConfig
            Case ERegistryPossibleRoots.HKEY_CURRENT_USER
                InitRegKey = Registry.CurrentUser
            Case ERegistryPossibleRoots.HKEY_DYNDATA
                InitRegKey = Registry.DynData
            Case ERegistryPossibleRoots.HKEY_LOCALE_MACHINE
                InitRegKey = Registry.LocalMachine
            Case ERegistryPossibleRoots.HKEY_PERFORMANCE_DATA
                InitRegKey = Registry.PerformanceData
            Case ERegistryPossibleRoots.HKEY_USERS
                InitRegKey = Registry.Users
        End Select

        Exit Function

errhandler:
        On Error Resume Next
        InitRegKey = Nothing
    End Function

    Public Function StrPtr(ByVal str As String) As Long
        Dim h As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.Alloc(str, Runtime.InteropServices.GCHandleType.Pinned)
        ' The pin is kept, so the string does not move and the address stays valid after return.
        StrPtr = CType(h.AddrOfPinnedObject(), Long)
    End Function
    Public CurUserSid As String
    Public CurAutoOperation As Integer
    ''' <summary>
    ''' This is the BaseDirectory of the current AppDomain; callers such as ReCreateStartUpBackUp
    ''' append sub-paths like "Backup\..." straight onto it without adding a separator.
    ''' </summary>
    Public Function AppPath() As String
        On Error Resume Next
        AppPath = AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Existence test built on the legacy Dir function: a blank or whitespace name counts as
    ''' existing (True), and the attribute mask lets directories and hidden, system or read-only
    ''' entries match. Because Dir accepts wildcards, a pattern such as "C:\Temp\*.tmp" gives True
    ''' when any file matches it.
    ''' </summary>
    Public Function initfile(ByVal FileName As String) As Boolean
        On Error Resume Next
        initfile = False
        If Trim(FileName) = "" Then
            initfile = True
            Exit Function
        End If
        If Dir(FileName, FileAttribute.ReadOnly Or FileAttribute.Hidden Or FileAttribute.System Or FileAttribute.Directory Or FileAttribute.Archive) <> "" Then
            initfile = True
            Exit Function
        End If
        initfile = False
    End Function

    ''' <summary>
    ''' Deletes one value from a key given as "HIVE\sub\key". The hive name is upper-cased and
    ''' matched against five full names, so "HKEY_CURRENT_USER\Software\App" gives root CurrentUser
    ''' and subkey "Software\App". Because of On Error Resume Next the result is True on every path,
    ''' whether or not the key or the value existed.
    ''' </summary>
    Public Function DelRegValue(ByVal KeyName As String, ByVal ValueName As String) As Boolean
        On Error Resume Next
        Dim vR1 As RegistryKey
        Dim vR0 As RegistryKey
        Dim vR2 As RegistryKey
        Dim vR3 As RegistryKey
        Dim vR4 As RegistryKey
        Dim vR5 As RegistryKey
        Dim vR6 As RegistryKey
        Dim vR7 As RegistryKey
        Dim vR8 As RegistryKey
        Dim vR9 As RegistryKey
        Dim strD() As String
        Dim strDD As String
        Dim strtmp As String
        strD = Split(KeyName, "\")
        strDD = strD(0)
        ' Drops the hive name and its backslash. With no backslash the computed length is -1,
        ' Right raises an error that is skipped, strtmp stays Nothing, and nothing is deleted.
        strtmp = Right(KeyName, Len(KeyName) - Len(strD(0)) - 1)

        Select Case UCase(strDD)
            Case "HKEY_CLASSES_ROOT"

                vR1 = Registry.ClassesRoot
            Case "HKEY_LOCAL_MACHINE"

                vR1 = Registry.LocalMachine
            Case "HKEY_CURRENT_USER"

                vR1 = Registry.CurrentUser
            Case "HKEY_USERS"

                vR1 = Registry.Users
            Case "HKEY_CURRENT_CONFIG"

                vR1 = Registry.CurrentConfig
        End Select

        ' The key is opened writable because DeleteValue needs write access; a missing key leaves
        ' vR0 Nothing and the delete is skipped.
        vR0 = vR1.OpenSubKey(strtmp, True)
        If vR0 Is Nothing Then
        Else
            vR0.DeleteValue(ValueName)
            vR0.Close()
        End If
        DelRegValue = True
    End Function
    ''' <summary>
    ''' Opens the subkey writable, or creates it when absent (CreateSubKey also creates any missing
    ''' parent keys), then stores Value as the chosen kind. It returns False when anything throws,
    ''' including an unknown hive (vR1 stays Nothing) or a value that cannot be converted. The
    ''' subkey is closed in Finally on both paths.
    ''' </summary>
    Public Function SetRegValue(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object, Optional ByVal typed As Microsoft.Win32.RegistryValueKind = Microsoft.Win32.RegistryValueKind.String) As Boolean
        Dim vR1, vR0 As Microsoft.Win32.RegistryKey
        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot

                    vR1 = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig

                    vR1 = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser

                    vR1 = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData

                    vR1 = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine

                    vR1 = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData

                    vR1 = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users

                    vR1 = Microsoft.Win32.Registry.Users
            End Select
            vR0 = vR1.OpenSubKey(SubKeyName, True)
            If vR0 Is Nothing Then
                vR0 = vR1.CreateSubKey(SubKeyName)
            End If
            Select Case typed
                Case Microsoft.Win32.RegistryValueKind.String
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.String)
                Case Microsoft.Win32.RegistryValueKind.DWord
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.DWord)
                Case Microsoft.Win32.RegistryValueKind.Binary
                    Dim nBStrLen As Long
                    Dim strBVaL As String 'Convert berarry to string
                    Dim strBVaLR As String
                    Dim ii As Long
                    Dim sBx As Byte
                    strBVaL = ""
                    ' Binary data arrives as hex text. Spaces are removed and each pair of hex
                    ' digits becomes one byte, so "0A 1B" gives bytes 10 and 27.
                    strBVaLR = Replace(Value, " ", "")
                    If strBVaLR = "" Then
                    Else
                        For ii = 0 To Len(strBVaLR) - 1 Step 2
                            ' With an odd number of digits, one digit is left at the end and "0"
                            ' is appended to it, so a trailing "2" is read as &H20 = 32, not 2.
                            If Mid(strBVaLR, ii + 2, 1) = "" Then
                                ' With Option Strict Off the "&H.." text is converted implicitly
                                ' to Byte; a non-hex digit makes the conversion throw, and
                                ' SetRegValue returns False.
                                sBx = "&H" & Mid(strBVaLR, ii + 1, 1) & Mid(strBVaLR, ii + 2, 1) & "0" 'Convert in Byte
                            Else
                                sBx = "&H" & Mid(strBVaLR, ii + 1, 1) & Mid(strBVaLR, ii + 2, 1) 'Convert in Byte
                            End If
                            ' Bytes are gathered as characters through Chr and turned back into
                            ' bytes with Asc below. Empty hex text leaves an empty string,
                            ' nBStrLen 0 and an sVal with upper bound -1, which is an empty array,
                            ' so an empty binary value is written.
                            strBVaL = strBVaL & Chr(sBx)
                        Next ii
                    End If
                    Value = strBVaL
                    nBStrLen = Len(Value)
                    Dim sVal(nBStrLen - 1) As Byte
                    For ii = 1 To nBStrLen
                        sVal(ii - 1) = Asc(Mid(Value, ii, 1))
                    Next
                    vR0.SetValue(ValueName, sVal, Microsoft.Win32.RegistryValueKind.Binary)
                Case Microsoft.Win32.RegistryValueKind.ExpandString
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.ExpandString)
                Case Microsoft.Win32.RegistryValueKind.MultiString
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.MultiString)
                Case Microsoft.Win32.RegistryValueKind.QWord
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.QWord)
                Case Else
                    vR0.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.String)
            End Select

            SetRegValue = True

        Catch ex As Exception
            SetRegValue = False
        Finally
            If Not vR0 Is Nothing Then vR0.Close()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same hive mapping as SetRegValue. It returns True when the subkey already opens for
    ''' writing or CreateSubKey succeeds, returns False when anything throws, and closes whatever
    ''' subkey it obtained.
    ''' </summary>
    Public Function CreaRegKeys(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String) As Boolean
        Dim vR1, vR0 As Microsoft.Win32.RegistryKey
        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot

                    vR1 = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig

                    vR1 = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser

                    vR1 = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData

                    vR1 = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine

                    vR1 = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData

                    vR1 = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users

                    vR1 = Microsoft.Win32.Registry.Users
            End Select
            vR0 = vR1.OpenSubKey(SubKeyName, True)
            If vR0 Is Nothing Then
                vR0 = vR1.CreateSubKey(SubKeyName)
            End If
            CreaRegKeys = True

        Catch ex As Exception
            CreaRegKeys = False
        Finally
            If Not vR0 Is Nothing Then vR0.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a key given as "HIVE\sub\key" but refuses a fixed list of top-level and shared
    ''' locations. It returns False only when the guard list or the doubled-backslash test rejects
    ''' the path. Past those tests, On Error Resume Next makes it return True even when the key was
    ''' missing or the delete failed.
    ''' </summary>
    Public Function DelRegKeys(ByVal KeyName As String, Optional ByVal Recurse As Boolean = False) As Boolean
        On Error Resume Next
        Dim vR1 As Microsoft.Win32.RegistryKey
        Dim vR0 As Microsoft.Win32.RegistryKey
        Dim strD() As String
        Dim strDD As String
        Dim strtmp As String
        strD = Split(KeyName, "\")
        strDD = strD(0)
        strtmp = Microsoft.VisualBasic.Right(KeyName, Len(KeyName) - Len(strD(0)) - 1)

        ' Each comparison lowercases both sides, so the match ignores case, and it compares the
        ' whole subkey exactly. "CLSID" or "Wow6432Node\CLSID" under any hive is refused, while a
        ' key below them such as "CLSID\x" is not. A blank subkey or a lone "\" is also refused.
        If LCase(strtmp) = LCase("Wow6432Node") Or LCase(strtmp) = LCase("Wow6432Node\") Or LCase(strtmp) = LCase("Wow6432Node\\") Or Trim(strtmp) = "" Or LCase(strtmp) = LCase("Wow6432Node\CLSID") Or LCase(strtmp) = LCase("Wow6432Node\\CLSID") Or LCase(strtmp) = LCase("CLSID") Or LCase(strtmp) = LCase("CLSID\") Or LCase(strtmp) = LCase("\CLSID") Or LCase(strtmp) = LCase("Wow6432Node\Interface") Or LCase(strtmp) = LCase("Wow6432Node\\Interface") Or LCase(strtmp) = LCase("Interface") Or LCase(strtmp) = LCase("Interface\") Or LCase(strtmp) = LCase("\Interface") Or LCase(strtmp) = LCase("Wow6432Node\Installer") Or LCase(strtmp) = LCase("Wow6432Node\TypeLib") Or LCase(strtmp) = LCase("Wow6432Node\\TypeLib") Or LCase(strtmp) = LCase("TypeLib") Or LCase(strtmp) = LCase("TypeLib\") Or LCase(strtmp) = LCase("\TypeLib") Or LCase(strtmp) = LCase("Wow6432Node\AppID") Or LCase(strtmp) = LCase("AppID") Or LCase(strtmp) = LCase("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall") Or LCase(strtmp) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall") Or LCase(strtmp) = LCase("SOFTWARE\Wow6432Node\Classes") Or LCase(strtmp) = LCase("SOFTWARE\Classes") Or LCase(strtmp) = LCase("Wow6432Node\.exe") Or LCase(strtmp) = LCase(".exe") Or LCase(strtmp) = LCase("exefile") Or LCase(strtmp) = LCase("Wow6432Node\exefile") Or LCase(strtmp) = LCase("Wow6432Node\Folder") Or LCase(strtmp) = LCase("Folder") Or LCase(strtmp) = LCase("Wow6432Node\Drive") Or LCase(strtmp) = LCase("Drive") Or LCase(Trim(strtmp)) = LCase("") Or LCase(strtmp) = LCase("\") Then
            DelRegKeys = False
            Exit Function
        End If

        ' Any doubled backslash inside the subkey is refused outright, so spellings such as
        ' "Software\\X" never reach the delete.
        If InStr(strtmp, "\\") <> 0 Then
            DelRegKeys = False
            Exit Function
        End If

        Select Case UCase(strDD)
            Case "HKEY_CLASSES_ROOT"

                vR1 = Registry.ClassesRoot
            Case "HKEY_LOCAL_MACHINE"

                vR1 = Registry.LocalMachine
            Case "HKEY_CURRENT_USER"

                vR1 = Registry.CurrentUser
            Case "HKEY_USERS"

                vR1 = Registry.Users
            Case "HKEY_CURRENT_CONFIG"

                vR1 = Registry.CurrentConfig
        End Select

        ' The key is opened writable only to show that it exists and is accessible, then closed
        ' before the delete so this method holds no handle on it; the delete itself goes through
        ' the root key vR1.
        vR0 = vR1.OpenSubKey(strtmp, True)
        If vR0 Is Nothing Then
        Else
            vR0.Close()
            ' Without Recurse, DeleteSubKey throws when the key has subkeys. That error is skipped
            ' and the key remains, yet True is still returned.
            If Recurse Then
                vR1.DeleteSubKeyTree(strtmp)
            Else
                vR1.DeleteSubKey(strtmp)
            End If
        End If

        DelRegKeys = True
    End Function

    ''' <summary>
    ''' Existence test through My.Computer.FileSystem: True for a blank name or for an existing file
    ''' or directory, False otherwise. Unlike initfile it does not expand wildcards, so "C:\*.tmp"
    ''' gives False.
    ''' </summary>
    Public Function InitFileEX(ByVal FileName As String) As Boolean
        On Error Resume Next
        InitFileEX = False
        If Trim(FileName) = "" Then
            InitFileEX = True
            Exit Function
        End If
        If My.Computer.FileSystem.FileExists(FileName) Or My.Computer.FileSystem.DirectoryExists(FileName) Then
            InitFileEX = True
            Exit Function
        End If
        InitFileEX = False
    End Function

    ''' <summary>
    ''' Returns False only for text that looks like a plain absolute drive path ("X:\..."), does not
    ''' exist, is not on a drive excluded through GetIgnDrive, and does not end in "?". Every other
    ''' input returns True at the first test it meets. So "C:\NoSuch\a.exe" gives False, while a
    ''' relative path, an existing file or text with wildcards gives True.
    ''' </summary>
    Public Function InitFileEX2(ByVal FileName As String) As Boolean
        On Error Resume Next
        InitFileEX2 = False
        ' The drive form must sit at positions 2 and 3, as in "C:\"; inputs like "a.exe" or
        ' "\\server\share" return True here.
        If Mid(FileName, 2, 2) <> ":\" Then
            InitFileEX2 = True
            Exit Function
        End If
        ' A first character with a code below 58 (digits, space and most punctuation) is not
        ' accepted as a drive letter.
        If Asc(Mid(FileName, 1, 1)) < 58 Then
            InitFileEX2 = True
            Exit Function
        End If
        If InStr(1, FileName, vbCrLf) Then
            InitFileEX2 = True
            Exit Function
        End If
        If InStr(1, FileName, vbCr) Then
            InitFileEX2 = True
            Exit Function
        End If
        If InStr(1, FileName, vbLf) Then
            InitFileEX2 = True
            Exit Function
        End If
        ' IO.Path.PathSeparator is ";" on Windows, so text holding a ";"-separated list returns
        ' True.
        If InStr(1, FileName, IO.Path.PathSeparator) Then
            InitFileEX2 = True
            Exit Function
        End If
        ' IndexOf(":", 2) looks past the drive colon, so a second colon, or any of * / ? < > | or
        ' a double quote after the first character, ends the check with True. The "%CLRVERSION%"
        ' marker is matched without regard to case.
        If FileName.IndexOf(":", 2) > 0 Or FileName.IndexOf("*") > 0 Or FileName.IndexOf("/") > 0 Or FileName.IndexOf("?") > 0 Or FileName.IndexOf("<") > 0 Or FileName.IndexOf(">") > 0 Or FileName.IndexOf("|") > 0 Or LCase(FileName).IndexOf(LCase("%CLRVERSION%")) > 0 Or FileName.IndexOf(Chr(34)) > 0 Or Trim(FileName) = "" Then
            InitFileEX2 = True
            Exit Function
        End If
        ' Existing files and existing directories both return True, so a False result never means
        ' "exists".
        Dim flInfo As New IO.FileInfo(FileName)
        Dim dirInfo As New IO.DirectoryInfo(FileName)
        If flInfo.Exists Or dirInfo.Exists Then
            InitFileEX2 = True
            Exit Function
        End If

        ' This applies only when IgnRemDrvs is 1; GetIgnDrive returns True when the path's drive
        ' prefix is not listed in AllDrv.
        If IgnRemDrvs = 1 Then
            If GetIgnDrive(FileName) Then
                InitFileEX2 = True
                Exit Function
            End If
        End If

        ' Code 63 is "?", so a trailing "?" returns True. Reaching the end of the method leaves
        ' the default False.
        If Asc(Mid(FileName, Len(FileName), 1)) = 63 Then
            InitFileEX2 = True
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' GetIgnDrive compares these entries with the lowercased first two characters of a path, so an
    ''' entry must be lowercase, like "c:", to match.
    ''' </summary>
    Public AllDrv(0) As String
    ''' <summary>
    ''' When set to 1, InitFileEX2 returns True for paths on drives that are absent from AllDrv.
    ''' </summary>
    Public IgnRemDrvs As Integer = 0
    ''' <summary>
    ''' Returns True unless the path's first two characters, lowercased, equal one AllDrv entry.
    ''' With AllDrv = {"c:"}, "C:\x" gives False and "D:\x" gives True; a string shorter than two
    ''' characters also gives True.
    ''' </summary>
    Public Function GetIgnDrive(ByVal str As String) As Boolean
        On Error Resume Next
        Dim ii As Integer
        GetIgnDrive = True
        For ii = 0 To UBound(AllDrv)
            If Len(str) >= 2 Then
                If LCase(Mid(str, 1, 2)) = AllDrv(ii) Then
                    GetIgnDrive = False
                    Exit Function
                End If
            End If
        Next ii
    End Function

    ''' <summary>
    ''' Reads a value as String from a subkey opened read-only. A missing key gives "", and a
    ''' missing named value gives the marker text "vErrorV64/32_NoName", which callers can test for.
    ''' Exceptions, such as an unknown hive, denied access or a value that will not convert to
    ''' String, are caught, and Err.Number is returned through ErrInfo.
    ''' </summary>
    Public Function GetRegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As Integer = 0) As String
        Dim vR1 As Microsoft.Win32.RegistryKey
        Dim vR0 As Microsoft.Win32.RegistryKey
        Dim output As String
        output = ""
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                vR1 = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                vR1 = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                vR1 = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData
                vR1 = Microsoft.Win32.Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                vR1 = Microsoft.Win32.Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData
                vR1 = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users
                vR1 = Microsoft.Win32.Registry.Users
        End Select
        Try

            vR0 = vR1.OpenSubKey(Key)
            If Not vR0 Is Nothing Then
                If ValueName = "" Then
                    ' Without a default argument, GetValue returns Nothing when the key has no
                    ' default value, so the result can be Nothing rather than "".
                    output = vR0.GetValue(ValueName)
                Else
                    output = vR0.GetValue(ValueName, "vErrorV64/32_NoName")
                End If
                vR0.Close()

            End If
        Catch ex As Exception
            ErrInfo = Err.Number
        Finally

        End Try

        GetRegValue = output

    End Function
    ''' <summary>
    ''' Returns the RegistryValueKind name, such as "String", "DWord" or "Binary", for a value under
    ''' a read-only subkey. It returns "" when the key is missing or reading throws (for example for
    ''' a missing value), with Err.Number placed in ErrInfo. SaveRegBackUP stores this text as the
    ''' record type and falls back to "String" when it gets "".
    ''' </summary>
    Public Function GetRegValueType(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As Integer = 0) As String
        Dim vR1 As Microsoft.Win32.RegistryKey
        Dim vR0 As Microsoft.Win32.RegistryKey
        Dim output As String
        output = ""
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                vR1 = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                vR1 = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                vR1 = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData
                vR1 = Microsoft.Win32.Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                vR1 = Microsoft.Win32.Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData
                vR1 = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users
                vR1 = Microsoft.Win32.Registry.Users
        End Select
        Try

            vR0 = vR1.OpenSubKey(Key)
            If Not vR0 Is Nothing Then
                output = vR0.GetValueKind(ValueName).ToString

            End If
        Catch ex As Exception
            ErrInfo = Err.Number
        Finally
            If Not vR0 Is Nothing Then vR0.Close()
        End Try

        GetRegValueType = output

    End Function
    ''' <summary>
    ''' Expands %VAR% references, lowercases the whole string, then replaces "$(runtime.system32)"
    ''' with SysWinPath. Everything except the inserted SysWinPath ends up lowercase; for example
    ''' "%SystemRoot%\System32\A.DLL" becomes "c:\windows\system32\a.dll" when SystemRoot is
    ''' C:\Windows.
    ''' </summary>
    Public Function DecodeEnvironmentPath(ByVal name As String) As String
        On Error Resume Next
        Dim s As String
        s = System.Environment.ExpandEnvironmentVariables(name)
        s = Replace(s.ToLower, "$(runtime.system32)".ToLower, SysWinPath)
        DecodeEnvironmentPath = s
    End Function
    ''' <summary>
    ''' Cuts a command line, shortcut target or registry data string down to a single file or folder
    ''' path. Blank input, and text containing "http:\\", come back unchanged. Otherwise the result
    ''' is the trimmed path or one of two marker strings: "vErrorV32_64TwoPathFound" when a second
    ''' drive path follows the first, and "vErrorV32_64Not100%Garanted" when the text left after the
    ''' cut still makes it unclear where the path ends.
    ''' </summary>
    Public Function CorectStr(ByVal str As String) As String
        'This function will permit only Path in string or folder
        On Error Resume Next

        Dim Pst As Integer
        Dim FirstP As Integer

        Dim Pstart As Integer
        Dim LastPT As Integer
        Dim strTR As String
        strTR = Trim(str)
        If strTR = "" Then
            CorectStr = str
            Exit Function
        End If

        If InStr(LCase(strTR), LCase("http:\\")) Then
            CorectStr = str
            Exit Function
        End If

        Pstart = 0
        Pstart = InStr(strTR, ":\")
        If Pstart <> 0 Then
            ' InStr is 1-based and points at the colon, so keeping Len - Pstart + 2 characters
            ' starts at the drive letter. In "rundll32 C:\a.dll,x" the colon is at 11 and the
            ' result is "C:\a.dll,x"; a quote in front of "C:" is dropped the same way.
            strTR = Right(strTR, Len(strTR) - Pstart + 2)
            Pstart = 0
            ' IndexOf is 0-based and starts at index 2, past the first ":\", so only a later drive
            ' path is found.
            Pstart = strTR.IndexOf(":\", 2)
            If Pstart > 0 Then
                CorectStr = "vErrorV32_64TwoPathFound"
                Exit Function
            End If
        End If
        If Mid(strTR, Len(strTR), 1) = ";" Then
            strTR = Left(strTR, Len(strTR) - 1)
        End If
        Pstart = 0
        ' Each of the following cuts keeps only the text before the first occurrence of a
        ' character or pair that cannot continue a path here: " \", "\ ", "/", "*", "?", "<", ">"
        ' and "|".
        Pstart = InStr(strTR, " \")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "\ ")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "/")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "*")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "?")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "<")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, ">")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        Pstart = InStr(strTR, "|")
        If Pstart > 0 Then
            strTR = Left(strTR, Pstart - 1)
        End If
        Pstart = 0
        ' Any colon after index 2 ends the path, and Left(strTR, index) keeps exactly the
        ' characters before it, so "C:\a.exe:s" becomes "C:\a.exe".
        If Len(strTR) > 1 Then
            Pstart = strTR.IndexOf(":", 2)
            If Pstart > 0 Then
                strTR = Left(strTR, Pstart)
            End If
        End If
        Pstart = 0
        If Len(strTR) > 1 Then
            ' A double quote after index 2 ends the path, so 'C:\Program Files\x.exe" -a' becomes
            ' "C:\Program Files\x.exe".
            Pstart = strTR.IndexOf(Chr(34), 2)
            If Pstart > 0 Then
                strTR = Left(strTR, Pstart)
            End If
        End If

        ' A known extension followed by a separator ends the path right after the extension. InStr
        ' gives the dot's 1-based position and +3 keeps the dot plus three letters, so
        ' "C:\x\y.dll,Entry" (dot at 7) becomes "C:\x\y.dll". Both sides are lowercased for
        ' matching, so case does not matter, but the kept text retains its original case.
        If InStr(LCase(strTR), LCase(".DLL,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL;")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL;")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL -")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL -")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL \")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL \")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DLL:")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DLL:")) + 3)
        End If

        If InStr(LCase(strTR), LCase(".EXE,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE -")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE -")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE ^")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE ^")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE;")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE;")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE|")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE|")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE-")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE-")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE:")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE:")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE \")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE \")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".EXE" & Chr(34))) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".EXE" & Chr(34))) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf;")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf;")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf|")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf|")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".inf" & Chr(34))) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".inf" & Chr(34))) + 3)
        End If
        If InStr(LCase(strTR), LCase(".sys ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".sys ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".sys\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".sys\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".cpl ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".cpl ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".cpl,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".cpl,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ocx ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ocx ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ocx\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ocx\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ocx,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ocx,")) + 3)
        End If

        If InStr(LCase(strTR), LCase(".com ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".com ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".bat ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".bat ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ICO,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ICO,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ICO\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ICO\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".INI ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".INI ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".DAT ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".DAT ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ICO ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ICO ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".VXD ")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".VXD ")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".VXD\")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".VXD\")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".VXD,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".VXD,")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".ITS!Attributes")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ITS!Attributes")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".IE5\Cache")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".IE5\Cache")) + 3)
        End If

        If InStr(LCase(strTR), LCase(".ICO;")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".ICO;")) + 3)
        End If
        If InStr(LCase(strTR), LCase(".CUR,")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".CUR,")) + 3)
        End If

        ' ".msc" is matched with nothing required after it, so any text containing ".msc" is cut
        ' after those four characters.
        If InStr(LCase(strTR), LCase(".msc")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase(".msc")) + 3)
        End If

        ' These cuts keep the backslash itself, because Left(pos) ends on the "\".
        If InStr(LCase(strTR), LCase("\*")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase("\*")))
        End If
        If InStr(LCase(strTR), LCase("\?")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase("\?")))
        End If
        If InStr(LCase(strTR), LCase("\/")) Then
            strTR = Left(strTR, InStr(LCase(strTR), LCase("\/")))
        End If
        Pst = 0
        ' Pst is the 1-based position of the last backslash but is used as a 0-based start index,
        ' so the next search begins just after that backslash. With no backslash, Pst is 0 and the
        ' whole string is searched.
        Pst = InStrRev(strTR, "\")

        ' Pst > 0 means the last path component contains a dot that is not at index 0. The branch
        ' below treats the text as a file name with an extension; the Else branch treats it as a
        ' name without one.
        Pst = strTR.IndexOf(".", Pst)
        If Pst > 0 Then
            FirstP = 0
            ' Option markers after the extension end the path: " -", " ?", " [", " {", ", " and
            ' ",-".
            FirstP = strTR.IndexOf(" -", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(" ?", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(" [", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(" {", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(", ", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(",-", Pst)
            If FirstP > 0 Then
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            ' A second dot in the last component, together with a space after the first dot, makes
            ' the end ambiguous, so the marker is returned. With a single dot, the first comma
            ' after it ends the path instead.
            FirstP = strTR.IndexOf(".", Pst + 1)
            If FirstP > 0 Then
                LastPT = 0
                LastPT = strTR.IndexOf(" ", Pst + 1)
                If LastPT > 0 Then
                    CorectStr = "vErrorV32_64Not100%Garanted"
                    Exit Function
                End If
            Else
                FirstP = 0
                FirstP = strTR.IndexOf(",", Pst)
                If FirstP > 0 Then
                    strTR = Left(strTR, FirstP)
                End If
            End If
            FirstP = 0
            ' Any of [ { - % ^ $ ~ ` ' at or after the dot returns the uncertain marker, as in
            ' "C:\a\b.tar-1"; a hyphen before the dot, as in "C:\a\my-file.txt", is not checked.
            FirstP = strTR.IndexOf("[", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("{", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("-", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("%", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("^", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("$", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("~", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("`", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("'", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If

        Else
            ' This branch handles a last component with no dot; Pst goes back to the last
            ' backslash. A comma or space after it makes the result uncertain when the text before
            ' it gives True from InitFileEX2 (which includes existing paths) or from
            ' CheckWithExtForCorSTR; otherwise nothing is cut there.
            Pst = InStrRev(strTR, "\")
            FirstP = 0
            FirstP = strTR.IndexOf(",", Pst)
            If FirstP > 0 Then
                If InStr(strTR, ":\") > 0 Then
                    ' FirstP is 0-based, so Mid(strTR, 1, FirstP) is exactly the text before the
                    ' comma.
                    If InitFileEX2(Mid(strTR, 1, FirstP)) Then
                        CorectStr = "vErrorV32_64Not100%Garanted"
                        Exit Function
                    End If
                    If CheckWithExtForCorSTR(Mid(strTR, 1, FirstP)) Then
                        CorectStr = "vErrorV32_64Not100%Garanted"
                        Exit Function
                    End If
                End If
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(" ", Pst)
            If FirstP > 0 Then
                If InStr(strTR, ":\") > 0 Then
                    If InitFileEX2(Mid(strTR, 1, FirstP)) Then
                        CorectStr = "vErrorV32_64Not100%Garanted"
                        Exit Function
                    End If
                    If CheckWithExtForCorSTR(Mid(strTR, 1, FirstP)) Then
                        CorectStr = "vErrorV32_64Not100%Garanted"
                        Exit Function
                    End If
                End If
            End If
            FirstP = 0
            FirstP = strTR.IndexOf(" -", Pst)
            If FirstP > 0 Then
                If InStr(strTR, ":\") > 0 Then
                    ' For " -", the whole text is tested first; if InitFileEX2 returns False, the
                    ' option part is cut off.
                    If InitFileEX2(strTR) Then
                        CorectStr = "vErrorV32_64Not100%Garanted"
                        Exit Function
                    End If
                End If
                strTR = Left(strTR, FirstP)
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("[", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("{", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("-", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("%", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("^", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("$", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("~", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("`", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
            FirstP = 0
            FirstP = strTR.IndexOf("'", Pst)
            If FirstP > 0 Then
                CorectStr = "vErrorV32_64Not100%Garanted"
                Exit Function
            End If
        End If
        ' As a final step, when the original string continues past the cut with a dot, backslash
        ' or space, and has none of : * / ? < > | there, the original itself is tried as a path,
        ' starting from its drive letter with quotes removed. For "C:\x\y.dat 1" the cut gives
        ' "C:\x\y.dat"; if a file literally named "y.dat 1" exists, initfile returns True and the
        ' longer path is returned instead.
        Pstart = Len(strTR)
        If Pstart > 0 Then
            If Len(str) > Pstart + 1 Then
                If InStr(Pstart, str, ".") Or InStr(Pstart, str, "\") Or InStr(Pstart, str, " ") Then
                    If InStr(Pstart, str, ":") Or InStr(Pstart, str, "*") Or InStr(Pstart, str, "/") Or InStr(Pstart, str, "?") Or InStr(Pstart, str, "<") Or InStr(Pstart, str, ">") Or InStr(Pstart, str, "|") Then
                    Else
                        If InStr(1, str, ":\") Then
                            Pstart = InStr(1, str, ":\")
                            ' Text before the drive letter is removed only when ":\" starts after
                            ' position 2, and the letter itself is kept.
                            If Pstart > 2 Then
                                str = Right(str, Len(str) - Pstart + 2)
                            End If
                        End If
                        If initfile(DelChr34(Trim(str))) Then
                            CorectStr = DelChr34(Trim(str))
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If
        CorectStr = Trim(strTR)
    End Function
    ''' <summary>
    ''' Suffixes that CheckWithExtension and CheckWithExtForCorSTR append directly to a path, trying
    ''' index 0 first and then 1 to UBound.
    ''' </summary>
    Public AllEx() As String
    ''' <summary>
    ''' Works only for a path whose last component has no dot. CorectStr reduces the path, then each
    ''' AllEx suffix is appended and tested with InitFileEX2, stopping at the first True. Because
    ''' InitFileEX2 is also True for anything that is not a plain missing drive path, a CorectStr
    ''' marker string plus any suffix gives True. A path that already has an extension returns False
    ''' without any test.
    ''' </summary>
    Public Function CheckWithExtension(ByVal str As String) As Boolean
        On Error Resume Next
        Dim dotP As Integer
        Dim iu As Integer
        Dim Delnum As Integer = 0
        CheckWithExtension = False
        dotP = 0
        dotP = InStrRev(str, "\")
        Delnum = str.IndexOf(".", dotP)
        If Delnum <= 0 Then
            iu = 0
            If Not CheckWithExtension Then
                If InitFileEX2(CorectStr(str) & AllEx(iu)) Then
                    CheckWithExtension = True
                    Exit Function
                End If
            End If
            If Not CheckWithExtension Then
                For iu = 1 To UBound(AllEx)
                    If InitFileEX2(CorectStr(str) & AllEx(iu)) Then
                        CheckWithExtension = True
                        Exit For
                    End If
                Next iu
            End If
        End If
    End Function
    ''' <summary>
    ''' Performs the same search without calling CorectStr, because CorectStr itself calls this
    ''' method; going through CheckWithExtension from there would enter CorectStr again.
    ''' </summary>
    Public Function CheckWithExtForCorSTR(ByVal str As String) As Boolean
        On Error Resume Next
        Dim dotP As Integer
        Dim iu As Integer
        Dim Delnum As Integer = 0
        CheckWithExtForCorSTR = False
        dotP = 0
        dotP = InStrRev(str, "\")
        Delnum = str.IndexOf(".", dotP)
        If Delnum <= 0 Then
            iu = 0
            If Not CheckWithExtForCorSTR Then
                If InitFileEX2(str & AllEx(iu)) Then
                    CheckWithExtForCorSTR = True
                    Exit Function
                End If
            End If
            If Not CheckWithExtForCorSTR Then
                For iu = 1 To UBound(AllEx)
                    If InitFileEX2(str & AllEx(iu)) Then
                        CheckWithExtForCorSTR = True
                        Exit For
                    End If
                Next iu
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns InStrRev(str1, str2, Starts + 1); the Len arithmetic reduces to typ itself. For
    ''' "a\b\c", "\" and Starts 3, the search runs backward from position 4 and returns 4; no match
    ''' gives 0.
    ''' </summary>
    Public Function vInStr(ByVal str1 As String, ByVal str2 As String, ByVal Starts As Integer) As Integer
        On Error Resume Next
        Dim typ As Integer = 0

        Starts = Starts + 1

        typ = InStrRev(str1, str2, Starts)


        If typ > 0 Then
            vInStr = Len(str1) - (Len(str1) - typ)
        Else
            vInStr = 0
        End If
    End Function

    ''' <summary>
    ''' Returns the subkey or value count of a subkey opened with write access. The True/False
    ''' assignments to the function name are overridden by Return ret, so the caller gets the count,
    ''' or 0 when the key is missing, cannot be opened or the hive is unknown; an empty key also
    ''' gives 0.
    ''' </summary>
    Public Function GetRegCount(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, Optional ByVal typeReg As GetCountType = GetCountType.Regkeys) As Long
        Dim vR1, vR0 As Microsoft.Win32.RegistryKey
        Dim ret As Long
        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot

                    vR1 = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig

                    vR1 = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser

                    vR1 = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData

                    vR1 = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine

                    vR1 = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData

                    vR1 = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users

                    vR1 = Microsoft.Win32.Registry.Users
            End Select
            vR0 = vR1.OpenSubKey(SubKeyName, True)
            If typeReg = GetCountType.Regkeys Then
                ret = vR0.SubKeyCount
            Else
                ret = vR0.ValueCount
            End If
            If vR0 Is Nothing Then
            Else
                vR0.Close()
            End If
            GetRegCount = True
        Catch ex As Exception
            GetRegCount = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Read-only existence test. When the subkey is absent and the process is 64-bit, the same root
    ''' is tried again with "Wow6432Node\" prefixed, so "CLSID\{x}" becomes "Wow6432Node\CLSID\{x}";
    ''' a 32-bit process makes no second check. Any error jumps to keyerr and returns the value held
    ''' in blnReturn.
    ''' </summary>
    Public Function InitKey(ByVal lngRootKey As ERegistryPossibleRoots, ByVal strKey As String) As Boolean
        On Error GoTo keyerr
        Dim r As Microsoft.Win32.RegistryKey
        Dim r64 As Microsoft.Win32.RegistryKey
        Dim blnReturn As Boolean
        r = InitRegKey2(lngRootKey)
        r = r.OpenSubKey(strKey, False)
        If r Is Nothing Then
            blnReturn = False
            If isWin64() Then
                r64 = InitRegKey2(lngRootKey)
                r64 = r64.OpenSubKey("Wow6432Node\" & strKey, False)
                If r64 Is Nothing Then
                    blnReturn = False
                Else
                    blnReturn = True
                    r64.Close()
                    r64 = Nothing
                End If
            End If
        Else
            blnReturn = True
        End If
        If Not (r Is Nothing) Then
            r.Close()
            r = Nothing
        End If
        InitKey = blnReturn
        Exit Function
keyerr:
        r.Close()
        r = Nothing
        InitKey = blnReturn
    End Function
    ''' <summary>
    ''' Uses the same mapping as InitRegKey and serves InitKey.
    ''' </summary>
    Private Function InitRegKey2(ByVal lngRoot As ERegistryPossibleRoots) As RegistryKey
        On Error GoTo errhandler
        Select Case lngRoot
            Case ERegistryPossibleRoots.HKEY_CLASSES_ROOT
                InitRegKey2 = Registry.ClassesRoot
            Case ERegistryPossibleRoots.HKEY_CURRENT_CONFIG
                InitRegKey2 = Registry.CurrentConfig
            Case ERegistryPossibleRoots.HKEY_CURRENT_USER
                InitRegKey2 = Registry.CurrentUser
            Case ERegistryPossibleRoots.HKEY_DYNDATA
                InitRegKey2 = Registry.DynData
            Case ERegistryPossibleRoots.HKEY_LOCALE_MACHINE
                InitRegKey2 = Registry.LocalMachine
            Case ERegistryPossibleRoots.HKEY_PERFORMANCE_DATA
                InitRegKey2 = Registry.PerformanceData
            Case ERegistryPossibleRoots.HKEY_USERS
                InitRegKey2 = Registry.Users
        End Select

        Exit Function

errhandler:
        On Error Resume Next
        InitRegKey2 = Nothing
    End Function
    ''' <summary>
    ''' Keeps the text before the first NUL character, so "abc" &amp; vbNullChar &amp; "x" gives
    ''' "abc"; a string with no NUL comes back unchanged.
    ''' </summary>
    Public Function TrimNullV(ByVal startstr As String) As String
        On Error Resume Next
        Dim nullPos As Integer
        nullPos = InStr(startstr, vbNullChar)
        If nullPos <> 0 Then
            TrimNullV = Left(startstr, nullPos - 1)
        Else
            TrimNullV = startstr
        End If
    End Function
    ''' <summary>
    ''' Converts the packed 32-digit form that Windows Installer uses in registry key names into
    ''' normal GUID digit order. Hyphens and braces are removed; the first 8, next 4 and next 4
    ''' characters are each reversed; and the last 16 are swapped in pairs.
    ''' "87654321CBA90FED2143658709BADCFE" gives "123456789ABCDEF01234567890ABCDEF", with no braces
    ''' or hyphens. If a string operation raises an error, the input is returned unchanged.
    ''' </summary>
    Public Function decodeMSI(ByVal Str As String) As Object
        On Error GoTo errDecode
        Dim strClean As String
        Dim strGuid As String
        Dim part1 As String
        Dim part2 As String
        Dim part3 As String
        Dim part4 As String = ""
        Dim strTail As String
        Dim ii As Long
        strClean = Str
        strClean = Replace(strClean, "-", "")
        strClean = Replace(strClean, "{", "")
        strClean = Replace(strClean, "}", "")
        part1 = Left(strClean, 8)
        part1 = StrReverse(part1)
        part2 = Mid(strClean, 9, 4)
        part2 = StrReverse(part2)
        part3 = Mid(strClean, 13, 4)
        part3 = StrReverse(part3)
        strTail = Mid(strClean, 17, 16)
        ' ii runs 2, 4, ..., 16, so eight pairs are read, and each pair is written second
        ' character first.
        For ii = 2 To 17 Step 2
            part4 = part4 & Mid(strTail, ii, 1) & Mid(strTail, ii - 1, 1)
        Next ii
        strGuid = part1 & part2 & part3 & part4
        decodeMSI = strGuid
        Exit Function
errDecode:
        decodeMSI = Str
    End Function
    ''' <summary>
    ''' Returns the first "{...}" in str with the braces included, so "x{AB}y" gives "{AB}". A "{"
    ''' at index 0, no "{" at all, or no "}" after it returns str unchanged.
    ''' </summary>
    Public Function ReturnGuidFromSTR(ByVal str As String) As Object
        Dim startPos As Integer = str.IndexOf("{")
        Dim guidLen As Integer
        If startPos > 0 Then
            guidLen = str.IndexOf("}", startPos + 1) - startPos
        Else
            Return str
        End If
        Dim strGuid As String
        If startPos > 0 And guidLen > 0 Then
            ' startPos is 0-based, so startPos + 1 is the brace's 1-based position, and guidLen +
            ' 1 characters reach the closing brace.
            strGuid = Mid(str, startPos + 1, guidLen + 1)
        Else
            Return str
        End If
        Return strGuid
    End Function
    ''' <summary>
    ''' Creates a key given as "HIVE\A\B" one level at a time: keyPaths(1) = "A" and keyPaths(2) =
    ''' "A\B", each passed to CreaRegKeys. keyPaths(0) is never used, a hive name not in the list
    ''' creates nothing, and a bare hive name has no levels to create.
    ''' </summary>
    Public Function CreateKeyParser(ByVal Key As String) As Boolean
        On Error Resume Next
        Dim keyParts() As String = Split(Key, "\")
        Dim keyPaths(UBound(keyParts)) As String
        Dim ii As Integer
        For ii = 1 To UBound(keyParts)
            If ii > 1 Then
                keyPaths(ii) = keyPaths(ii - 1) & "\" & keyParts(ii)
            Else
                keyPaths(ii) = keyParts(ii)
            End If
            Select Case UCase(keyParts(0))
                Case "HKEY_CLASSES_ROOT"
                    CreaRegKeys(Microsoft.Win32.RegistryHive.ClassesRoot, keyPaths(ii))
                Case "HKEY_LOCAL_MACHINE"
                    CreaRegKeys(Microsoft.Win32.RegistryHive.LocalMachine, keyPaths(ii))
                Case "HKEY_CURRENT_USER"
                    CreaRegKeys(Microsoft.Win32.RegistryHive.CurrentUser, keyPaths(ii))
                Case "HKEY_USERS"
                    CreaRegKeys(Microsoft.Win32.RegistryHive.Users, keyPaths(ii))
                Case "HKEY_CURRENT_CONFIG"
                    CreaRegKeys(Microsoft.Win32.RegistryHive.CurrentConfig, keyPaths(ii))
            End Select
        Next ii
    End Function
    ''' <summary>
    ''' Appends backup records to PathBackup as UTF-16 text, one per line, with fields joined by
    ''' "‡¦‡": key, value name, value, type and, when SUpDisable is not 0, SUpDisable. With
    ''' OnlyOneValue False, the key is searched recursively through VReg, and every item the search
    ''' reports is written by VMRegCreateBackup_SearchFound; if nothing is reported, one record of
    ''' type "Key" is written. With OnlyOneValue True, a single record is written for ValueName and
    ''' Value.
    ''' </summary>
    Public Function SaveRegBackUP(ByVal PathBackup As String, ByVal Key As String, Optional ByVal OnlyOneValue As Boolean = False, Optional ByVal ValueName As String = "", Optional ByVal Value As String = "", Optional ByVal ItsLNK As Boolean = False, Optional ByVal SUpDisable As Integer = 0) As Boolean
        Dim regHive As Microsoft.Win32.RegistryHive
        On Error Resume Next
        Dim strD() As String
        Dim strDD As String
        Dim strtmp As String
        Dim valType As String
        Dim errInfo As Integer = 0
        strD = Split(Key, "\")
        strDD = strD(0)
        ' Uses the same hive/subkey split as DelRegValue; the hive part sets both the VReg root
        ' and regHive.
        strtmp = Right(Key, Len(Key) - Len(strD(0)) - 1)
        Select Case OnlyOneValue
            Case False
                ' The file is opened before the search starts and closed after DoSearch returns,
                ' so the SearchFound handler writes to an open writer; append mode keeps earlier
                ' backups in the file.
                objReader = New System.IO.StreamWriter(PathBackup, True, System.Text.Encoding.Unicode)
                NoItemForBackUp = 0
                VMRegCreateBackup = Nothing
                VMRegCreateBackup = New VReg
                Select Case UCase(strDD)
                    Case "HKEY_CLASSES_ROOT"
                        VMRegCreateBackup.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                        regHive = Microsoft.Win32.RegistryHive.ClassesRoot
                    Case "HKEY_LOCAL_MACHINE"
                        VMRegCreateBackup.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                        regHive = Microsoft.Win32.RegistryHive.LocalMachine
                    Case "HKEY_CURRENT_USER"
                        VMRegCreateBackup.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                        regHive = Microsoft.Win32.RegistryHive.CurrentUser
                    Case "HKEY_USERS"
                        VMRegCreateBackup.RootKey = VReg.ROOT_KEYS.HKEY_USERS
                        regHive = Microsoft.Win32.RegistryHive.Users
                    Case "HKEY_CURRENT_CONFIG"
                        VMRegCreateBackup.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_CONFIG
                        regHive = Microsoft.Win32.RegistryHive.CurrentConfig
                End Select
                ' Each item VReg reports during DoSearch arrives in VMRegCreateBackup_SearchFound,
                ' which also sets NoItemForBackUp.
                VMRegCreateBackup.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME Or VReg.SEARCH_FLAGS.VALUE_VALUE
                VMRegCreateBackup.SubKey = strtmp
                VMRegCreateBackup.SearchString = ""
                VMRegCreateBackup.RecurseSearch = True
                VMRegCreateBackup.SearchWithoutKeys = False
                VMRegCreateBackup.SearchWithoutValue = False
                VMRegCreateBackup.SearchThreadCount = 102
                VMRegCreateBackup.DoSearch()
                If NoItemForBackUp = 0 Then
                    objReader.Write(Key & "‡¦‡" & ValueName & "‡¦‡" & Value & "‡¦‡Key")
                    objReader.WriteLine()
                End If
                objReader.Close()
            Case True
                objReader = New System.IO.StreamWriter(PathBackup, True, System.Text.Encoding.Unicode)
                ' A shortcut is recorded with type "Link". Otherwise the registry type name from
                ' GetRegValueType is used, or "String" when that call fails or returns blank text.
                If ItsLNK Then
                    valType = "Link"
                Else
                    Select Case UCase(strDD)
                        Case "HKEY_CLASSES_ROOT"
                            regHive = Microsoft.Win32.RegistryHive.ClassesRoot
                        Case "HKEY_LOCAL_MACHINE"
                            regHive = Microsoft.Win32.RegistryHive.LocalMachine
                        Case "HKEY_CURRENT_USER"
                            regHive = Microsoft.Win32.RegistryHive.CurrentUser
                        Case "HKEY_USERS"
                            regHive = Microsoft.Win32.RegistryHive.Users
                        Case "HKEY_CURRENT_CONFIG"
                            regHive = Microsoft.Win32.RegistryHive.CurrentConfig
                    End Select
                    valType = "String"
                    valType = GetRegValueType(regHive, strtmp, ValueName, errInfo)
                    If errInfo = 0 And valType <> "" Then
                        valType = valType
                    Else
                        valType = "String"
                    End If
                End If
                ' SUpDisable 0 keeps the four-field layout; any other value is added as a fifth
                ' field, and ReCreateStartUpBackUp passes 1.
                If SUpDisable = 0 Then
                    objReader.Write(Key & "‡¦‡" & ValueName & "‡¦‡" & Value & "‡¦‡" & valType)
                Else
                    objReader.Write(Key & "‡¦‡" & ValueName & "‡¦‡" & Value & "‡¦‡" & valType & "‡¦‡" & SUpDisable.ToString)
                End If
                objReader.WriteLine()
                objReader.Close()
        End Select
    End Function
    ''' <summary>
    ''' Writes one record per found item, made of "root\key", value name, value and type. The value
    ''' object is joined as text under Option Strict Off, and NoItemForBackUp = 1 tells
    ''' SaveRegBackUP not to add its fallback "Key" record.
    ''' </summary>
    Private Sub VMRegCreateBackup_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegCreateBackup.SearchFound
        NoItemForBackUp = 1
        StepDoEv = StepDoEv + 1
        ' StepDoEv is a module field, so its count carries over between backups. When it reaches
        ' 9, DoEvents runs and the counter resets, which keeps the UI responding about every ninth
        ' item.
        If StepDoEv >= 9 Then
            Application.DoEvents()
            StepDoEv = 0
        End If
        objReader.Write(sRootKey & "\" & sKey & "‡¦‡" & sValueName & "‡¦‡" & sValue & "‡¦‡" & vType)
        objReader.WriteLine()
    End Sub
    ''' <summary>
    ''' Returns one path segment. In a 64-bit process the first "Wow6432Node\" is removed first
    ''' (case-sensitive, one occurrence). CountSlash 1 gives the first segment, 2 gives the second,
    ''' and any other value gives the string after the removal.
    ''' "HKEY_CLASSES_ROOT\Wow6432Node\CLSID\{x}" with CountSlash 2 gives "CLSID" in a 64-bit
    ''' process and "Wow6432Node" in a 32-bit one.
    ''' </summary>
    Public Function GetShotAXkey(ByVal str As String, Optional ByVal CountSlash As Integer = 2) As String
        Dim slashPos As Integer
        Dim restKey As String
        Dim result As String = str
        If isWin64() Then result = Replace(result, "Wow6432Node\", "", 1, 1)
        slashPos = result.IndexOf("\")
        Select Case CountSlash
            Case 1
                If slashPos > 0 Then result = Left(result, slashPos)
            Case 2
                If slashPos > 0 Then
                    restKey = Right(result, Len(result) - slashPos - 1)
                    slashPos = 0
                    slashPos = restKey.IndexOf("\")
                    If slashPos > 0 Then
                        result = Left(restKey, slashPos)
                    Else
                        result = restKey
                    End If
                End If
        End Select
        Return result
    End Function
    ''' <summary>
    ''' WithoutRootKeys 0 drops the last segment, so "A\B\C" gives "A\B". With 1, the first segment
    ''' is dropped as well, so "A\B\C" gives "B". If either step finds no backslash past index 0,
    ''' str comes back unchanged, as with "A\B" and 1.
    ''' </summary>
    Public Function ShortKeyOneBackSlash(ByVal str As String, Optional ByVal WithoutRootKeys As Integer = 0) As String
        On Error Resume Next
        Dim slashPos As Integer
        Dim parentKey As String
        ShortKeyOneBackSlash = str
        slashPos = str.LastIndexOf("\")
        If slashPos > 0 Then
            Select Case WithoutRootKeys
                Case 0
                    ShortKeyOneBackSlash = Left(str, slashPos)
                Case 1
                    parentKey = Left(str, slashPos)
                    slashPos = parentKey.IndexOf("\")
                    If slashPos > 0 Then
                        ShortKeyOneBackSlash = Right(parentKey, Len(parentKey) - slashPos - 1)
                    End If
            End Select
        End If
    End Function
    ''' <summary>
    ''' Counts occurrences of FindStr without regard to case, stepping one character at a time so
    ''' overlapping matches count ("aaa" holds "aa" twice). In a 64-bit process one is subtracted
    ''' when "wow6432node\" appears past index 0, whatever FindStr is, so counting "\" in
    ''' "HKCR\Wow6432Node\CLSID" gives 1 instead of 2.
    ''' </summary>
    Public Function CountCHARstr(ByVal str As String, ByVal FindStr As String) As Integer
        On Error Resume Next
        Dim ii As Integer
        Dim strLow As String
        CountCHARstr = 0
        For ii = 1 To Len(str)
            If LCase(Mid(str, ii, Len(FindStr))) = LCase(FindStr) Then
                CountCHARstr = CountCHARstr + 1
            End If
        Next ii
        If isWin64() Then
            ii = 0
            strLow = LCase(str)
            ii = strLow.IndexOf(LCase("Wow6432Node\"))
            If ii > 0 Then
                CountCHARstr = CountCHARstr - 1
            End If
        End If
    End Function
    ''' <summary>
    ''' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one, so this reports the bitness of
    ''' the process, not of the operating system; a 32-bit process on 64-bit Windows gets False.
    ''' </summary>
    Public Function isWin64() As Boolean
        Select Case IntPtr.Size
            Case 4
                Return False
            Case 8
                Return True
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Returns the My.Computer.Info.OSVersion text; the CStr(6) start value is always replaced.
    ''' </summary>
    Public Function GetOSv() As String
        Dim osVer As String = CStr(6)
        osVer = My.Computer.Info.OSVersion
        Return osVer
    End Function
    ''' <summary>
    ''' Drops CountDelSlash trailing segments, each time searching backward from just before the
    ''' backslash found last. For "A\B\C\D" and 2, the backslashes at indexes 5 and 3 are found,
    ''' giving "A\B". With fewer backslashes than requested, slashPos ends at -1 and the whole
    ''' string is returned.
    ''' </summary>
    Public Function GetParentKeyPath(ByVal str As String, Optional ByVal CountDelSlash As Integer = 1) As String
        On Error Resume Next
        Dim slashPos As Integer
        Dim ii As Integer
        Dim startPos As Integer = Len(str)
        For ii = 1 To CountDelSlash
            slashPos = str.LastIndexOf("\", startPos)
            startPos = slashPos - 1
        Next ii
        If slashPos > 0 Then
            GetParentKeyPath = Left(str, slashPos)
        Else
            GetParentKeyPath = str
        End If
    End Function
    ''' <summary>
    ''' "A\B\C" gives "C"; with no backslash, or only one at index 0, the whole string is returned.
    ''' </summary>
    Public Function GetLastKeyInPath(ByVal str As String) As String
        Dim slashPos As Integer = str.LastIndexOf("\")
        If slashPos > 0 Then
            Return Right(str, Len(str) - slashPos - 1)
        Else
            Return str
        End If
    End Function
    ''' <summary>
    ''' Returns the text starting at the drive letter of the last ":\". "C:\a.exe D:\b.txt" gives
    ''' "D:\b.txt" (colon at index 10, 17 - 10 + 1 = 8 characters), and a single path comes back
    ''' whole.
    ''' </summary>
    Public Function GetSecondFilePath(ByVal str As String) As String
        Dim drivePos As Integer = str.LastIndexOf(":\")
        If drivePos > 0 Then
            Return Right(str, Len(str) - drivePos + 1)
        Else
            Return str
        End If
    End Function
    ''' <summary>
    ''' Takes the text from the first "{" at index 7 or later through the last "}", braces included.
    ''' Input with no such "{", or of 7 characters or fewer, comes back unchanged; a "{" with no
    ''' later "}" leaves the result unassigned, so Nothing is returned.
    ''' </summary>
    Public Function CorectIstallerMSI(ByVal Str As String) As String
        On Error Resume Next
        Dim strTmp As String = Str
        Dim startPos As Long = strTmp.IndexOf("{", 7)
        Dim endPos As Long = strTmp.LastIndexOf("}")
        If startPos > 0 Then
            If endPos > startPos Then
                CorectIstallerMSI = Mid(strTmp, startPos + 1, endPos - startPos + 1)
            End If
        Else
            CorectIstallerMSI = Str
        End If
    End Function
    ''' <summary>
    ''' Splits at the first backslash into sROOTk and Skeys. "HKLM\Soft\X" gives "HKLM" and
    ''' "Soft\X", and "HKLM\" gives an empty Skeys with True. No backslash, or one at index 0,
    ''' returns False and leaves both outputs as they were.
    ''' </summary>
    Public Function RootAnadKeys(ByVal str As String, ByRef sROOTk As String, ByRef Skeys As String) As Boolean
        Dim slashPos As Integer = str.IndexOf("\")
        Dim strLen As Integer = Len(str)
        If slashPos > 0 And strLen > slashPos Then
            sROOTk = Left(str, slashPos)
            Skeys = Right(str, strLen - slashPos - 1)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the name part of the path. With WithEXT False, the text from the last dot onward is
    ''' removed unless that dot is the first character, so "a.b.lnk" gives "a.b" and ".profile"
    ''' stays as it is.
    ''' </summary>
    Public Function GetFileNameOnly(ByVal str As String, Optional ByVal WithEXT As Boolean = True) As String
        On Error Resume Next
        Dim dotPos As Integer = 0
        Dim fileName As String = My.Computer.FileSystem.GetName(str)
        If Not WithEXT Then
            dotPos = fileName.LastIndexOf(".")
            If dotPos > 0 Then
                fileName = Left(fileName, dotPos)
            End If
        End If
        GetFileNameOnly = fileName
    End Function
    ''' <summary>
    ''' Only sets StopSearchFS to 1; it has an effect only where search code reads that flag.
    ''' </summary>
    Public Sub StopFingFileAndFolder()
        StopSearchFS = 1
    End Sub
    ''' <summary>
    ''' Shows the item count and total size in Form1's status label. The count comes from
    ''' ApiFindF.TempArr9 when it has elements, reported as Length - 1, and otherwise from
    ''' ListView9's item count; the size is AllSizeF formatted through GetSize.
    ''' </summary>
    Public Sub UpdateDCInfo()
        If ApiFindF.TempArr9.Length > 0 Then
            Form1.ToolStripLabel2.Text = LanguageBD(164) & " " & CStr(ApiFindF.TempArr9.Length - 1) & " | " & GetSize(AllSizeF)
        Else
            Form1.ToolStripLabel2.Text = LanguageBD(164) & " " & CStr(Form1.ListView9.Items.Count) & " | " & GetSize(AllSizeF)
        End If
    End Sub
    ''' <summary>
    ''' Picks the unit by range and rounds to two decimals, taking the unit texts from
    ''' LanguageBD(410) to (413). 1536 gives 1.5 with LanguageBD(411), 1048576 gives 1 with
    ''' LanguageBD(412), and negative values fall to Case Else and give "0 Bytes".
    ''' </summary>
    Public Function GetSize(ByVal FileSize) As String
        On Error Resume Next
        Select Case FileSize
            Case 0 To 1023
                GetSize = Math.Round(FileSize, 2) & " " & LanguageBD(410)
            Case 1024 To 1048575
                GetSize = Math.Round(FileSize / 1024, 2) & " " & LanguageBD(411)
            Case 1048576 To 1073741823
                GetSize = Math.Round(FileSize / 1048576, 2) & " " & LanguageBD(412)
            Case Is >= 1073741824
                GetSize = Math.Round(FileSize / 1073741824, 2) & " " & LanguageBD(413)
            Case Else
                GetSize = "0 Bytes"
        End Select
    End Function
    ''' <summary>
    ''' True when the file exists but cannot be opened for read/write with an exclusive lock. Any
    ''' failure counts, so a read-only file or missing permission also gives True; a missing file
    ''' gives the default False.
    ''' </summary>
    Public Function FileInUse(ByVal sFile As String) As Boolean
        If System.IO.File.Exists(sFile) = True Then
            Try
                Dim iFilenum As Short = FreeFile()
                FileOpen(iFilenum, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(iFilenum)
            Catch
                FileInUse = True
                Exit Function
            End Try
        End If
    End Function

    ''' <summary>
    ''' Any exception counts as "open", so unlike FileInUse a missing file gives True here.
    ''' FileShare.None makes the open fail while another handle is open on the file.
    ''' </summary>
    Public Function IsFileOpen(ByVal filename As String) As Boolean
        Try
            System.IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None).Close()
            FileClose(1)
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Works like IsFileOpen but asks only for read access, so a read-only file is not reported as
    ''' open.
    ''' </summary>
    Public Function IsFileOpen2(ByVal filename As String) As Boolean
        Try
            System.IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None).Close()
            FileClose(1)
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Fills dirs with the subdirectories of path and leaves one empty slot at the end: two folders
    ''' give {d1, d2, ""}, so callers loop to UBound - 1. DoEvents runs after each entry.
    ''' </summary>
    Public Function GetSubDir(ByVal path As String, ByRef dirs() As String) As Integer
        On Error Resume Next
        ReDim dirs(0)
        Dim allDirs As String()
        allDirs = System.IO.Directory.GetDirectories(path)
        For Each strPath As String In allDirs
            ReDim Preserve dirs(UBound(dirs) + 1)
            dirs(UBound(dirs) - 1) = strPath
            Application.DoEvents()
        Next

    End Function

    ''' <summary>
    ''' Adds an entry to an ignore file and, when addInList is True, also to Form7's list. TypeIGN 0
    ''' stores "value‡¦‡type", while other values store the bare value; CreateNewFile True replaces
    ''' the file and False appends to it. The duplicate check runs only when addInList is True and
    ''' the file exists, so with addInList False the line is always written.
    ''' </summary>
    Public Function AddInIgnore(ByVal Path As String, ByVal Value As String, ByVal Type As String, Optional ByVal CreateNewFile As Boolean = False, Optional ByVal addInList As Boolean = True, Optional ByVal TypeIGN As Integer = 0) As Boolean
        On Error Resume Next
        Dim TypeStr As String = ""
        Dim ignoreReader As System.IO.StreamReader
        Dim lines() As String
        Dim itms() As String
        Dim Ikf As Integer
        Dim TypeMWStr As String = ""

        If addInList Then
            If InitFileEX(Path) Then
                ignoreReader = New System.IO.StreamReader(Path)
                ' Same split as in GetIgnore: on Windows lines after the first start with LF, and the
                ' last piece is skipped. A match with the same value and type, compared
                ' case-insensitively, exits before anything is written, so duplicates are never
                ' added.
                lines = ignoreReader.ReadToEnd.Split(Environment.NewLine)
                If TypeIGN = 0 Then
                    For Ikf = 0 To UBound(lines) - 1
                        If Trim(lines(Ikf)) <> "" Then
                            itms = Split(lines(Ikf), "‡¦‡")
                            If UBound(itms) = 1 Then
                                ' A leading LF (code 10), then a leading "?" (code 63), is removed
                                ' before the comparison.
                                If AscW(Mid(itms(0), 1, 1)) = 10 Then
                                    itms(0) = Right(itms(0), Len(itms(0)) - 1)
                                End If
                                If AscW(Mid(itms(0), 1, 1)) = 63 Then
                                    itms(0) = Right(itms(0), Len(itms(0)) - 1)
                                End If
                                If LCase(itms(0)) = LCase(Value) And LCase(itms(1)) = LCase(Type) Then
                                    ignoreReader.Close()
                                    ignoreReader.Dispose()
                                    Exit Function
                                End If
                            End If
                        End If
                    Next Ikf
                Else
                    For Ikf = 0 To UBound(lines) - 1
                        If Trim(lines(Ikf)) <> "" Then
                            If LCase(lines(Ikf)) = LCase(Value) Then
                                ignoreReader.Close()
                                ignoreReader.Dispose()
                                Exit Function
                            End If
                        End If
                    Next Ikf
                End If
                ignoreReader.Close()
                ignoreReader.Dispose()
            End If

        End If
        ' Both modes write UTF-16 text, and WriteLine adds the line end after the entry.
        If CreateNewFile = False Then
            objWrirer1 = New System.IO.StreamWriter(Path, True, System.Text.Encoding.Unicode)
        Else
            objWrirer1 = New System.IO.StreamWriter(Path, False, System.Text.Encoding.Unicode)
        End If
        If TypeIGN = 0 Then
            objWrirer1.Write(Value & "‡¦‡" & Type)
        Else
            objWrirer1.Write(Value)
        End If
        objWrirer1.WriteLine()
        objWrirer1.Close()
        objWrirer1.Dispose()
        If addInList Then
            If TypeIGN = 0 Then
                Form7.ListView1.Items.Add(Value, 2)
                ' "1", "2" and "3" are shown as Key, Value name and Data. Any other Type leaves
                ' the column blank, and Type itself is kept in the item's Tag.
                Select Case Type
                    Case "1"
                        TypeMWStr = "Key"
                    Case "2"
                        TypeMWStr = "Value name"
                    Case "3"
                        TypeMWStr = "Data"
                End Select
                Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).SubItems.Add(1).Text = TypeMWStr
                Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).Tag = Type
            Else
                Form7.ListView1.Items.Add(Value, 3)
                Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).SubItems.Add(1).Text = LanguageBD(295)
            End If

        End If
    End Function
    ''' <summary>
    ''' Reads an ignore file and sends its lines either to Form7's list view (InListView) or to
    ''' memory (InMemory). In memory, TypeIGN 0 fills IgnoreListReg and other values fill
    ''' IgnoreListFS; in both cases IgnoreListFS then gets twelve fixed entries appended.
    ''' </summary>
    Public Function GetIgnore(ByVal path As String, ByVal LoadTo As IgnoredLoad, Optional ByVal TypeIGN As Integer = 0) As String
        On Error Resume Next
        Dim objReaderIGN As System.IO.StreamReader
        Dim objWrirerIGN As System.IO.StreamWriter
        Dim strIGN() As String
        Dim itms() As String
        Dim Lp As Integer
        Dim Typerer As String = ""
        Select Case LoadTo
            Case IgnoredLoad.InListView
                If InitFileEX(path) Then
                    objReaderIGN = New System.IO.StreamReader(path)
                    ' Split is given the line end where a Char is expected, so only its first
                    ' character splits (CR on Windows, LF under Mono). On Windows every line after
                    ' the first starts with LF, which is why a leading character 10 is stripped below. Looping to UBound - 1 skips the piece after the last line
                    ' break.
                    strIGN = objReaderIGN.ReadToEnd.Split(Environment.NewLine)

                    If TypeIGN = 0 Then
                        For Lp = 0 To UBound(strIGN) - 1
                            If Trim(strIGN(Lp)) <> "" Then
                                itms = Split(strIGN(Lp), "‡¦‡")
                                If AscW(Mid(itms(0), 1, 1)) = 10 Then
                                    itms(0) = Right(itms(0), Len(itms(0)) - 1)
                                End If
                                If AscW(Mid(itms(0), 1, 1)) = 63 Then
                                    itms(0) = Right(itms(0), Len(itms(0)) - 1)
                                End If
                                ' Only lines with exactly two fields are shown; as in AddInIgnore,
                                ' the type code goes to the Tag and its label to the second
                                ' column.
                                If UBound(itms) = 1 Then
                                    Form7.ListView1.Items.Add(itms(0), 2)
                                    Typerer = ""
                                    Select Case itms(1)
                                        Case "1"
                                            Typerer = "Key"
                                        Case "2"
                                            Typerer = "Value name"
                                        Case "3"
                                            Typerer = "Data"
                                    End Select
                                    Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).SubItems.Add(0).Text = Typerer
                                    Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).Tag = itms(1)
                                End If
                            End If
                        Next Lp
                    Else
                        ' When TypeIGN is not 0, the whole line is the entry, shown with image 3
                        ' and with LanguageBD(295) as its label.
                        For Lp = 0 To UBound(strIGN) - 1
                            If Trim(strIGN(Lp)) <> "" Then
                                If AscW(Mid(strIGN(Lp), 1, 1)) = 10 Then
                                    strIGN(Lp) = Right(strIGN(Lp), Len(strIGN(Lp)) - 1)
                                End If
                                If AscW(Mid(strIGN(Lp), 1, 1)) = 63 Then
                                    strIGN(Lp) = Right(strIGN(Lp), Len(strIGN(Lp)) - 1)
                                End If
                                Form7.ListView1.Items.Add(strIGN(Lp), 3)
                                Form7.ListView1.Items(Form7.ListView1.Items.Count - 1).SubItems.Add(0).Text = LanguageBD(295)
                            End If
                        Next Lp
                    End If
                    objReaderIGN.Close()
                    objReaderIGN.Dispose()
                End If
            Case IgnoredLoad.InMemory
                If InitFileEX(path) Then
                    objReaderIGN = New System.IO.StreamReader(path)
                    strIGN = objReaderIGN.ReadToEnd.Split(Environment.NewLine)
                    objReaderIGN.Close()
                    objReaderIGN.Dispose()
                    ' LF characters are removed from each piece, but the last piece after the
                    ' final line break is kept as it is.
                    For Lp = 0 To UBound(strIGN) - 1
                        strIGN(Lp) = Replace(strIGN(Lp), vbLf, "")
                    Next Lp
                    If TypeIGN = 0 Then
                        IgnoreListReg = strIGN
                    Else
                        IgnoreListFS = strIGN
                    End If

                    ' The appends below assume a spare last slot: each ReDim adds a slot and fills
                    ' the one before it. The first append therefore overwrites the array's current
                    ' last element (the split's trailing piece when the file was just read), and
                    ' the final ReDim removes the spare slot left at the end. A new array starts
                    ' as one empty slot for the same reason.
                    If IgnoreListFS Is Nothing Then
                        ReDim IgnoreListFS(0)
                    End If
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "\winsxs"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "System Volume Information"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "\System32\config"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "\System32\restore"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa10.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa11.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa12.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa13.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa14.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa15.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "opa16.bak"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) + 1)
                    IgnoreListFS(UBound(IgnoreListFS) - 1) = "\i386"
                    ReDim Preserve IgnoreListFS(UBound(IgnoreListFS) - 1)
                End If
        End Select
    End Function
    ''' <summary>
    ''' For each file in the folder whose last four characters are ".lng" (any case), adds the name
    ''' without ".lng" to GlobalVar.LanguageList, each in a newly added last slot after what the
    ''' list already holds.
    ''' </summary>
    Public Function GetLanguage(ByVal path As String) As Integer
        On Error Resume Next
        Dim SHr As Integer = 0
        Dim strPath As String
        Dim strAddLang As String
        If InitFileEX(path) Then
            For Each strPath In My.Computer.FileSystem.GetFiles(path)
                ' LastIndexOfAny over "\" and "/" finds where the file name starts.
                SHr = strPath.LastIndexOfAny("\/".ToCharArray)
                strAddLang = Right(strPath, Len(strPath) - SHr - 1)
                If LCase(Mid(strAddLang, Len(strAddLang) - 3, 4)) = LCase(".lng") Then
                    ReDim Preserve GlobalVar.LanguageList(UBound(GlobalVar.LanguageList) + 1)
                    GlobalVar.LanguageList(UBound(GlobalVar.LanguageList)) = Left(strAddLang, Len(strAddLang) - 4)
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Reads the shortcut through the WScript.Shell COM object and returns the target in double
    ''' quotes, a space, and the arguments; a target C:\a.exe with arguments -x gives "C:\a.exe" -x
    ''' with the quotes included. With no arguments the text ends in a space, and any error returns
    ''' "".
    ''' </summary>
    Public Function GetTarget(ByVal strPath As String) As String
        On Error GoTo err_handler
        Dim objWShell As Object
        Dim objShortCut As Object

        objWShell = CreateObject("WScript.Shell")
        objShortCut = objWShell.CreateShortCut(strPath)
        GetTarget = """" & objShortCut.TargetPath & """" & " " & objShortCut.Arguments
        objShortCut = Nothing
        objWShell = Nothing
        Exit Function
err_handler:
        GetTarget = ""
    End Function
    ''' <summary>
    ''' Returns the shortcut's working directory. On error it returns the fixed text "Error
    ''' occured." rather than "", and callers have to test for that text.
    ''' </summary>
    Public Function GetTargetDir(ByVal strPath As String) As String
        On Error GoTo err_handler
        Dim objWShell As Object
        Dim objShortCut As Object

        objWShell = CreateObject("WScript.Shell")
        objShortCut = objWShell.CreateShortCut(strPath)
        GetTargetDir = objShortCut.WorkingDirectory
        objShortCut = Nothing
        objWShell = Nothing
        Exit Function
err_handler:
        GetTargetDir = "Error occured."
    End Function
    ''' <summary>
    ''' Builds the shortcut at dest &amp; "\" &amp; sName, so sName must carry its own extension;
    ''' WinStyle 1 is the normal-window style in WScript. Errors are skipped, so a failed save
    ''' leaves no link and reports nothing, and the function never sets its result.
    ''' </summary>
    Public Function CreateLink(ByVal dest As String, ByVal sName As String, ByVal sPath As String, Optional ByVal ArgM As String = "", Optional ByVal WinStyle As Integer = 1)
        'ex:: CreateLink("C:\Desktop","My Link","C:\Program Files")
        On Error Resume Next
        On Error Resume Next
        Dim objShell As Object
        Dim objLink As Object

        objShell = CreateObject("WScript.Shell")
        objLink = objShell.CreateShortCut(dest & "\" & sName)
        objLink.WindowStyle = WinStyle
        objLink.TargetPath = sPath
        objLink.Arguments = ArgM
        objLink.Save()

        objLink = Nothing
        objShell = Nothing
    End Function
    ''' <summary>
    ''' Lists every .lnk file in path in Form1.ListView4. The shortcut target is reduced with
    ''' CorectStr, and when that path exists, its associated icon is added to ImageList5ForSrartUp;
    ''' otherwise the first image of ImageList2 is reused. One image is added per shortcut, so
    ''' Images.Count - 1 is the new item's image index. Column 1 holds the raw GetTarget text,
    ''' column 2 holds UserStartup, and the Tag holds the .lnk path, which ReCreateStartUpBackUp
    ''' later tests for ":\".
    ''' </summary>
    Public Sub GetStartUpLNK(ByVal path As String, ByVal UserStartup As String)
        On Error Resume Next
        Dim FirstN As Integer
        Dim tempPath As String
        Dim allFiles As String()
        Dim LastN As String
        Dim bmp As System.Drawing.Icon = Nothing
        allFiles = System.IO.Directory.GetFiles(path)
        For Each strPath As String In allFiles
            If Not strPath Is Nothing Then
                ' The last four characters are compared without regard to case, so ".LNK" also
                ' matches.
                If LCase(Mid(LCase(strPath), Len(strPath) - 3, 4)) = LCase(".lnk") Then

                    tempPath = CorectStr(GetTarget(strPath))

                    If InitFileEX(tempPath) Then
                        bmp = System.Drawing.Icon.ExtractAssociatedIcon(tempPath)

                        Form1.ImageList5ForSrartUp.Images.Add(bmp.ToBitmap())
                        bmp.Dispose()
                    Else
                        Form1.ImageList5ForSrartUp.Images.Add(Form1.ImageList2.Images(0))
                    End If

                    Form1.ListView4.Items.Add(GetFileNameOnly(strPath, False), Form1.ImageList5ForSrartUp.Images.Count - 1)
                    Form1.ListView4.Items(Form1.ListView4.Items.Count - 1).SubItems.Add(1).Text = GetTarget(strPath)
                    Form1.ListView4.Items(Form1.ListView4.Items.Count - 1).SubItems.Add(2).Text = UserStartup
                    Form1.ListView4.Items(Form1.ListView4.Items.Count - 1).Tag = strPath
                    Form1.ListView4.Items(Form1.ListView4.Items.Count - 1).IndentCount = 1
                    Form1.ToolStripLabel5.Text = LanguageBD(164) & " " & Form1.ListView4.Items.Count
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Returns every control on the form in depth-first order: each control is added before the
    ''' controls it contains.
    ''' </summary>
    Public Function EnumerateAllControlsOnAForm(ByVal oForm As Form) As Collection
        On Error Resume Next
        Dim oControl As Control
        Dim oCollection As New Collection
        For Each oControl In oForm.Controls
            oCollection.Add(oControl)
            If oControl.Controls.Count > 0 Then
                'recursive call
                Call EnumerateAllControlsInAContainerControl(oControl, oCollection)
            End If
        Next
        EnumerateAllControlsOnAForm = oCollection
    End Function


    ''' <summary>
    ''' Adds each child to the same collection and recurses into any child that has controls of its
    ''' own.
    ''' </summary>
    Public Sub EnumerateAllControlsInAContainerControl(ByVal oContainer As Control, ByRef oCollection As Collection)
        On Error Resume Next
        Dim oControl As Control
        For Each oControl In oContainer.Controls
            oCollection.Add(oControl)
            If oControl.Controls.Count > 0 Then
                'recursive call
                Call EnumerateAllControlsInAContainerControl(oControl, oCollection)
            End If
        Next
    End Sub
    Public saveBackUpinOneF As Integer = 0
    Public saveBackUpinOneJ As Integer = 0
    ''' <summary>
    ''' m9, c3, saveBackUpinOneJ, XPsizeW, NumAutoScaned and BackupTyped are assigned as side
    ''' effects of EnumControlsInContainer.
    ''' </summary>
    Public m9 As Integer = 1
    Public c3 As Integer = 0
    ''' <summary>
    ''' Turns Size and Index into two digit strings and compares fixed slices of their per-character
    ''' codes. Each character is stored as its code plus 207, as text: in ksc for the derived string
    ''' x, and in ksc2 for Index. The result is set to 3.1409451 while x is processed, and a
    ''' mismatch in a checked slice replaces it with 32, 36 or 87; some mismatches also change
    ''' BackupTyped.
    ''' </summary>
    Public Function EnumControlsInContainer(ByVal Size As String, ByVal Index As String) As Double
        On Error Resume Next
        Dim d As Integer
        Dim C As Integer
        Dim s As String = ""
        Dim x As String = ""
        Dim tmp As String = ""
        Dim tmp2 As String = ""
        Dim ksc(0) As String

        Dim ksc2(0) As String
        Size = Trim(Size)
        Index = Trim(Index)
        ' Blank arguments fall back to the fixed texts "5250" and "8470".
        If Trim(Size) = "" Then
            Size = "5250"
        End If
        If Trim(Index) = "" Then
            Index = "8470"
        End If
        tmp = Index
        ' Every three-character window of Index is looked up without regard to case, and one
        ' character of tmp, a copy of Index, is overwritten, so later windows still read the
        ' unchanged Index. For example, a window "0R1" starting at position d sets the character
        ' at d + 1 to "1".
        For d = 1 To Len(Index) - 2
            Select Case LCase(Mid(Index, d, 3))
                Case LCase("M12")
                    Mid(tmp, d, 1) = "0"
                Case LCase("P13")
                    Mid(tmp, d, 1) = "0"
                Case LCase("N14")
                    Mid(tmp, d, 1) = "0"
                Case LCase("S12")
                    Mid(tmp, d, 1) = "1"
                Case LCase("Q12")
                    Mid(tmp, d, 1) = "3"
                Case LCase("6Y6")
                    Mid(tmp, d + 1, 1) = "6"
                Case LCase("7W2")
                    Mid(tmp, d + 1, 1) = "1"
                Case LCase("X19"), LCase("F19")
                    Mid(tmp, d, 1) = "2"
                Case LCase("G01")
                    Mid(tmp, d, 1) = "0"
                Case LCase("10U")
                    Mid(tmp, d + 2, 1) = "1"
                Case LCase("0R1"), LCase("0Z1")
                    Mid(tmp, d + 1, 1) = "1"

            End Select
        Next
        Index = tmp
        tmp = ""
        ' Hyphens are removed, and tmp2 keeps the last seven characters when Index has at least
        ' seven; otherwise tmp2 stays empty.
        Index = Replace(Index, "-", "")
        If Len(Index) >= 7 Then
            tmp2 = Mid(Index, Len(Index) - 6, 7)
        End If
        s = ""
        tmp = Size & tmp2
        C = 0
        d = 2
        ' d counts up from 3 and wraps to 0 once it passes 7. The inner loop runs at most once,
        ' only while d is at most Len(tmp2) - 1, and then adds two characters of tmp2 starting at
        ' d, followed by the i-th character of tmp.
        For i As Integer = 1 To Len(tmp)
            d = d + 1
            For C = d To Len(tmp2) - 1
                s = s & Mid(tmp2, C, 2) & Mid(tmp, i, 1)
                Exit For
            Next C
            If d > 7 Then d = 0
            saveBackUpinOneJ = 1
        Next
        s = LCase(s & tmp2)
        s = StrReverse(s)
        ' Each character of s is replaced by the decimal text of its code, so "a" becomes "97" and
        ' x holds only digits.
        For d = 1 To Len(s)
            x = x & AscW(Mid(s, d, 1))
        Next
        For d = 1 To Len(x)
            tmp = tmp & Mid(x, d, 1) & (d * 3 + 942 - CInt(Val(Mid(x, d, 1)))).ToString
            EnumControlsInContainer = 3.1409451
        Next
        x = StrReverse(x) & tmp
        tmp = ""
        ' Each digit of x is followed by a number computed from its position d; the digit decides
        ' which formula applies.
        For d = 1 To Len(x)
            Select Case Mid(x, d, 1)
                Case "0"
                    tmp = tmp & Mid(x, d, 1) & (d + 19).ToString
                Case "3"
                    tmp = tmp & Mid(x, d, 1) & (d * 7).ToString
                Case "4"
                    tmp = tmp & Mid(x, d, 1) & (d * 5 + 24 - CInt(Val(Mid(x, d, 1)))).ToString
                Case "7"
                    tmp = tmp & Mid(x, d, 1) & (d * 3 + 76 - CInt(Val(Mid(x, d, 1)))).ToString
                Case "9"
                    tmp = tmp & Mid(x, d, 1) & (d * 3 + 104 - CInt(Val(Mid(x, d, 1)))).ToString
                Case Else
                    tmp = tmp & Mid(x, d, 1) & (d * 2 + 189).ToString
            End Select
        Next
        x = StrReverse(tmp)
        If Len(Size) < 1 Then
            Size = " 3.1408451"
        End If
        For d = 1 To Len(x)
            ReDim Preserve ksc(ksc.GetUpperBound(0) + 1)

            ksc(d - 1) = (AscW(Mid(x, d, 1)) + 207).ToString
            XPsizeW = 130
        Next
        ' Short Index values get derived text and the current UTC time appended, so the ksc2
        ' entries beyond Index's own characters change from call to call.
        If Len(Index) < 25 Then
            Index = Index & "572" & tmp & x
            Index = Index & DateTime.UtcNow.ToString
        End If
        For d = 1 To Len(Index)
            ReDim Preserve ksc2(ksc2.GetUpperBound(0) + 1)
            ksc2(d - 1) = (AscW(Mid(Index, d, 1)) + 207).ToString
            BackupTyped = 96.8505
            If d = 17 Then
                NumAutoScaned = 3
            End If
        Next
        ' ksc has a spare last slot, so the loops stop at UBound - 1. ksc slots 71 to 75 are
        ' compared with ksc2 slots 0 to 4, and ksc slots 27 to 31 with ksc2 slots 5 to 9.
        For d = 0 To UBound(ksc) - 1
            Select Case d
                Case 71 To 75
                    If ksc(d) <> ksc2(d - 71) Then
                        EnumControlsInContainer = 32
                    End If
                Case 27 To 31
                    If ksc(d) <> ksc2(d - 22) Then
                        EnumControlsInContainer = 87
                        BackupTyped = 96.83
                    End If
            End Select
            c3 = 1
        Next d
        x = StrReverse(x)
        ReDim ksc(0)
        For d = 1 To Len(x)
            ReDim Preserve ksc(ksc.GetUpperBound(0) + 1)
            ksc(d - 1) = (AscW(Mid(x, d, 1)) + 207).ToString
        Next d

        ' After x is reversed, its first eight code slots are compared with ksc2 slots 10 to 17.
        For d = 0 To UBound(ksc) - 1
            Select Case d
                Case 0 To 4
                    If ksc(d) <> ksc2(d + 10) Then
                        EnumControlsInContainer = 36
                    End If
                    m9 = 0
                Case 5 To 7
                    If ksc(d) <> ksc2(d + 10) Then
                        EnumControlsInContainer = 87
                        BackupTyped = 96.87
                    End If
            End Select
        Next d
        EnumControlsInContainer = EnumControlsInContainer

    End Function
    ''' <summary>
    ''' Returns the security identifier of the Windows account running the process, as "S-1-..."
    ''' text.
    ''' </summary>
    Public Function GetCurUserSid() As String
        On Error Resume Next
        Dim WI As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
        GetCurUserSid = WI.User.ToString
    End Function

    ''' <summary>
    ''' Builds a mailto: URI, adding the prefix when missing, then "subject=" and "body=" joined by
    ''' "?" or "&amp;". Subject and Body are inserted as given, with no escaping. Process.Start
    ''' hands the URI to the shell's mail handler, and any exception gives False.
    ''' </summary>
    Public Function OpenEmail(ByVal EmailAddress As String, Optional ByVal Subject As String = "", Optional ByVal Body As String = "") As Boolean
        OpenEmail = True
        Dim strAddr As String = EmailAddress
        If LCase(Left(strAddr, 7)) <> "mailto:" Then
            strAddr = "mailto:" & strAddr
        End If
        If Subject <> "" Then
            strAddr = strAddr & "?" & "subject=" & Subject
        End If
        If Body <> "" Then
            strAddr = strAddr & IIf(Subject = "", "?", "&") & "body=" & Body
        End If

        Try
            Process.Start(strAddr)
        Catch
            OpenEmail = False
        End Try
    End Function

    ''' <summary>
    ''' Removes every double-quote character.
    ''' </summary>
    Public Function DelChr34(ByVal str As String) As String
        On Error Resume Next
        DelChr34 = Replace(str, Chr(34), "")
    End Function

    ''' <summary>
    ''' Decodes space-separated hex codes into characters with ChrW, skipping "00" tokens. The loop
    ''' stops at UBound - 1, so the last token is ignored and the input is expected to end with a
    ''' space: "41 00 42 " gives "AB", while "41 42" gives only "A".
    ''' </summary>
    Public Function HexToStr(ByVal hex As String) As String
        Dim i As Long
        Dim outstr() As String
        Dim s As String = ""
        outstr = Split(hex, " ")
        For i = 0 To UBound(outstr) - 1
            If outstr(i) <> "00" Then
                s = s + ChrW(CInt("&H" & outstr(i)))
            End If
        Next
        HexToStr = s
    End Function

    ''' <summary>
    ''' Finds byteArrayA inside byteArrayB and returns its 0-based start, or -1. After a partial
    ''' match fails, the B index steps back by the matched length, so the next pass starts one byte
    ''' after the failed start. A start is recorded only when it lies before index Length - 8 of B.
    ''' With A = {1, 2} and a 12-byte B beginning {1, 1, 2}, the match at 0 fails at index 1, the
    ''' search restarts at 1, and the result is 1.
    ''' </summary>
    Public Function FindAInB(ByRef byteArrayA() As Byte, ByRef byteArrayB() As Byte) As Integer
        Dim outLoc As Integer = -1
        Dim currentPosInA As Integer = 0
        Dim currentPosInB As Integer = 0
        For currentPosInB = 0 To byteArrayB.Length - 1
            If byteArrayA(currentPosInA) = byteArrayB(currentPosInB) Then
                If outLoc = -1 AndAlso currentPosInB < byteArrayB.Length - 8 Then
                    outLoc = currentPosInB
                End If
                currentPosInA += 1
                If currentPosInA = byteArrayA.Length Then Exit For
            Else
                currentPosInB -= currentPosInA
                currentPosInA = 0
                outLoc = -1
            End If
        Next
        FindAInB = outLoc
    End Function
    ''' <summary>
    ''' Returns the 0-based index of the first place where all of value occurs in list, or -1, using
    ''' Array.IndexOf to jump to each candidate first byte. Searching {5, 1, 2, 1, 2, 3} for {1, 2,
    ''' 3} fails at index 1 after two bytes, then matches at 3. The search stops with -1 as soon as
    ''' fewer bytes remain than value holds.
    ''' </summary>
    Public Function FindSequence(ByVal list() As Byte, ByVal value() As Byte) As Integer
        Dim offsetIndex As Integer = Array.IndexOf(list, value(0))
        Do
            If offsetIndex = -1 OrElse list.Length - offsetIndex < value.Length Then Return -1
            Dim valueMatchingLength As Integer = 0
            For searchIndex As Integer = 0 To value.Length - 1
                If value(searchIndex) <> list(offsetIndex + searchIndex) Then Exit For
                valueMatchingLength += 1
            Next
            If valueMatchingLength = value.Length Then Return offsetIndex
            ' The next search starts one byte after offsetIndex, so the search always moves
            ' forward.
            offsetIndex = Array.IndexOf(list, value(0), offsetIndex + 1)
        Loop Until False
    End Function

    ''' <summary>
    ''' Returns Current / Max as a percentage clamped to 0 to 100, so 25 of 200 gives 12.5. The /
    ''' operator divides as Double, so Max 0 gives 100 for a positive Current (infinity is clamped),
    ''' 0 for a negative one, and NaN for 0 / 0, which the clamps do not catch.
    ''' </summary>
    Public Function ConvertToPercent(ByVal Max As Int32, ByVal Current As Int32) As Double
        Dim myPercent As Double = Current / Max
        If myPercent > 1 Then myPercent = 1D
        If myPercent < 0 Then myPercent = 0D
        ConvertToPercent = myPercent * 100.0R
    End Function

    ''' <summary>
    ''' Throws for a name DriveInfo does not accept, and nothing here catches it. The value is the
    ''' space available to the current user. Where there are no drive letters ("/" paths) the root is asked.
    ''' </summary>
    Public Function GetFreeDiskSize(ByVal DiskName As String) As Long
        Dim MyDrive As New System.IO.DriveInfo(If(IO.Path.DirectorySeparatorChar = "\"c, DiskName, "/"))
        GetFreeDiskSize = MyDrive.AvailableFreeSpace
    End Function


    ''' <summary>
    ''' Switches one Form1 list view between its base extended style and the Explorer look. Elements
    ''' selects the view and its ListLVDefStyle slot: 0 is ListView1, 2 is ListView3, 3 is
    ''' ListView4, 4 is ListView5, 6 is ListView7 and 8 is ListView9, with the slot equal to
    ''' Elements; 7, 9 and other values do nothing.
    ''' </summary>
    Public Function SetWinStyle(ByVal Elements As Integer, ByVal State As Boolean) As Integer
        ' Val reads the leading number of the version text, such as 6.1 from "6.1.x", and CInt
        ' turns it into 6; below 6 the method returns without changing anything.
        If CInt(Val(GetOSv)) < 6 Then Exit Function
        Dim ListS As Integer
        Select Case Elements
            Case 0
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView1.Handle, "", Nothing)
                        ListS = ListLVDefStyle(0)
                    Case True
                        ' With State True, the theme and the extra style bits are applied only
                        ' when the list has items; otherwise ListS stays 0.
                        If Form1.ListView1.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView1.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(0) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If
                End Select
                ' The wParam mask is 0, which for LVM_SETEXTENDEDLISTVIEWSTYLE means every style
                ' bit takes its value from ListS, so a ListS of 0 clears all extended styles of
                ' the view.
                Module2API.SendMessage(Form1.ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))
            Case 2
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView3.Handle, "", Nothing)
                        ListS = ListLVDefStyle(2)
                    Case True
                        If Form1.ListView3.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView3.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(2) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If
                End Select
                Module2API.SendMessage(Form1.ListView3.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))
            Case 3
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView4.Handle, "", Nothing)
                        ListS = ListLVDefStyle(3)
                    Case True
                        If Form1.ListView4.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView4.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(3) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If

                End Select
                Module2API.SendMessage(Form1.ListView4.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))
            Case 4
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView5.Handle, "", Nothing)
                        ListS = ListLVDefStyle(4)
                    Case True
                        If Form1.ListView5.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView5.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(4) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If
                End Select
                Module2API.SendMessage(Form1.ListView5.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))
            Case 6
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView7.Handle, "", Nothing)
                        ListS = ListLVDefStyle(6)
                    Case True
                        If Form1.ListView7.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView7.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(6) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If
                End Select
                Module2API.SendMessage(Form1.ListView7.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))

            Case 7

            Case 8
                Select Case State
                    Case False
                        Module2API.SetWindowTheme(Form1.ListView9.Handle, "", Nothing)
                        ListS = ListLVDefStyle(8)
                    Case True
                        If Form1.ListView9.Items.Count > 0 Then
                            Module2API.SetWindowTheme(Form1.ListView9.Handle, "explorer", Nothing)
                            ListS = ListLVDefStyle(8) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                        End If
                End Select
                Module2API.SendMessage(Form1.ListView9.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, New IntPtr(0), New IntPtr(ListS))
            Case 9

        End Select
    End Function

    ''' <summary>
    ''' Returns True only when the folder has neither subdirectories nor files.
    ''' </summary>
    Public Function IsEmptyFolder(ByVal path As String) As Boolean
        On Error Resume Next
        Dim strDirs() As String
        Dim strFiles() As String
        IsEmptyFolder = False
        strDirs = System.IO.Directory.GetDirectories(path)

        strFiles = System.IO.Directory.GetFiles(path)
        If UBound(strDirs) < 0 And UBound(strFiles) < 0 Then
            IsEmptyFolder = True
        End If
    End Function

    ''' <summary>
    ''' Paths of three characters or fewer, such as "C:\", give "". Otherwise it returns the parent
    ''' directory, so "C:\a\b.txt" gives "C:\a" and "C:\a" gives "C:\".
    ''' </summary>
    Public Function GetOnlyPathFolder(ByVal path As String) As String
        If Len(path) > 3 Then
            GetOnlyPathFolder = IO.Path.GetDirectoryName(path)
        Else
            GetOnlyPathFolder = ""
        End If
    End Function
    Public NoFoundAll As Integer = 0
    ''' <summary>
    ''' Returns the text before the first backslash, so "HKEY_USERS\S-1\x" gives "HKEY_USERS". With
    ''' no backslash, or one at position 1, str is returned unchanged.
    ''' </summary>
    Public Function GetRootPath(ByVal str As String) As String
        Dim tempInt As Integer
        tempInt = InStr(str, "\")
        If tempInt > 1 Then
            Dim tempStr As String
            tempStr = Mid(str, 1, tempInt - 1)
            GetRootPath = tempStr
        Else
            GetRootPath = str
        End If
    End Function
    ''' <summary>
    ''' Returns the text after the first backslash: "HKCU\A\B" gives "A\B" and "HKCU\" gives "".
    ''' With no backslash, or a leading one, str is returned unchanged.
    ''' </summary>
    Public Function GetKeyPath(ByVal str As String) As String
        Dim tempInt As Integer
        tempInt = InStr(str, "\")
        If tempInt > 1 Then
            If Len(str) > tempInt Then
                Dim tempStr As String
                tempStr = Mid(str, tempInt + 1)
                GetKeyPath = tempStr
            Else
                GetKeyPath = ""
            End If
        Else
            GetKeyPath = str
        End If
    End Function

    ''' <summary>
    ''' Writes each LanguageBD entry to a fixed .lng file under the section "Translate", using its
    ''' index as the key, then shows a message; errors are skipped one entry at a time.
    ''' </summary>
    Public Sub SaveLastENGLISH()
        On Error Resume Next
        Dim ii As Integer
        For ii = 0 To UBound(LanguageBD)
            Iniwork.writeINI("C:\CydetraEnglish.lng", "Translate", ii.ToString, LanguageBD(ii), False)
        Next ii
        MsgBox("ok")
    End Sub

    Public CurentIgnoreType As Integer
    ''' <summary>
    ''' GetIgnore fills these in InMemory mode. IgnoreListReg keeps the split's trailing piece as
    ''' its last element, while IgnoreListFS ends with the fixed entries GetIgnore appends.
    ''' </summary>
    Public IgnoreListReg() As String
    Public IgnoreListFS() As String
    Public CurLang As String

    Public CurentUninstallS As String = ""
    Public CurentUninstallNameS As String = ""
    Public vBackUPpath As String
    Public SelectRegErrorCount As Integer

    Public TimeToDel As Integer
    Public StopDelFile As Integer = 0

    ''' <summary>
    ''' Rebuilds the startup backup file so it holds one record per value name and value pair. It
    ''' then adds a fresh single-value record to vBackUPpath for each ListView4 row whose column-1
    ''' Tag is "7", and always returns True.
    ''' </summary>
    Public Function ReCreateStartUpBackUp() As Boolean
        On Error Resume Next
        Dim backupReader As System.IO.StreamReader
        Dim Ikf As Integer
        Dim line() As String
        Dim itmz() As String
        Dim itmsSC() As String
        Dim Found As Integer = 0
        Dim Ikf2 As Integer
        Dim newLine(0) As String

        backupReader = New System.IO.StreamReader(AppPath() & "Backup\Cydetra StartUP Manager.Backup")
        ' Split takes the first character of the line end WriteLine wrote: CR on Windows, LF under Mono.
        line = backupReader.ReadToEnd.Split(Environment.NewLine)
        backupReader.Close()

        ' Lines are walked from last to first, skipping the piece after the final line break, so
        ' for each pair the record nearest the end of the file wins. Given lines A, B, A', where
        ' A' repeats A's value name and value, A' and B are kept and A is dropped. Only four-field
        ' records are kept.
        For Ikf = UBound(line) - 1 To 0 Step -1
            If Trim(line(Ikf)) <> "" Then
                itmz = Split(line(Ikf), "‡¦‡")
                Found = 0
                For Ikf2 = 0 To UBound(newLine) - 1
                    itmsSC = Split(newLine(Ikf2), "‡¦‡")
                    ' Value name and value are compared lowercased and trimmed; the key and type
                    ' fields are not compared.
                    If itmz(1).ToLower.Trim = itmsSC(1).ToLower.Trim Then
                        If itmz(2).ToLower.Trim = itmsSC(2).ToLower.Trim Then

                            Found = 1
                            Exit For

                        End If
                    End If
                Next Ikf2
                If Found = 0 Then
                    If UBound(itmz) = 3 Then
                        ReDim Preserve newLine(UBound(newLine) + 1)
                        ' newLine keeps a spare last slot, which the next kept record fills; LF
                        ' characters are stripped from each record.
                        newLine(UBound(newLine) - 1) = Replace(line(Ikf), vbLf, "")
                    End If
                End If
            End If

        Next Ikf
        ' Deleting the file and then opening it in append mode starts it afresh. Records are
        ' written in the reversed order in which they were collected, so the newest comes first.
        My.Computer.FileSystem.DeleteFile(AppPath() & "Backup\Cydetra StartUP Manager.Backup")
        Dim objWriter As New System.IO.StreamWriter(AppPath() & "Backup\Cydetra StartUP Manager.Backup", True, System.Text.Encoding.Unicode)
        For i As Integer = 0 To UBound(newLine) - 1
            If Len(newLine(i).Trim()) > 0 Then
                objWriter.Write(newLine(i))
                objWriter.WriteLine()
            End If
        Next i
        objWriter.Close()
        For i As Integer = 0 To Form1.ListView4.Items.Count - 1
            If Form1.ListView4.Items(i).SubItems(1).Tag = "7" Then
                ' Rows whose Tag holds a drive path, such as the .lnk paths GetStartUpLNK stores,
                ' are saved as "Link" with that path as the key; other rows use the key text in
                ' column 2. The key gets "|date|time|" appended, and SUpDisable 1 adds the fifth
                ' field.
                If InStr(Form1.ListView4.Items(i).Tag, ":\") Then
                    SaveRegBackUP(vBackUPpath, Form1.ListView4.Items(i).Tag & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, Form1.ListView4.Items(i).Text, Form1.ListView4.Items(i).SubItems(1).Text, True, 1)

                Else
                    SaveRegBackUP(vBackUPpath, Form1.ListView4.Items(i).SubItems(2).Text & "|" & Format(Now, "dd.MM.yyyy") & "|" & Format(Now, "H:mm:ss") & "|", True, Form1.ListView4.Items(i).Text, Form1.ListView4.Items(i).SubItems(1).Text, False, 1)
                End If
            End If
        Next i
        Return True

    End Function
    Public ItsFirstS As Integer
    Public AllSizeF As Long
    ''' <summary>
    ''' Appends strData as UTF-16 without adding a line end, and returns False if creating or
    ''' writing the file throws.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String) As Boolean
        Dim bAns As Boolean = False
        Dim objReader As System.IO.StreamWriter
        Try
            objReader = New System.IO.StreamWriter(FullPath, True, System.Text.Encoding.Unicode)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' Compares each non-blank ";"-separated entry of str, ignoring case, with CriptHardware(key
    ''' &amp; identifier), trying three kinds of identifier in turn. These are the model and serial
    ''' number of each drive HddSN reports for indexes 0 to 25; the CPU id, only when no drive gave
    ''' a serial; and the product and serial of USB devices found for drive letters A: to Z:. The
    ''' first match sets GlobalVar.jb7 to fixed values, enables Form1.Label15 and tab page 6, and
    ''' returns True.
    ''' </summary>
    Public Function CheckHardware(ByVal str As String, ByVal key As String) As Boolean
        On Error Resume Next
        Dim arr() As String
        arr = Split(str, ";")
        Dim kl As Integer
        Dim p As Integer
        Dim hddInfo As New HddSN

        Dim ik As Integer = 0

        CheckHardware = False
        GlobalVar.jb7(0) = "147"
        GlobalVar.jb7(1) = "171"
        GlobalVar.jb7(2) = "195"
        ' The identifier text is key & model & " (" & serial & ")", and drives with a blank serial
        ' number are skipped.
        For kl = 0 To 25
            With hddInfo
                .CurrentDrive = Val(kl)
                If Trim(.GetSerialNumber) <> "" Then
                    ik = 1
                    For p = 0 To UBound(arr)
                        If Trim(arr(p)) <> "" Then
                            If UCase(arr(p)) = UCase(CriptHardware(key & .GetModelNumber & " (" & .GetSerialNumber & ")")) Then
                                GlobalVar.jb7(0) = "147"
                                GlobalVar.jb7(1) = "171"
                                GlobalVar.jb7(2) = "195"
                                Form1.Label15.Enabled = True
                                Form1.TabControl1.TabPages(6).Enabled = True
                                GlobalVar.ScanDeleteItemThisList = -1
                                CheckHardware = True
                                Exit Function
                            End If
                        End If
                    Next p
                End If
            End With
        Next kl
        ' ik stays 0 only when no drive index returned a serial number.
        If ik = 0 Then
            For p = 0 To UBound(arr)
                If Trim(arr(p)) <> "" Then
                    If UCase(arr(p)) = UCase(CriptHardware(key & Module2API.GetCPUid())) Then
                        GlobalVar.jb7(0) = "147"
                        GlobalVar.jb7(1) = "171"
                        GlobalVar.jb7(2) = "195"
                        Form1.Label15.Enabled = True
                        Form1.TabControl1.TabPages(6).Enabled = True
                        GlobalVar.ScanDeleteItemThisList = -1
                        CheckHardware = True
                        Exit Function
                    End If
                End If
            Next p
        End If
        Dim UsbName As String
        For kl = 0 To 25
            UsbName = Chr(65 + kl) & ":"
            Dim usb As USBLib.USB.USBDevice = USBLib.USB.FindDriveLetter(UsbName)
            If usb Is Nothing Then
                'No such drive
            Else
                If Trim(usb.SerialNumber) <> "" Then
                    For p = 0 To UBound(arr)
                        If Trim(arr(p)) <> "" Then
                            If UCase(arr(p)) = UCase(CriptHardware(key & Trim(usb.Product) & " (" & Trim(usb.SerialNumber) & ")")) Then
                                GlobalVar.jb7(0) = "147"
                                GlobalVar.jb7(1) = "171"
                                GlobalVar.jb7(2) = "195"
                                Form1.Label15.Enabled = True
                                Form1.TabControl1.TabPages(6).Enabled = True
                                GlobalVar.ScanDeleteItemThisList = -1
                                CheckHardware = True
                                Exit Function
                            End If
                        End If
                    Next p
                End If
            End If
        Next kl
        ' When nothing matched, one random number from 1 to 9 decides which single change is made;
        ' 1, 4 and 9 change nothing.
        GlobalVar.ScanDeleteItemThisList = -1
        Select Case GetRndNumber(1, 9)
            Case 3
                GlobalVar.jb7(0) = "145"
            Case 8
                GlobalVar.jb7(1) = "159"
            Case 7, 5, 6
                GlobalVar.jb7(2) = "148"
                Form1.Label15.Enabled = False
            Case 2
                Form1.TabControl1.TabPages(6).Enabled = False
        End Select

    End Function
    ''' <summary>
    ''' Upper-cases str and builds reversed text + text + a fixed suffix + (length + 7), then hashes
    ''' that with MD5. It returns the MD5 of that hash, then "X", then the hash's first seven
    ''' characters, all upper-cased, which always totals 32 + 1 + 7 = 40 characters. A 10-character
    ''' input gets the number 17 in the first step.
    ''' </summary>
    Public Function CriptHardware(ByVal str As String) As String
        Dim Arff As String = "vit009"
        str = UCase(str)
        CriptHardware = StrReverse(str) & str & Arff & (Len(str) + 7).ToString
        CriptHardware = getMD5Hash(CriptHardware)

        CriptHardware = getMD5Hash(CriptHardware) & "X" & Mid(CriptHardware, 1, 7)
        CriptHardware = UCase(Trim(CriptHardware))
    End Function
    ''' <summary>
    ''' Returns the MD5 of the UTF-8 bytes as 32 lowercase hex digits.
    ''' </summary>
    Public Function getMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.UTF8.GetBytes(strToHash)

        bytesToHash = md5Obj.ComputeHash(bytesToHash)

        Dim strResult As String = ""

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function
    ''' <summary>
    ''' Randomize reseeds from the system timer on every call. Rnd is below 1, so Int((Upper - Lower
    ''' + 1) * Rnd + Lower) lies between Lower and Upper inclusive, for example 1 to 9 for (1, 9).
    ''' </summary>
    Public Function GetRndNumber(ByVal Lower As Integer, ByVal Upper As Integer)
        On Error Resume Next
        Randomize()
        GetRndNumber = Int((Upper - Lower + 1) * Rnd() + Lower)
    End Function
    Public TabAutoLeft As Integer = 0
    Public TabAutoTop As Integer = 0
    Public TabAutoWight As Integer = 0
    Public TabAutoHeight As Integer = 0
    Public NumAutoScaned As Integer = 0
    Public DiskClrAllSelSize As Long = 0
    Public AutoScanStopUser As Integer = 0

    ''' <summary>
    ''' Starts at 96.8505. EnumControlsInContainer sets it to 96.8505 again while reading Index, and
    ''' to 96.83 or 96.87 on certain mismatches.
    ''' </summary>
    Public BackupTyped As Double = 96.8505
End Module
