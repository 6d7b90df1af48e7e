' Decides whether one registry entry, given as a full key path, a value name and value data,
' matches an exclusion rule, and returns True when it does. Every entry first passes two path
' checks: a key ending in a backslash is excluded, and so is a key under one of five root hives
' that CheckKeyExist reports as absent. The Category argument then picks a rule set: 11 or 9/10
' for class-registration style entries, 21 for keys, names and data that look like file paths. Any
' other category gets only the path checks and returns False. Rules read the shared IgnLogFPATH
' flag and AllPaths array and query the registry and file system through helper routines.
Imports System.Runtime.InteropServices
Imports System
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports WindowsApplication1.GlobalVar
Imports WindowsApplication1.Module1
Imports WindowsApplication1.Form5
Imports WindowsApplication1.Form2
Imports WindowsApplication1.NativeMethodsWin7


Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Returns True as soon as any rule matches, and False when none does; the order of the checks
    ''' matters only in that the first match wins. Matching is case-insensitive because both the
    ''' subject and the pattern go through LCase. Most substring tests use IndexOf(...) &gt; 0, so a
    ''' match at index 0 does not count. That is why key patterns are written as
    ''' "KEY_CURRENT_USER\..." without the leading H: in "HKEY_CURRENT_USER\Environment",
    ''' IndexOf("key_current_user\environment") is 1, which passes the test.
    ''' </summary>
    Public Function CheckIgnorePlus(ByVal Key As String, ByVal valname As String, ByVal Valdata As String, Optional Category As Integer = 0) As Boolean
        ' Any runtime error raised in a helper or string call does not propagate to the caller;
        ' execution carries on at the next statement with the result as it stands.
        On Error Resume Next
        ' The default outcome is "not excluded". Each rule sets True before it returns.
        CheckIgnorePlus = False

        ' A key whose last character is "\" is excluded without any further tests. For example,
        ' "HKEY_CLASSES_ROOT\CLSID\" returns True here, before the category rules that list the
        ' same path are reached.
        If Mid(Key, Len(Key), 1) = "\" Then
            CheckIgnorePlus = True
        Else
            ' The hive name taken from the key picks the root passed to CheckKeyExist, and the
            ' rest of the path goes along with it. A root that is not one of these five strings
            ' skips the existence test and goes straight on to the category rules.
            Select Case GetRootPath(Key)
                Case "HKEY_CLASSES_ROOT"
                    'check key existance!!!
                    If Not CheckKeyExist(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, GetKeyPath(Key)) Then
                        ' A key that no longer exists under its hive is excluded, so none of the
                        ' value-level rules below run for it.
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                Case "HKEY_CURRENT_USER"
                    If Not CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_USER, GetKeyPath(Key)) Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                Case "HKEY_LOCAL_MACHINE"   'has special things :(
                    ' The enum member's spelling, HKEY_LOCALE_MACHINE, is used exactly as it is
                    ' declared in that enum.
                    If Not CheckKeyExist(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, GetKeyPath(Key)) Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                Case "HKEY_USERS"   'suppose has 's-1-5...' subkeys
                    If Not CheckKeyExist(ERegistryPossibleRoots.HKEY_USERS, GetKeyPath(Key)) Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                Case "HKEY_CURRENT_CONFIG"
                    If Not CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_CONFIG, GetKeyPath(Key)) Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
            End Select

            ' In VB, comparing a String to Nothing is also true for "", so this turns both a null
            ' and an empty value into "". The LCase/IndexOf calls below then always get a string.
            If Valdata = Nothing Then
                Valdata = ""
            End If

            If valname = Nothing Then
                valname = ""
            End If

            ' Category values 11, 21, 9 and 10 have rule sets. Any other value, including the
            ' default 0, falls through with the False result set above.
            Select Case Category

                ' Key-based rules for category 11: keys containing a "\.pip", "\.exe", "\.msc" or
                ' "\.cpl" segment, one fixed HKCR GUID key, and the bare CLSID/Interface/TypeLib
                ' roots, with or without Wow6432Node, are excluded outright.
                Case 11 '.pip, .exe, .msc ,.cpl
                    If LCase(Key).IndexOf(LCase("\.pip")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\.exe")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\.msc")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\.cpl")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key) = LCase("HKEY_CLASSES_ROOT\{80b8c23c-16e0-4cd8-bbc3-cecec9a78b79}") Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' Each root is listed both with and without a trailing backslash. The
                    ' backslash forms can never match here, because such keys already returned
                    ' True at the top of the method.
                    If LCase(Key) = LCase("HKEY_CLASSES_ROOT\CLSID\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\CLSID") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Interface\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Interface") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\TypeLib\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\TypeLib") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\CLSID\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\CLSID") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\Interface\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\Interface") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\TypeLib\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\TypeLib") Then 'or poate contine si alte chestii!
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' Data that contains a drive separator ":\", ".exe" or ".dll" after its first
                    ' character ends the method early with False. The data is then never checked
                    ' for "%1". For example, "C:\x.exe %1" returns False here.
                    If LCase(Valdata).IndexOf(LCase(":\")) > 0 Or LCase(Valdata).IndexOf(LCase(".exe")) > 0 Or LCase(Valdata).IndexOf(LCase(".dll")) > 0 Then 'sau poate contine si alte chestii!
                        Exit Function
                    End If
                    ' Data that still contains "%1" after DecodeEnvironmentPath is excluded. Both
                    ' tests need "%1" beyond index 0, so data that is exactly "%1" is not excluded
                    ' by this rule.
                    If LCase(Valdata).IndexOf(LCase("%1")) > 0 Then 'sau poate contine si alte chestii!
                        If LCase(DecodeEnvironmentPath(Valdata)).IndexOf(LCase("%1")) > 0 Then

                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                ' Category 21 holds the largest rule set. It runs key-fragment exclusions first,
                ' then value name and data patterns, then file-existence probes through
                ' InitFileEX2.
                Case 21
                    ' Under the user Environment key, data whose second and third characters are
                    ' ":\" is kept. For example, "C:\Temp" gives Mid(...,2,2) = ":\" and falls
                    ' through. "%USERPROFILE%\x" gives "us", so it is excluded.
                    If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\Environment")) > 0 Then
                        If Mid(LCase(Valdata), 2, 2) = ":\" Then

                        Else
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\Software\SecuROM")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\Software\Wow6432Node\SecuROM")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\Volatile Environment")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    ' Exact matches against ControlSet001 to ControlSet005 and CurrentControlSet.
                    ' Any other key containing this fragment, such as a ControlSet006 path, is
                    ' still excluded by the wider fragment test further down.
                    If LCase(Key).IndexOf(LCase("\Control\Session Manager\Environment")) > 0 Then
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet001\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet003\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet002\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet004\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\ControlSet005\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key) = LCase("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If

                    ' The search starts at index 7, so an "environment" inside the first seven
                    ' characters of the key is not seen. Only the exact .DEFAULT environment key
                    ' is excluded here.
                    If LCase(Key).IndexOf(LCase("Environment"), 7) > 0 Then
                        If LCase(Key) = LCase("HKEY_USERS\.DEFAULT\Environment") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If

                    End If

                    ' Together these three rules exclude the per-user Environment, Volatile
                    ' Environment and Shell Folders keys for every SID under HKEY_USERS. Both
                    ' fragments only have to occur somewhere in the key; they are not tied to each
                    ' other's position.
                    If LCase(Key).IndexOf(LCase("KEY_USERS\")) > 0 And LCase(Key).IndexOf(LCase("\Environment")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key).IndexOf(LCase("KEY_USERS\")) > 0 And LCase(Key).IndexOf(LCase("\Volatile Environment")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key).IndexOf(LCase("KEY_USERS\")) > 0 And LCase(Key).IndexOf(LCase("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key).IndexOf(LCase("KEY_USERS\")) > 0 And LCase(Key).IndexOf(LCase("Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    ' SFC, SysmonLog, print environments and Session Manager Environment keys are
                    ' excluded under any control set, because these are plain fragment matches
                    ' without a root.
                    If LCase(Key).IndexOf(LCase("\Control\Session Manager\SFC")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key).IndexOf(LCase("\Services\SysmonLog")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key).IndexOf(LCase("\Control\Print\Environments")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' This catches every Session Manager Environment key that the exact
                    ' comparisons above did not list.
                    If LCase(Key).IndexOf(LCase("\Control\Session Manager\Environment")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' These Wow6432Node copies of the rules are only evaluated when isWin64
                    ' returns True. The non-Wow equivalents further down apply on every system.
                    If isWin64() Then
                        If LCase(Key) = LCase("HKEY_CLASSES_ROOT\CLSID\HKCR") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\CLSID\HKCR") Then  ' They are system..
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Windows 3.1 Migration Status")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If

                        ' Only the log-file value under this key is excluded: the data must
                        ' contain "\system32\Wmdm.log". Other values under the key go on to the
                        ' remaining rules.
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Microsoft\Windows Media Device Manager")) > 0 Then
                            If LCase(Valdata).IndexOf(LCase("\system32\Wmdm.log")) > 0 Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        ' In the same way, only data pointing at "\system32\blank.htm" under
                        ' Internet Explorer\Main is excluded. Other start-page values are not.
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Microsoft\Internet Explorer\Main")) > 0 Then
                            If LCase(Valdata).IndexOf(LCase("\system32\blank.htm")) > 0 Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        If LCase(Key).IndexOf(LCase("KEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Tracing")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("KEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Autodesk\")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\SOFTWARE\Wow6432Node\Autodesk\")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Policies")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Clients")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\RegisteredApplications")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If

                    ' These are the non-Wow forms of the two value-specific rules, applied
                    ' regardless of bitness. A Wow6432Node key also contains
                    ' "SOFTWARE\Microsoft\..." only if the path repeats it, so the two forms do
                    ' not overlap for the usual layout.
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Microsoft\Windows Media Device Manager")) > 0 Then
                        If LCase(Valdata).IndexOf(LCase("\system32\Wmdm.log")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Microsoft\Internet Explorer\Main")) > 0 Then
                        If LCase(Valdata).IndexOf(LCase("\system32\blank.htm")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    If LCase(Key).IndexOf(LCase("\Microsoft\Windows NT\CurrentVersion\ProfileList")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Tracing")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' Under the ACD Systems PlugIn key, only the value named PIFolderV2 is
                    ' excluded. Its data is not examined.
                    If LCase(Key).IndexOf(LCase("\ACD Systems\PlugIn")) > 0 Then
                        If LCase(valname) = LCase("PIFolderV2") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_LOCAL_MACHINE\SOFTWARE\Autodesk\")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("KEY_CURRENT_USER\SOFTWARE\Autodesk\")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\Control\CrashControl")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' From here on, several rules match a bare word anywhere in the key, such as
                    ' "Windows Live", "ODBC" or "ActiveX Compatibility". Any key that contains the
                    ' word past its first character is excluded, whatever hive it is in.
                    If LCase(Key).IndexOf(LCase("Windows Live")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("ActiveX Compatibility")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Policies")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("Schlumberger")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("ODBC")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\Microsoft\TPG\InputPersonalization\AnalysisTokens")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\Microsoft\IMEJP\10.0\directories")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("\Microsoft\Windows\CurrentVersion\IME\China\imesc\Directories")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("SOFTWARE\RegisteredApplications")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Clients")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Windows 3.1 Migration Status")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' This excludes a doubled Wow6432Node segment, which the single Wow6432Node
                    ' rules above do not target specifically.
                    If LCase(Key).IndexOf(LCase("SOFTWARE\Wow6432Node\Wow6432Node")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' This rule looks at the value rather than the key: "svchost" in the name or
                    ' the data excludes the entry, under any key.
                    If LCase(valname).IndexOf(LCase("svchost")) > 0 Or LCase(Valdata).IndexOf(LCase("svchost")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(valname) = LCase("JITSetupPage") Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' GetLastKeyInPath is applied to the name and the data before searching for
                    ' ".etl", so the extension test runs on that result and not on the whole
                    ' string.
                    If LCase(GetLastKeyInPath(valname)).IndexOf(LCase(".etl")) > 0 Or LCase(GetLastKeyInPath(Valdata)).IndexOf(LCase(".etl")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' The ".log" rule is switched by the shared IgnLogFPATH flag. It applies only
                    ' when the flag is exactly 1; any other value leaves log paths to the later
                    ' rules.
                    If IgnLogFPATH = 1 Then
                        If LCase(GetLastKeyInPath(valname)).IndexOf(LCase(".log")) > 0 Or LCase(GetLastKeyInPath(Valdata)).IndexOf(LCase(".log")) > 0 Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    ' For SYSTEM keys whose name or data mentions "\sys32", the path is rewritten
                    ' to "\system32" and passed through CorectStr. If InitFileEX2 then returns
                    ' True, the entry is excluded. The name is tried first, and the data only when
                    ' the name's probe returns False.
                    If LCase(Key).IndexOf(LCase("SYSTEM\")) > 0 Then
                        If LCase(valname).IndexOf(LCase("\sys32")) > 0 Or LCase(Valdata).IndexOf(LCase("\sys32")) > 0 Then
                            If InitFileEX2(CorectStr(Replace(valname, "\sys32", "\system32"))) Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            Else
                                If InitFileEX2(CorectStr(Replace(Valdata, "\sys32", "\system32"))) Then
                                    CheckIgnorePlus = True
                                    Return CheckIgnorePlus
                                End If
                            End If
                        End If
                    End If
                    ' dwErr receives GetRegValue's status for each InstallRoot lookup. A lookup's
                    ' path is probed only when the status is 0.
                    Dim dwErr As Long = 0
                    Dim strProgramDirW As String
                    ' Entries that mention MSOCache are excluded when an Office install can be
                    ' found. The code reads InstallRoot\Path for the 12.0 to 15.0 keys, then
                    ' probes fixed WINWORD.EXE and OSA.EXE paths, and stops at the first probe for
                    ' which InitFileEX2 returns True.
                    If LCase(valname).IndexOf(LCase("MSOCache")) > 0 Or LCase(Valdata).IndexOf(LCase("MSOCache")) > 0 Then
                        strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Office\12.0\Common\InstallRoot", "Path", dwErr)
                        If dwErr = 0 Then
                            If InitFileEX2(strProgramDirW) Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Office\13.0\Common\InstallRoot", "Path", dwErr)
                        If dwErr = 0 Then
                            If InitFileEX2(strProgramDirW) Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Office\14.0\Common\InstallRoot", "Path", dwErr)
                        If dwErr = 0 Then
                            If InitFileEX2(strProgramDirW) Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Office\15.0\Common\InstallRoot", "Path", dwErr)
                        If dwErr = 0 Then
                            If InitFileEX2(strProgramDirW) Then
                                CheckIgnorePlus = True
                                Return CheckIgnorePlus
                            End If
                        End If
                        ' The drive letter is the first character of AllPaths(0). For example, if
                        ' AllPaths(0) starts with "D", the probe is "D:\Program Files\Microsoft
                        ' Office\Office12\WINWORD.EXE". If either file in the pair is found, the
                        ' entry is excluded.
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office12\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office12\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office13\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office13\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office14\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office14\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office15\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\Office15\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If

                        ' The Wow6432Node InstallRoot keys are read only on 64-bit systems, in the
                        ' same 12.0 to 15.0 order as the native keys.
                        If isWin64() Then
                            strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Common\InstallRoot", "Path", dwErr)
                            If dwErr = 0 Then
                                If InitFileEX2(strProgramDirW) Then
                                    CheckIgnorePlus = True
                                    Return CheckIgnorePlus
                                End If
                            End If
                            strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Office\13.0\Common\InstallRoot", "Path", dwErr)
                            If dwErr = 0 Then
                                If InitFileEX2(strProgramDirW) Then
                                    CheckIgnorePlus = True
                                    Return CheckIgnorePlus
                                End If
                            End If
                            strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Common\InstallRoot", "Path", dwErr)
                            If dwErr = 0 Then
                                If InitFileEX2(strProgramDirW) Then
                                    CheckIgnorePlus = True
                                    Return CheckIgnorePlus
                                End If
                            End If
                            strProgramDirW = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Common\InstallRoot", "Path", dwErr)
                            If dwErr = 0 Then
                                If InitFileEX2(strProgramDirW) Then
                                    CheckIgnorePlus = True
                                    Return CheckIgnorePlus
                                End If
                            End If
                        End If


                        ' The "Program Files (x86)" probes run whether or not isWin64 returned
                        ' True. On a system without that folder they simply return whatever
                        ' InitFileEX2 gives for a missing path.
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office12\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office12\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office13\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office13\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office14\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office14\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office15\WINWORD.EXE") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\Office15\OSA.EXE") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                    ' This rule sits outside the MSOCache block, so it applies to any category 21
                    ' entry under a ClickToRun REGISTRY key. The entry is excluded when the
                    ' root\VFS folder is found under either Program Files folder on the
                    ' AllPaths(0) drive.
                    If LCase(Key).IndexOf(LCase("\Microsoft\Office\ClickToRun\REGISTRY\")) > 0 Then
                        If InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files\Microsoft Office\root\VFS") Or InitFileEX2(Mid(AllPaths(0), 1, 1) & ":\Program Files (x86)\Microsoft Office\root\VFS") Then
                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If
                ' Categories 9 and 10 share one rule set. It is the category 11 tail without the
                ' extension rules, plus two fixed GUID TypeLib keys and references to class
                ' registrations in the value name or data.
                Case 9, 10
                    If LCase(Key).IndexOf(LCase("CLSID\{B95059D9-6AAC-11D1-8632-00A0C903A97F}\Typelib")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    If LCase(Key).IndexOf(LCase("Interface\{B95059D8-6AAC-11D1-8632-00A0C903A97F}\Typelib")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' Data that points into CLSID\{, Interface\{ or TypeLib\{ after its first
                    ' character is excluded. Because the shorter patterns are tested too, a
                    ' Wow6432Node reference already matches on the plain form.
                    If LCase(Valdata).IndexOf(LCase("CLSID\{")) > 0 Or
                        LCase(Valdata).IndexOf(LCase("Wow6432Node\CLSID\{")) > 0 Or
                        LCase(Valdata).IndexOf(LCase("Interface\{")) > 0 Or
                        LCase(Valdata).IndexOf(LCase("Wow6432Node\Interface\{")) > 0 Or
                        LCase(Valdata).IndexOf(LCase("TypeLib\{")) > 0 Or
                        LCase(Valdata).IndexOf(LCase("Wow6432Node\TypeLib\{")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    ' The same class-registration patterns are checked against the value name, so
                    ' an entry is excluded whether the reference appears in its name or in its
                    ' data.
                    If LCase(valname).IndexOf(LCase("CLSID\{")) > 0 Or
                        LCase(valname).IndexOf(LCase("Wow6432Node\CLSID\{")) > 0 Or
                        LCase(valname).IndexOf(LCase("Interface\{")) > 0 Or
                        LCase(valname).IndexOf(LCase("Wow6432Node\Interface\{")) > 0 Or
                        LCase(valname).IndexOf(LCase("TypeLib\{")) > 0 Or
                        LCase(valname).IndexOf(LCase("Wow6432Node\TypeLib\{")) > 0 Then
                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If

                    If LCase(Key) = LCase("HKEY_CLASSES_ROOT\CLSID\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\CLSID") Or
                            LCase(Key) = LCase("HKEY_CLASSES_ROOT\Interface\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Interface") Or
                            LCase(Key) = LCase("HKEY_CLASSES_ROOT\TypeLib\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\TypeLib") Or
                            LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\CLSID\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\CLSID") Or
                            LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\Interface\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\Interface") Or
                            LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\TypeLib\") Or LCase(Key) = LCase("HKEY_CLASSES_ROOT\Wow6432Node\TypeLib") Then  'or poate contine si alte chestii!

                        CheckIgnorePlus = True
                        Return CheckIgnorePlus
                    End If
                    ' As in category 11, data with ":\", ".exe" or ".dll" returns False at once,
                    ' and the "%1" rule below is never reached for such data.
                    If LCase(Valdata).IndexOf(LCase(":\")) > 0 Or LCase(Valdata).IndexOf(LCase(".exe")) > 0 Or LCase(Valdata).IndexOf(LCase(".dll")) > 0 Then 'sau poate contine si alte chestii!
                        Exit Function
                    End If
                    ' Data that still contains "%1" after DecodeEnvironmentPath is excluded.
                    ' Unlike the earlier branches, reaching the end of this case without a match
                    ' returns False through the final Return.
                    If LCase(Valdata).IndexOf(LCase("%1")) > 0 Then 'sau poate contine si alte chestii!
                        If LCase(DecodeEnvironmentPath(Valdata)).IndexOf(LCase("%1")) > 0 Then

                            CheckIgnorePlus = True
                            Return CheckIgnorePlus
                        End If
                    End If

            End Select
        End If

        ' This is reached when no rule matched, or after the trailing-backslash check set True,
        ' and it returns whatever the result holds at that point.
        Return CheckIgnorePlus

    End Function

End Class
