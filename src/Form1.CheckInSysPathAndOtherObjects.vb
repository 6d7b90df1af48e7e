' Decides whether the target of a registry entry still exists. For a file name, it searches each
' folder in the form-level AllPaths array and then the HKLM App Paths key. For a registry key, it
' checks whether the key holds at least one subkey or value that counts. InitOthersRegObect1
' starts a VReg search, and the VMRegCount_SearchFound handler tallies each hit into the form
' fields coount and coount1. Those fields are read as soon as DoSearch returns. InitOthersRegObect
' does the same check directly through Microsoft.Win32 with local counters. Every method uses On
' Error Resume Next, so a failing call does not raise to the caller; execution carries on at the
' next statement.
Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.SHA256
Imports System.Security.Cryptography.RijndaelManaged
Imports System.Security.Cryptography.Rijndael
Imports System.Security.Cryptography.CryptoStream
Imports System.Security.Cryptography.CryptoStreamMode
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Check In Syst Path"
    ''' <summary>
    ''' Returns True at the first AllPaths folder where the joined path passes the check. For
    ''' example, "notepad" with folder "C:\Windows" tests "C:\Windows\notepad" through
    ''' CheckWithExtension, while "notepad.exe" tests that exact path through InitFileEX2.
    ''' </summary>
    Public Function CheckInSysPath2(str As String) As Boolean
        On Error Resume Next
        Dim ts As Integer
        Dim tmp1 As String = ""
        Dim tbts As String
        Dim la2s As Integer = 0
        Dim RES As Boolean = False
        ' InStr returns 0 when there is no dot. A dot anywhere in the name, not only before an
        ' extension, selects the as-given branch.
        If InStr(str, ".") <> 0 Then
            For ts = 0 To UBound(AllPaths) Step 1
                If InitFileEX2(CorectStr(AllPaths(ts) & "\" & str)) Then
                    RES = True
                    Return RES
                Else
                End If
            Next ts
        Else
            For ts = 0 To UBound(AllPaths) Step 1
                If CheckWithExtension(AllPaths(ts) & "\" & str) Then
                    RES = True
                    Return RES
                End If
            Next ts
        End If
        ' Fallback when no folder matched: the default value of the App Paths subkey named after
        ' str. Only a la2s of 0 after GetRegValue leads on to the file check.
        If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & str) Then
            tmp1 = ""
            tbts = GetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & str, "", la2s)
            If la2s = 0 Then
                ' RES is still False here, because every earlier match has already returned.
                If Trim(tbts) = "" Then
                    Return RES
                End If
                ' VB's Or evaluates both sides, so the plain value and the value with ".exe"
                ' appended are both checked. A match on either gives True.
                If InitFileEX2(CorectStr(Trim(tbts))) Or InitFileEX2(CorectStr(Trim(tbts & ".exe"))) Then
                    RES = True
                End If
            End If
        End If
        Return RES
    End Function


    ''' <summary>
    ''' Called by VReg for each search hit. coount counts keys whose name is not "*". coount1 counts
    ''' values other than "*" and ThreadingModel, compared case-insensitively. InitOthersRegObect1
    ''' only tests for more than zero, so stopping at two saves scanning the rest.
    ''' </summary>
    Private Sub VMRegCount_SearchFound(ByVal sRootKey As String,
                                       ByVal sKey As String,
                                       ByVal sValueName As String,
                                       ByVal sValue As Object,
                                       ByVal lFound As VReg.FOUND_WHERE,
                                       ByVal vType As String) Handles VMRegCount.SearchFound
        On Error Resume Next
        If sKey = "*" Then
        Else
            coount = coount + 1
        End If
        If sValueName = "*" Or LCase(sValueName) = LCase("ThreadingModel") Then
        Else
            coount1 = coount1 + 1
        End If
        If coount >= 2 Or coount1 >= 2 Then
            VMRegCount.StopSearch()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resets the shared counters before searching, because the handler only ever adds to them.
    ''' Assigning a fresh VReg to VMRegCount lets its Handles clause bind to the new instance.
    ''' typeds 0 searches key names, 1 searches value names and 2 searches both. Any other typeds
    ''' leaves the search flags at VReg's own settings.
    ''' </summary>
    Public Function InitOthersRegObect1(rootkeys As String, skey As String, Optional Recurese As Boolean = False, Optional typeds As Long = 0) As Boolean
        On Error Resume Next
        coount = 0
        coount1 = 0
        VMRegCount = Nothing
        VMRegCount = New VReg
        ' Both branches select HKEY_CLASSES_ROOT, so this search ignores rootkeys.
        Select Case rootkeys
            Case "HKEY_CLASSES_ROOT"
                VMRegCount.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            Case Else
                VMRegCount.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        End Select
        Select Case typeds
            Case 0
                VMRegCount.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                VMRegCount.SearchWithoutKeys = False
                VMRegCount.SearchWithoutValue = True
            Case 1
                VMRegCount.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                VMRegCount.SearchWithoutKeys = True
                VMRegCount.SearchWithoutValue = False
            Case 2
                VMRegCount.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                VMRegCount.SearchWithoutKeys = False
                VMRegCount.SearchWithoutValue = False
        End Select
        VMRegCount.SubKey = skey
        VMRegCount.SearchString = ""
        If Recurese = True Then
            VMRegCount.RecurseSearch = True
        Else
            VMRegCount.RecurseSearch = False
        End If
        VMRegCount.DoSearch()
        If coount > 0 Or coount1 > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The local coount and coount1 shadow the form fields, so this check leaves the VReg handler's
    ''' state alone. The modes are 0 for subkeys, 1 for values, 2 for subkeys then values, and 3 for
    ''' subkeys then every value name. Any other typeds skips the Select and returns False.
    ''' </summary>
    Public Function InitOthersRegObect(rootkeys As String, skey As String, Optional Recurese As Boolean = False, Optional typeds As Long = 0) As Boolean
        On Error Resume Next
        Dim regfind1 As Microsoft.Win32.RegistryKey
        Dim BasicKey As Microsoft.Win32.RegistryKey
        Dim Sbkey1 As Microsoft.Win32.RegistryHive
        Dim coount As Integer = 0
        Dim coount1 As Integer = 0
        Select Case rootkeys
            Case "HKEY_CLASSES_ROOT"
                BasicKey = Registry.ClassesRoot
                Sbkey1 = Microsoft.Win32.RegistryHive.ClassesRoot
            Case "HKEY_LOCAL_MACHINE"
                BasicKey = Registry.LocalMachine
                Sbkey1 = Microsoft.Win32.RegistryHive.LocalMachine
            Case "HKEY_CURRENT_USER"
                BasicKey = Registry.CurrentUser
                Sbkey1 = Microsoft.Win32.RegistryHive.CurrentUser
            Case "HKEY_USERS"
                BasicKey = Registry.Users
                Sbkey1 = Microsoft.Win32.RegistryHive.Users
            Case Else
                BasicKey = Registry.ClassesRoot
                Sbkey1 = Microsoft.Win32.RegistryHive.ClassesRoot
        End Select
        ' OpenSubKey opens the key read-only and gives Nothing when it does not exist. A missing
        ' key therefore returns True, the same result as a populated key.
        regfind1 = BasicKey.OpenSubKey(skey)
        If regfind1 Is Nothing Then
            Return True
        End If


        Select Case typeds
            Case 0
                ' DoEvents keeps the form responsive during the scan. The loop stops at two,
                ' because only a nonzero count matters.
                For Each bName As String In regfind1.GetSubKeyNames
                    Application.DoEvents()
                    If bName = "" Then
                    Else
                        coount = coount + 1
                    End If
                    If coount >= 2 Then
                        Exit For
                    End If
                Next
                ' When enumeration finds no subkeys, GetRegCount is asked as a second source. Any
                ' positive count sets coount to 1.
                If coount = 0 Then
                    If GetRegCount(Sbkey1, skey, GetCountType.Regkeys) > 0 Then
                        coount = 1
                    End If
                End If
            Case 1
                For Each bName As String In regfind1.GetValueNames
                    Application.DoEvents()
                    ' The unnamed default value and ThreadingModel do not count. A key whose only
                    ' value is ThreadingModel gives False in this mode.
                    If bName = "" Or LCase(bName) = LCase("ThreadingModel") Then
                    Else
                        coount1 = coount1 + 1
                    End If
                    If coount1 >= 2 Then
                        Exit For
                    End If
                Next
            Case 2
                For Each bName As String In regfind1.GetSubKeyNames
                    Application.DoEvents()
                    If bName = "" Then
                    Else
                        coount = coount + 1
                    End If
                    If coount >= 2 Then
                        Exit For
                    End If
                Next
                If coount = 0 Then
                    If GetRegCount(Sbkey1, skey, GetCountType.Regkeys) > 0 Then
                        coount = 1
                    End If
                Else
                    ' Finding subkeys also marks values as found, so the value scan below is
                    ' skipped.
                    coount1 = 1
                End If
                If coount = 0 Then
                    For Each bName As String In regfind1.GetValueNames
                        Application.DoEvents()
                        If bName = "" Or LCase(bName) = LCase("ThreadingModel") Then
                        Else
                            coount1 = coount1 + 1
                        End If
                        If coount1 >= 2 Then
                            Exit For
                        End If
                    Next
                End If
            Case 3
                For Each bName As String In regfind1.GetSubKeyNames
                    Application.DoEvents()
                    If bName = "" Then
                    Else
                        coount = coount + 1
                    End If
                    If coount >= 2 Then
                        Exit For
                    End If
                Next
                If coount = 0 Then
                    If GetRegCount(Sbkey1, skey, GetCountType.Regkeys) > 0 Then
                        coount = 1
                    End If
                Else
                    coount1 = 1
                End If
                If coount = 0 Then
                    For Each bName As String In regfind1.GetValueNames
                        Application.DoEvents()
                        ' Unlike modes 1 and 2, every value name counts here, including the
                        ' default value and ThreadingModel. A key holding only a default value
                        ' gives coount1 = 1 and returns True, whereas mode 1 returns False for it.
                        coount1 = coount1 + 1
                        If coount1 >= 2 Then
                            Exit For
                        End If
                    Next
                    ' A key with no enumerable values still counts if GetRegCount reports any
                    ' values.
                    If coount1 = 0 Then
                        If GetRegCount(Sbkey1, skey, GetCountType.RegValues) > 0 Then
                            coount1 = 1
                        End If
                    End If
                End If
        End Select
        ' Either counter being nonzero means the key has content, whichever mode found it.
        If coount > 0 Or coount1 > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


#End Region

End Class
