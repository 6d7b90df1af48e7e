' Runs a two-level registry deep scan. The outer scanner VMRegDeepScan reports keys, and for each
' one this form picks a hive based on CurrentSubScan, skips some excluded key names, and starts
' the inner scanner VMRegDeepScan1 recursively on that key. Each value the inner scanner reports
' goes to CheckDeepScan unless its type string matches MulStr. Both handlers rely on shared form
' state: CurrentSubScan sets the hive and exclusions, SleepRefresh throttles label updates, and
' LabelsName and ProgBarName route AddText and AddValue to Label1 and ProgressBar2.
Imports System.Security.Principal
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Handles each key found by the outer scan and turns it into a recursive inner search under
    ''' the same key name. VMRegDeepScan1 is a single shared instance, so each case sets every
    ''' search property again before DoSearch. A new case must do the same, or it would inherit the
    ''' root key or options of the previous one.
    ''' </summary>
    Private Sub VMRegDeepScan_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegDeepScan.SearchFound
        ' With this in effect, an error on any line is skipped and the next statement still runs.
        ' For example, a failed property assignment does not stop DoSearch or the progress update
        ' below.
        On Error Resume Next
        ' SleepRefresh alternates between 0 and 1 (see the reset below), so the key name is shown
        ' on only every second found key.
        If SleepRefresh = 1 Then
            ' AddText writes to whatever label LabelsName holds, so the target is set just before
            ' the call.
            LabelsName = Label1
            AddText(sKey)
        End If
        ' CurrentSubScan picks both the hive and the exclusion list. Cases 1, 3, 5, 9 and 11
        ' search HKEY_CURRENT_USER, cases 2, 4, 6, 7, 10 and 12 search HKEY_LOCAL_MACHINE, and
        ' case 8 searches HKEY_USERS. Any other value starts no inner search but still advances
        ' the progress bar.
        Select Case CurrentSubScan
            Case 1
                ' Both sides are lowercased, so the match ignores case but must cover the whole
                ' name. "software" is skipped, but "SOFTWARE\Foo" is not.
                If LCase(sKey) = LCase("SOFTWARE") Or LCase(sKey) = LCase("HARDWARE") Or LCase(sKey) = LCase("SYSTEM") Or LCase(sKey) = LCase("COMPONENTS") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 2
                If LCase(sKey) = LCase("SOFTWARE") Or LCase(sKey) = LCase("HARDWARE") Or LCase(sKey) = LCase("SYSTEM") Or LCase(sKey) = LCase("COMPONENTS") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 3
                ' Cases 3 and 4 skip four large branches under SOFTWARE. The Wow6432Node cases 9
                ' and 10 below skip their counterparts under SOFTWARE\Wow6432Node.
                If LCase(sKey) = LCase("SOFTWARE\Classes") Or LCase(sKey) = LCase("SOFTWARE\Microsoft") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node") Or LCase(sKey) = LCase("SOFTWARE\ODBC") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 9
                If LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Classes") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\ODBC") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 4
                If LCase(sKey) = LCase("SOFTWARE\Classes") Or LCase(sKey) = LCase("SOFTWARE\Microsoft") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node") Or LCase(sKey) = LCase("SOFTWARE\ODBC") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 10
                If LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Classes") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\ODBC") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 5
                ' Cases 5 and 6 skip SideBySide, Component Based Servicing and the whole
                ' Wow6432Node key. Cases 11 and 12 handle the Wow6432Node copies of the first two
                ' separately.
                If LCase(sKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Or LCase(sKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 11
                If LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\SideBySide") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 6
                If LCase(sKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Or LCase(sKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 12
                If LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\SideBySide") Or LCase(sKey) = LCase("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            ' Case 7 has no exclusions, so every key the outer scan reports is searched
            ' recursively under HKEY_LOCAL_MACHINE.
            Case 7
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()
            Case 8
                ' InStr matches a substring, so any key whose name contains the current user's SID
                ' is skipped, not only the exact SID key.
                If InStr(LCase(sKey), LCase(CurUserSid)) <> 0 Then Exit Select
                ' The .DEFAULT profile is also left out of the HKEY_USERS pass.
                If LCase(sKey) = LCase(".DEFAULT") Then Exit Select
                VMRegDeepScan1.RootKey = VReg.ROOT_KEYS.HKEY_USERS
                VMRegDeepScan1.SearchFlags = CType(6, VReg.SEARCH_FLAGS)
                VMRegDeepScan1.SubKey = sKey
                VMRegDeepScan1.SearchString = ""
                VMRegDeepScan1.RecurseSearch = True
                VMRegDeepScan1.SearchWithoutKeys = False
                VMRegDeepScan1.SearchWithoutValue = False
                VMRegDeepScan1.DoSearch()

        End Select
        SleepRefresh = SleepRefresh + 1
        ' Any value of 2 or more resets the counter. Starting from 0 it runs 0, 1, 0, 1, and a
        ' stray 5 becomes 6 and then 0.
        If SleepRefresh < 2 Then Else SleepRefresh = 0
        ' The progress bar advances once per outer key, including keys skipped by an exclusion.
        ProgBarName = ProgressBar2
        AddValue(1)
    End Sub
    ''' <summary>
    ''' Receives each match from the inner recursive search and passes it to CheckDeepScan, except
    ''' values whose type equals MulStr when compared case-insensitively.
    ''' </summary>
    Private Sub VMRegDeepScan1_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegDeepScan1.SearchFound
        On Error Resume Next
        If LCase(vType) = LCase(MulStr) Then
            Exit Sub
        End If
        ' The root, key, value name, value and type are forwarded unchanged. The lFound argument
        ' is not passed on.
        CheckDeepScan(sRootKey, sKey, sValueName, sValue, vType)
    End Sub
End Class
