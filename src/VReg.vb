' Searches the Windows registry for a text in key names, value names and value data, and reports
' each hit through the SearchFound event. A caller sets the write-only properties, then calls
' DoSearch. Those properties are the hive, the start subkey, the flags, the thread count and, for
' the manual mode, the per-kind switches. DoSearch first runs an optional pass over the start
' key's own values, then picks a walker: EnumRegKeys inline, one of the threaded range walkers,
' the manual walker or the backup walker. Threaded walkers split the start key's subkeys into
' index ranges kept in the StartPos/EndPos fields. Each thread wrapper clears its own thread field
' when done, and that is what DoSearch's wait loops poll. StopSearch sets a shared flag that every
' walker checks before each subkey and value, and DoSearch clears it on return.
Imports Microsoft.Win32
Imports System.Text

Public Class VReg

    ''' <summary>
    ''' Lower-cased UTF-8 bytes of the search string, refreshed each time the SearchString setter
    ''' runs; CheckMatching works on the stored text, not on these bytes.
    ''' </summary>
    Private bytes() As Byte
    ''' <summary>
    ''' Worker of the single-thread mode (1), running vThreads0. DoSearch starts it only while the
    ''' field is Nothing, and vThreads0 sets it back to Nothing when EnumRegKeysT0 returns, which is
    ''' what ends DoSearch's wait loop.
    ''' </summary>
    Private T0 As Threading.Thread = Nothing
    ''' <summary>
    ''' T, T1, T2 and T3 run vThreads1 to vThreads4 in that order, so the field names run one behind
    ''' the range names: T walks the first range, T1 the second, T2 the third and T3 the fourth.
    ''' Each is cleared by its own wrapper when its walk returns.
    ''' </summary>
    Private T As Threading.Thread = Nothing
    Private T1 As Threading.Thread = Nothing
    Private T2 As Threading.Thread = Nothing
    Private T3 As Threading.Thread = Nothing
    ''' <summary>
    ''' Synchronization contexts captured from the calling thread each time DoSearch starts a
    ''' worker; sc0 goes with T0, sc with T, sc1 to sc3 with T1 to T3.
    ''' </summary>
    Private sc0 As Threading.SynchronizationContext
    Private sc As Threading.SynchronizationContext
    Private sc1 As Threading.SynchronizationContext
    Private sc2 As Threading.SynchronizationContext
    Private sc3 As Threading.SynchronizationContext
    ''' <summary>
    ''' Workers of the manual mode (101): TManualOnlyValS runs the values-only pass on the start key
    ''' and TManualS the recursive walk. DoSearch waits for the first to finish before starting the
    ''' second, and each wrapper clears its own field.
    ''' </summary>
    Private TManualS As Threading.Thread = Nothing
    Private scM As Threading.SynchronizationContext
    Private TManualOnlyValS As Threading.Thread = Nothing
    Private scM1 As Threading.SynchronizationContext
    ''' <summary>
    ''' Worker of the backup mode (102), cleared by vThreadsBackup when EnumRegKeysForBackup
    ''' returns.
    ''' </summary>
    Private TBackup As Threading.Thread = Nothing
    Private scB As Threading.SynchronizationContext

    ''' <summary>
    ''' Chooses DoSearch's strategy. 1 uses one worker thread, and 2 to 4 split the start key's
    ''' direct subkeys across that many threads. 101 is the manual mode and 102 the backup mode. Any
    ''' other value, the default 0 included, walks inline on the caller's thread.
    ''' </summary>
    Private mvarSearchThreadCount As Integer = 0
    ''' <summary>
    ''' Inclusive index ranges into the start key's subkey-name array, one pair per worker of the
    ''' 2-, 3- and 4-thread modes, set by DoSearch before the threads start. A range whose end is
    ''' below its start is empty, and its walker's loop body never runs.
    ''' </summary>
    Private StartPosT1 As Long
    Private EndPosT1 As Long
    Private StartPosT2 As Long
    Private EndPosT2 As Long
    Private StartPosT3 As Long
    Private EndPosT3 As Long
    Private StartPosT4 As Long
    Private EndPosT4 As Long
    ''' <summary>
    ''' Subkey count of the start key as returned by GetRegCount; DoSearch derives every
    ''' StartPos/EndPos pair from it, and the last used range ends at this count minus 1.
    ''' </summary>
    Private AllCoutKeys As Long

    ''' <summary>
    ''' Raised from whichever thread is walking, so in the worker modes a handler runs on that
    ''' worker thread, not on the caller's. Key-name hits pass "*" as value name and value and "Key"
    ''' as type. Value hits pass the RegistryValueKind name, such as "String", "DWord" or "Binary",
    ''' and the data as text.
    ''' </summary>
    Public Event SearchFound(ByVal sRootKey As String, ByVal sKey As String, _
                            ByVal sValueName As String, ByVal sValue As Object, _
                            ByVal lFound As FOUND_WHERE, ByVal vType As String)

    ''' <summary>
    ''' Hive codes. Apart from HKEY_ALL they equal the RegistryHive codes, so a value set through
    ''' RootKey can be handed straight to the walkers' RegistryHive parameter and matched back
    ''' against these constants there. HKEY_ALL (0) makes DoSearch do nothing.
    ''' </summary>
    Public Enum ROOT_KEYS
        HKEY_ALL = &H0
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
        HKEY_CURRENT_CONFIG = &H80000005
        HKEY_DYN_DATA = &H80000006
    End Enum

    ''' <summary>
    ''' Flags are tested as (flags And X) = X, so a flag counts as set only when all of its bits are
    ''' present. KEY_NAME (0010) lies inside VALUE_NAME (0011), so asking for value names also
    ''' reports key names. WHOLE_STRING (1011) holds both of those bits, so it turns on key and
    ''' value-name search as well. Example: &amp;H7 passes KEY_NAME, VALUE_NAME and VALUE_VALUE but
    ''' not WHOLE_STRING, which also needs bit &amp;H8.
    ''' </summary>
    Public Enum SEARCH_FLAGS
        KEY_NAME = &H2
        VALUE_NAME = &H3
        VALUE_VALUE = &H4
        WHOLE_STRING = &HB  ' Used in conjunction with other flags
        ' History scan: passes only the VALUE_VALUE test, so each value is reported once, with
        ' its data as text. SearchString "" matches every value.
        AllSubKeysValues = &H4
        ' History scan: passes the VALUE_NAME test (and so KEY_NAME, whose "*" hits the history
        ' list skips) and the VALUE_VALUE test, so a value whose name matches is reported with its
        ' data as text.
        AllKeysValues = &H7
    End Enum


    ''' <summary>
    ''' Where a SearchFound hit came from: 0 for a key name, 1 for a value name, 2 for value data.
    ''' </summary>
    Public Enum FOUND_WHERE
        FOUND_IN_KEY_NAME
        FOUND_IN_VALUE_NAME
        FOUND_IN_VALUE_VALUE
    End Enum

    ''' <summary>
    ''' Default HKEY_ALL (0) is False in DoSearch's If mvarRootKey test, so a search with no root
    ''' set reports nothing.
    ''' </summary>
    Private mvarRootKey As ROOT_KEYS = ROOT_KEYS.HKEY_ALL
    ''' <summary>
    ''' Read by every non-manual walker and by CheckMatching. The manual walkers use it only through
    ''' CheckMatching's WHOLE_STRING test.
    ''' </summary>
    Private mvarSearchFlags As SEARCH_FLAGS
    ''' <summary>
    ''' Matched case-insensitively by CheckMatching against key names, value names or value text;
    ''' the empty string has special rules there.
    ''' </summary>
    Private mvarSearchString As String = ""
    ''' <summary>
    ''' Path below the hive where every walk starts. An empty string starts at the hive root. Each
    ''' child path is built as parent, backslash and child name.
    ''' </summary>
    Private mvarSubKey As String = ""
    ''' <summary>
    ''' When False, each walker tests the start key's direct subkeys and their values but descends
    ''' no further.
    ''' </summary>
    Private mvarRecurse As Boolean
    ''' <summary>
    ''' When True, DoSearch skips every subkey walk and only the values-only pass on the start key
    ''' can run.
    ''' </summary>
    Private mvarSearchWithoutKeys As Boolean
    ''' <summary>
    ''' When True, DoSearch skips the values-only pass that EnumRegOnlyValue makes on the start key.
    ''' </summary>
    Private mvarSearchWithoutValue As Boolean
    ''' <summary>
    ''' Per-kind switches for the manual walkers' data test: a value's data is matched only when the
    ''' switch for its kind is on. The non-manual walkers never read them.
    ''' </summary>
    Private StringJV As Boolean = False
    Private ExpandStringJV As Boolean = False
    Private DwordJV As Boolean = False
    Private QwordJV As Boolean = False
    Private BinaryJV As Boolean = False
    Private MultyStringJV As Boolean = False
    ''' <summary>
    ''' Manual-mode switches for matching key names, value names and value data, set through
    ''' ScanKey, ScanName and ScanVal.
    ''' </summary>
    Private ScKey As Boolean = False
    Private ScName As Boolean = False
    Private ScVal As Boolean = False
    Dim Dv As Integer
    ''' <summary>
    ''' Nonzero asks the walkers to stop. Each walker checks it on entry, before each subkey and
    ''' before each value, and returns at once. StopSearch sets it, and DoSearch clears it after all
    ''' its waits end.
    ''' </summary>
    Private lStopSearch As Integer

    ''' <summary>
    ''' Depth-first walk below sSubKey. For each child key it tests the key name, then every value
    ''' in that key, then descends unless recursion is off or the child path is on the exclusion
    ''' list below. DoSearch's default mode calls it inline, and EnumRegKeysT1 to T4 use it for
    ''' every level below their range, so it reads the same shared flags as they do. Hits carry the
    ''' child's full path from the hive root.
    ''' </summary>
    Public Sub EnumRegKeys(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        ' cEnumValues counts values tested in this call across all of its child keys, for the
        ' DoEvents throttle in the value loop; each recursive call starts its own count at 0.
        Dim sValName As String, cEnumValues As Integer = 0

        sVal = ""

        ' With On Error Resume Next a failing statement is skipped and the next one runs, so one
        ' unreadable value or key does not end the walk. A variable the failed line would have set
        ' keeps its earlier content.
        On Error Resume Next

        ' Checked at entry so that recursive calls made after StopSearch return before opening
        ' anything.
        If lStopSearch Then Exit Sub

        ' The hive is matched against ROOT_KEYS by numeric code. There is no Case Else: for an
        ' unknown code vMain stays Nothing, and the OpenSubKey line fails and is skipped. vCon
        ' then stays Nothing and the method returns without hits.
        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        ' OpenSubKey with one argument opens the key read-only and returns Nothing for a path that
        ' does not exist.
        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        ' Look for keys in the subkey collection


        For Each sKey In vCon.GetSubKeyNames

            If lStopSearch Then Exit Sub
            ' Lets the message loop run once per child key, so a form stays responsive while this
            ' runs on the caller's thread in the default mode.
            System.Windows.Forms.Application.DoEvents()
            ' Reset before each open so that, if OpenSubKey fails and is skipped, vTest is Nothing
            ' rather than the previous child's key, and the Continue For below catches it.
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            ' Full path from the hive root. For example, sSubKey "SOFTWARE" and sKey "Classes"
            ' give "SOFTWARE\Classes"; at the hive root the child name stands alone.
            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKey
            Else
                vNextKey = sKey
            End If

            ' Tested before the child is checked for being open, so a key whose name matches is
            ' reported even when it cannot be opened.
            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey
            For Each sValName In vTest.GetValueNames

                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or _
                    (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    ' Throttle: DoEvents runs on the 221st value tested in this call and on every
                    ' 221st after that, since the counter goes back to 0 once it passes 220.
                    cEnumValues = cEnumValues + 1
                    If cEnumValues > 220 Then
                        System.Windows.Forms.Application.DoEvents()
                        cEnumValues = 0
                    End If

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        ' Only String, DWord and ExpandString data become text here; every other
                        ' kind leaves sVal empty. A DWord is matched as its decimal text, e.g. 255
                        ' as "255".
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            ' GetValue without options returns expandable strings with their
                            ' environment variables already expanded, so the expanded text is what
                            ' gets matched.
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        ' Binary and MultiString values reach the formatting below only when the
                        ' empty text passed CheckMatching, which happens with an empty search
                        ' string. With any other search string this walker never reports their
                        ' data as a hit.
                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event
                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.Binary
                                    ' The declared 256-byte array is replaced by the one GetValue
                                    ' returns, so the 256-byte cap on the text comes from the loop
                                    ' bounds. Each byte becomes two upper-case hex digits and a
                                    ' space, e.g. {1, 171} gives "01 AB ", and the Left call drops
                                    ' the final space.
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                Case RegistryValueKind.MultiString
                                    ' A value that has vanished reads as a one-element array
                                    ' holding an empty string. At most the first 256 strings are
                                    ' joined with "‡|‡", e.g. {"a", "b"} gives "a‡|‡b".
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            ' The kind is read again for the event's type text, e.g. "String" or
                            ' "MultiString".
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    ' Runs after the data test, so sVal here is the text built there when
                    ' VALUE_VALUE is set, and empty otherwise. A value whose name and data both
                    ' match is raised twice, once with each FOUND_WHERE.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            ' Exclusion list: the current child and its values have already been tested, and
            ' Continue For only skips descending into it. The "SYSTEM\" prefix test is
            ' case-sensitive, while the substrings after it are compared lower-cased. For example,
            ' "SYSTEM\ControlSet001\Enum" is not descended, because it contains "\enum". The InStr
            ' results are combined with Or, which is nonzero as soon as any substring is found.
            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                ' 52 is the length of the SideBySide path, so this skips that key and every path
                ' that begins with it.
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                ' These three are exact, case-insensitive matches on the whole path, so only those
                ' keys themselves are kept from being descended.
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Recursion depth follows the registry depth, and each level holds its own open
                ' keys and value counter.
                EnumRegKeys(lKeyRoot, vNextKey)
            End If


        Next

        If vCon Is Nothing Then Exit Sub

    End Sub

    ''' <summary>
    ''' Same walk as EnumRegKeys, run on the single worker thread of mode 1 through vThreads0. It
    ''' recurses into itself rather than into EnumRegKeys, so the whole tree stays on that worker.
    ''' It also runs DoEvents on every value instead of every 221st.
    ''' </summary>
    Public Sub EnumRegKeysT0(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        ' Look for keys in the subkey collection

        For Each sKey In vCon.GetSubKeyNames

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()
            ' Cleared before each open so a skipped failure cannot leave the previous child's key
            ' in vTest.
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKey
            Else
                vNextKey = sKey
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey

            For Each sValName In vTest.GetValueNames
                If lStopSearch Then Exit Sub
                System.Windows.Forms.Application.DoEvents()
                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    ' Text is built only for String, DWord and ExpandString, so QWord, Binary and
                    ' MultiString data can only match an empty search string.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event
                            Select Case vTest.GetValueKind(sValName)
                                ' Formats at most the first 256 bytes as space-separated hex
                                ' pairs, e.g. {16, 255} gives "10 FF".
                                Case RegistryValueKind.Binary
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                ' Joins at most 256 strings with "‡|‡"; a value holding 300
                                ' strings reports indices 0 to 255 only.
                                Case RegistryValueKind.MultiString
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    ' A name hit carries the data text from the test above, or an empty string
                    ' when VALUE_VALUE is not set.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            ' Same exclusion list as EnumRegKeys: an excluded child has been tested and reported
            ' but is not descended.
            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Recurses into this method, not EnumRegKeys, so every level runs with per-value
                ' DoEvents on the mode-1 worker.
                EnumRegKeysT0(lKeyRoot, vNextKey)
            End If

        Next

        If vCon Is Nothing Then Exit Sub


    End Sub

    ''' <summary>
    ''' Walk used by mode 102. It resembles EnumRegKeys but has no exclusion list, so every readable
    ''' subkey is descended while recursion is on. The data test also turns every main kind into
    ''' text before matching. It recurses into itself on the backup thread, and names and data are
    ''' raised exactly as in EnumRegKeys.
    ''' </summary>
    Public Sub EnumRegKeysForBackup(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        ' Look for keys in the subkey collection

        For Each sKey In vCon.GetSubKeyNames

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKey
            Else
                vNextKey = sKey
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey
            For Each sValName In vTest.GetValueNames
                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    ' Unlike the other non-manual walkers, Binary and MultiString data are
                    ' formatted before CheckMatching, so they can be found by content. The search
                    ' text "0a ff" matches binary {10, 255}, whose text is "0A FF", because the
                    ' match ignores case.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            ' DWord and QWord both become decimal text, e.g. a QWord of 4294967296
                            ' is matched as "4294967296".
                            Case RegistryValueKind.DWord, RegistryValueKind.QWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.Binary
                                ' Every byte is formatted, with no 256-byte cap. The declared
                                ' 2049-byte array is replaced by the returned one, and this local
                                ' hides the class field of the same name inside this block.
                                Dim bytes(2048) As Byte
                                Dim L As Long
                                bytes = vTest.GetValue(sValName)
                                For L = 0 To UBound(bytes)
                                    sVal = sVal & Right("00" & Hex(bytes(L)), 2) & " "
                                Next
                                sVal = Left(sVal, Len(sVal) - 1)
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.MultiString
                                ' Every string is joined, with no 256-element cap, so a search
                                ' text spanning two strings matches only if it contains the "‡|‡"
                                ' separator.
                                Dim MultyStr() As String = vTest.GetValue(sValName, {""})
                                Dim Multyi As Integer
                                For Multyi = 0 To MultyStr.Length - 1
                                    If Multyi = 0 Then
                                        sVal = MultyStr(Multyi)
                                    Else
                                        sVal = sVal & "‡|‡" & MultyStr(Multyi)
                                    End If
                                Next
                        End Select

                        ' Kinds not listed above leave sVal empty, so they match only an empty
                        ' search string.
                        If CheckMatching(sVal.ToString) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next
            ' Descent is unconditional while recursing: the SYSTEM, SideBySide, Perflib, SRUM and
            ' servicing exclusions of the other walkers do not apply here.
            If mvarRecurse = True Then EnumRegKeysForBackup(lKeyRoot, vNextKey)
        Next

        If vCon Is Nothing Then Exit Sub
    End Sub

    ''' <summary>
    ''' Walk for mode 101, driven by ScKey, ScName, ScVal and the per-kind switches instead of
    ''' mvarSearchFlags, which here only decides whole-string matching inside CheckMatching. Name
    ''' and data are tested independently, so one value can be raised as a name hit and again as a
    ''' data hit. It recurses into itself with no exclusion list.
    ''' </summary>
    Public Sub EnumRegKeysManualSearch(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)
        ' Enumerates for mannual Search in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

            ' Unlike the non-manual walkers, an unknown hive code falls back to HKEY_CLASSES_ROOT
            ' instead of ending the call.
            Case Else
                vMain = Registry.ClassesRoot
        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        ' Look for keys in the subkey collection

        For Each sKey In vCon.GetSubKeyNames

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKey
            Else
                vNextKey = sKey
            End If

            ' Key names are tested only when ScanKey was set; SEARCH_FLAGS.KEY_NAME plays no part
            ' here.
            If ScKey = True Then
                If CheckMatching(sKey) Then
                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
                End If
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' With neither name nor data matching switched on, the values are not enumerated, but
            ' the descent below still runs.
            If (ScName) Or (ScVal) Then
                ' Now go through all the values for the subkey
                For Each sValName In vTest.GetValueNames

                    If lStopSearch Then Exit Sub

                    ' If searching for value names or values
                    If ScName = True Then
                        ' A name hit reports the value's data for the six kinds listed. A value of
                        ' any other kind raises nothing even when its name matches.
                        If CheckMatching(sValName) Then
                            sVal = ""
                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.String
                                    ' GetValue returns Object, and the assignment converts it to
                                    ' String, so a DWord of 10 becomes "10".
                                    sVal = vTest.GetValue(sValName)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                                Case RegistryValueKind.DWord
                                    sVal = vTest.GetValue(sValName)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                                Case RegistryValueKind.QWord
                                    sVal = vTest.GetValue(sValName)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                                Case RegistryValueKind.Binary
                                    ' Same hex format as the other walkers, capped at 256 bytes: a
                                    ' 300-byte value shows bytes 0 to 255 only.
                                    Dim bytes(255) As Byte
                                    Dim L As Long
                                    bytes = vTest.GetValue(sValName)
                                    If UBound(bytes) > 255 Then
                                        For L = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytes(L)), 2) & " "
                                        Next
                                    Else
                                        For L = 0 To UBound(bytes)
                                            sVal = sVal & Right("00" & Hex(bytes(L)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                                Case RegistryValueKind.ExpandString
                                    sVal = vTest.GetValue(sValName)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                                Case RegistryValueKind.MultiString
                                    ' Strings beyond index 255 are left out of the reported text;
                                    ' up to that point they are joined with "‡|‡".
                                    Dim MultyStr() As String = vTest.GetValue(sValName, {""})
                                    Dim Multyi As Integer
                                    If MultyStr.Length - 1 > 255 Then
                                        For Multyi = 0 To 255
                                            If Multyi = 0 Then
                                                sVal = MultyStr(Multyi)
                                            Else
                                                sVal = sVal & "‡|‡" & MultyStr(Multyi)
                                            End If
                                        Next
                                    Else
                                        For Multyi = 0 To MultyStr.Length - 1
                                            If Multyi = 0 Then
                                                sVal = MultyStr(Multyi)
                                            Else
                                                sVal = sVal & "‡|‡" & MultyStr(Multyi)
                                            End If
                                        Next
                                    End If
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                            End Select
                        End If
                    End If

                    ' The data test runs even when the name test already raised a hit. sVal is
                    ' reset first so the name hit's text cannot carry into it.
                    If ScVal = True Then
                        ' If searching for value values
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                ' Each kind is tested only when its switch is on; with StringS
                                ' False, for example, String data is never matched, even though
                                ' its name may still be.
                                If StringJV Then
                                    sVal = vTest.GetValue(sValName)
                                    If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                End If
                            Case RegistryValueKind.DWord
                                If DwordJV Then
                                    sVal = vTest.GetValue(sValName)
                                    If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                End If
                            Case RegistryValueKind.QWord
                                If QwordJV Then
                                    sVal = vTest.GetValue(sValName)
                                    If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                End If
                            Case RegistryValueKind.Binary
                                ' Binary data is matched as text: it is decoded as UTF-8 first,
                                ' then as UTF-16 if that fails, with every NUL removed each time.
                                ' UTF-16 text of plain ASCII already matches on the first pass.
                                ' For example, {97, 0, 98, 0} decodes to "a", NUL, "b", NUL, and
                                ' dropping the NULs leaves "ab".
                                If BinaryJV Then
                                    Dim bytes(255) As Byte
                                    Dim bln As Boolean
                                    Dim strbin As String
                                    Dim L As Long
                                    bytes = vTest.GetValue(sValName)
                                    strbin = Encoding.UTF8.GetString(bytes)
                                    strbin = Replace(strbin, vbNullChar, "")
                                    bln = CheckMatching(strbin)
                                    If bln = False Then
                                        strbin = Encoding.Unicode.GetString(bytes)
                                        strbin = Replace(strbin, vbNullChar, "")
                                        bln = CheckMatching(strbin)
                                    End If
                                    ' The hit reports the raw bytes in hex, not the decoded text,
                                    ' e.g. "61 00 62 00", capped at 256 bytes.
                                    If bln = True Then
                                        If UBound(bytes) > 255 Then
                                            For L = 0 To 255
                                                sVal = sVal & Right("00" & Hex(bytes(L)), 2) & " "
                                            Next
                                        Else
                                            For L = 0 To UBound(bytes)
                                                sVal = sVal & Right("00" & Hex(bytes(L)), 2) & " "
                                            Next
                                        End If
                                        sVal = Left(sVal, Len(sVal) - 1)
                                        RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                    End If
                                End If
                            Case RegistryValueKind.ExpandString
                                If ExpandStringJV Then
                                    sVal = vTest.GetValue(sValName)
                                    If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                End If
                            Case RegistryValueKind.MultiString
                                If MultyStringJV Then
                                    Dim MultyStr() As String = vTest.GetValue(sValName, {""})
                                    Dim Multyi As Integer
                                    ' Matched on the strings joined with no separator, so {"ab",
                                    ' "cd"} matches "bc" even though neither string holds it. The
                                    ' reported text uses the "‡|‡" separator and at most 256
                                    ' strings.
                                    If CheckMatching(String.Concat(MultyStr)) Then
                                        If MultyStr.Length - 1 > 255 Then
                                            For Multyi = 0 To 255
                                                If Multyi = 0 Then
                                                    sVal = MultyStr(Multyi)
                                                Else
                                                    sVal = sVal & "‡|‡" & MultyStr(Multyi)
                                                End If
                                            Next
                                        Else
                                            For Multyi = 0 To MultyStr.Length - 1
                                                If Multyi = 0 Then
                                                    sVal = MultyStr(Multyi)
                                                Else
                                                    sVal = sVal & "‡|‡" & MultyStr(Multyi)
                                                End If
                                            Next
                                        End If
                                        RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                                    End If
                                End If
                        End Select
                    End If
                Next
            End If

            ' Descends into every child while recursing, with no exclusion list, and stays on the
            ' manual worker thread.
            If mvarRecurse = True Then EnumRegKeysManualSearch(lKeyRoot, vNextKey)
        Next

        If vCon Is Nothing Then Exit Sub

    End Sub
    ''' <summary>
    ''' First-range walker for modes 2 to 4, run on thread T through vThreads1. At the top level it
    ''' visits only the subkeys whose indexes lie from StartPosT1 to EndPosT1 in the name array.
    ''' Below that it hands each child to EnumRegKeys, so the split applies to the start key's
    ''' direct children only.
    ''' </summary>
    Public Sub EnumRegKeysT1(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        Dim lK1 As Long
        ' The name array is fetched again in this thread. The ranges assume it has the same length
        ' and order as the count DoSearch used when it set the positions.
        Dim sKeyNames() As String = vCon.GetSubKeyNames
        If sKeyNames Is Nothing Then Exit Sub

        ' Inclusive range. With EndPosT1 below StartPosT1 nothing runs, as in mode 2 with one
        ' subkey, which gives 0 to -1.
        For lK1 = StartPosT1 To EndPosT1

            sKey = sKeyNames(lK1)
            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()
            ' Cleared before each open so a failed open leaves Nothing, which the Continue For
            ' below catches.
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                ' Same path rule as EnumRegKeys: the indexed name appended to sSubKey with a
                ' backslash, or alone at the hive root.
                vNextKey = sSubKey & "\" & sKeyNames(lK1)
            Else
                vNextKey = sKeyNames(lK1)
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey

            For Each sValName In vTest.GetValueNames
                ' This walker pumps messages on every value within its own range; deeper levels
                ' use the throttle in EnumRegKeys.
                System.Windows.Forms.Application.DoEvents()
                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    ' Same data rule as EnumRegKeys: only String, DWord and ExpandString have text
                    ' to match, and other kinds match only an empty search string.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event

                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.Binary
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                Case RegistryValueKind.MultiString
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    ' The name hit carries the text built by the data test, or an empty string
                    ' when VALUE_VALUE is off.
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            ' Same exclusion list as EnumRegKeys, applied before the child is handed over.
            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Deeper levels are walked by EnumRegKeys, not by this method, because the range
                ' fields describe only the start key's children.
                EnumRegKeys(lKeyRoot, vNextKey)
            End If

        Next

        If vCon Is Nothing Then Exit Sub

    End Sub
    ''' <summary>
    ''' Second-range walker: the same as EnumRegKeysT1 except that it reads StartPosT2 and EndPosT2.
    ''' It runs on thread T1 through vThreads2 and passes deeper levels to EnumRegKeys.
    ''' </summary>
    Public Sub EnumRegKeysT2(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)
        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        Dim lK1 As Long
        Dim sKeyNames() As String = vCon.GetSubKeyNames
        If sKeyNames Is Nothing Then Exit Sub

        ' Mode 3 with 7 subkeys gives 7 \ 3 = 2, so this range runs from 3 to 4; mode 2 with 5
        ' subkeys gives 2 to 4.
        For lK1 = StartPosT2 To EndPosT2

            sKey = sKeyNames(lK1)

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()

            ' Cleared first so a failed open leaves Nothing, which the Continue For below catches,
            ' instead of the previous child's key.
            vTest = Nothing
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKeyNames(lK1)
            Else
                vNextKey = sKeyNames(lK1)
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey

            For Each sValName In vTest.GetValueNames
                System.Windows.Forms.Application.DoEvents()
                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        sVal = ""
                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        ' As in EnumRegKeys, Binary and MultiString text is built only after the
                        ' empty text has matched.
                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event


                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.Binary
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                Case RegistryValueKind.MultiString
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            ' A value whose name and data both match is raised twice, first as a
                            ' data hit, then as a name hit.
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Deeper levels go to the shared EnumRegKeys, which reads the same flags and stop
                ' flag as this thread.
                EnumRegKeys(lKeyRoot, vNextKey)
            End If

        Next


        If vCon Is Nothing Then Exit Sub

    End Sub
    ''' <summary>
    ''' Third-range walker: the same as EnumRegKeysT1 but over StartPosT3 to EndPosT3. It runs on
    ''' thread T2 through vThreads3, which DoSearch starts only in modes 3 and 4.
    ''' </summary>
    Public Sub EnumRegKeysT3(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)
        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        Dim lK1 As Long
        Dim sKeyNames() As String = vCon.GetSubKeyNames
        If sKeyNames Is Nothing Then Exit Sub

        ' Mode 4 with 10 subkeys gives 10 \ 4 = 2, so this range runs from 5 to 6; mode 3 with 7
        ' subkeys gives 5 to 6 as well.
        For lK1 = StartPosT3 To EndPosT3

            sKey = sKeyNames(lK1)

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()

            vTest = Nothing
            ' Cleared first so a failed open cannot leave the previous child's key in vTest.
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKeyNames(lK1)
            Else
                vNextKey = sKeyNames(lK1)
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey

            For Each sValName In vTest.GetValueNames
                System.Windows.Forms.Application.DoEvents()
                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                        sVal = ""


                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        ' Binary and MultiString values are formatted below only after the empty
                        ' text matched, as in EnumRegKeys.
                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event


                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.Binary
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                Case RegistryValueKind.MultiString
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Deeper levels go to EnumRegKeys, with its exclusion list and value throttle.
                EnumRegKeys(lKeyRoot, vNextKey)
            End If

        Next


        If vCon Is Nothing Then Exit Sub

    End Sub
    ''' <summary>
    ''' Fourth-range walker: the same as EnumRegKeysT1 but over StartPosT4 to EndPosT4. It runs on
    ''' thread T3 through vThreads4, in mode 4 only.
    ''' </summary>
    Public Sub EnumRegKeysT4(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)
        ' Enumerates all subkeys and values in LocalMachine and CurrentUser for the
        ' search string
        Dim sKey As String, vNextKey As String, sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey, vTest As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub


        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        Dim lK1 As Long
        Dim sKeyNames() As String = vCon.GetSubKeyNames
        If sKeyNames Is Nothing Then Exit Sub

        ' The last range always ends at the final index, the count minus 1. With 10 subkeys it
        ' covers 7 to 9. With 3 subkeys, where 3 \ 4 = 0, it covers 1 to 2.
        For lK1 = StartPosT4 To EndPosT4

            sKey = sKeyNames(lK1)

            If lStopSearch Then Exit Sub
            System.Windows.Forms.Application.DoEvents()

            vTest = Nothing
            ' Cleared first so a failed open leaves Nothing for the Continue For below.
            vTest = vCon.OpenSubKey(sKey)

            If sSubKey <> "" Then
                vNextKey = sSubKey & "\" & sKeyNames(lK1)
            Else
                vNextKey = sKeyNames(lK1)
            End If

            If (mvarSearchFlags And SEARCH_FLAGS.KEY_NAME) = SEARCH_FLAGS.KEY_NAME Then
                If CheckMatching(sKey) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, "*", "*", FOUND_WHERE.FOUND_IN_KEY_NAME, "Key")
            End If

            ' A subkey that cannot be opened has no values to test here, and none to walk below.
            If vTest Is Nothing Then Continue For
            ' Now go through all the values for the subkey

            For Each sValName In vTest.GetValueNames
                System.Windows.Forms.Application.DoEvents()
                If lStopSearch Then Exit Sub

                ' If searching for value names or values
                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                        sVal = ""

                        Select Case vTest.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.DWord
                                sVal = vTest.GetValue(sValName).ToString
                            Case RegistryValueKind.ExpandString
                                sVal = vTest.GetValue(sValName).ToString
                        End Select

                        If CheckMatching(sVal.ToString) Then
                            ' Get value type for more information in the event


                            Select Case vTest.GetValueKind(sValName)
                                Case RegistryValueKind.Binary
                                    Dim bytAscII(255) As Byte
                                    Dim I As Long
                                    bytAscII = vTest.GetValue(sValName)
                                    If UBound(bytAscII) < 256 Then
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                Case RegistryValueKind.MultiString
                                    Dim MltArr() As String = vTest.GetValue(sValName, {""})
                                    Dim MltEndIndex As Integer
                                    Dim I As Integer
                                    If MltArr.Length < 256 Then
                                        MltEndIndex = MltArr.Length - 1
                                    Else
                                        MltEndIndex = 255
                                    End If
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                            End Select
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If

                    If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                        If CheckMatching(sValName) Then
                            RaiseEvent SearchFound(RootKeyName(lKeyRoot), vNextKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vTest.GetValueKind(sValName).ToString)
                        End If
                    End If
                End If
            Next

            If mvarRecurse = True Then
                If Mid(vNextKey, 1, 7) = "SYSTEM\" Then
                    If InStr(1, LCase(vNextKey), LCase("CurrentControlSet")) Or InStr(1, LCase(vNextKey), LCase("Control\CriticalDeviceDatabase")) Or InStr(1, LCase(vNextKey), LCase("\Enum")) Or InStr(1, LCase(vNextKey), LCase("Control\DeviceClasses")) Or InStr(1, LCase(vNextKey), LCase("\Services\KLIF\Parameters")) Then Continue For
                End If
                If Mid(LCase(vNextKey), 1, 52) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\SideBySide") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Perflib") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\SRUM") Then Continue For
                If LCase(vNextKey) = LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Component Based Servicing") Then Continue For
                ' Deeper levels go to EnumRegKeys, with its exclusion list and value throttle.
                EnumRegKeys(lKeyRoot, vNextKey)
            End If

        Next

        If vCon Is Nothing Then Exit Sub

    End Sub

    ''' <summary>
    ''' Tests only the values held directly in sSubKey, with no subkey walk, using mvarSearchFlags.
    ''' DoSearch runs it on the caller's thread before any subkey walk whenever a value flag is set.
    ''' Hits carry sSubKey itself as the key path.
    ''' </summary>
    Public Sub EnumRegOnlyValue(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all values of the given key for the
        ' search string
        Dim sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

        End Select

        vCon = vMain.OpenSubKey(sSubKey)

        If vCon Is Nothing Then Exit Sub

        ' Now go through all the values for the subkey

        For Each sValName In vCon.GetValueNames
            System.Windows.Forms.Application.DoEvents()
            ' Checked after DoEvents, so a StopSearch issued while messages were pumped takes
            ' effect before the next value is read.
            If lStopSearch Then Exit Sub

            ' If searching for value names or values
            If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then

                ' The data goes with a name hit as with a data hit.
                sVal = ""
                ' Get value type for more information in the event
                Select Case vCon.GetValueKind(sValName)
                    Case RegistryValueKind.String
                        sVal = vCon.GetValue(sValName).ToString
                    ' Unlike the subkey walkers, the text is built for every main kind before any
                    ' test, QWord included, so name hits always carry data.
                    Case RegistryValueKind.DWord, RegistryValueKind.QWord
                        sVal = vCon.GetValue(sValName).ToString
                    Case RegistryValueKind.Binary
                        Dim bytAscII(255) As Byte
                        Dim I As Long
                        bytAscII = vCon.GetValue(sValName)
                        ' Hex of at most the first 256 bytes, e.g. {0, 255} gives "00 FF".
                        If UBound(bytAscII) < 256 Then
                            For I = 0 To UBound(bytAscII)
                                sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                            Next
                        Else
                            For I = 0 To 255
                                sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                            Next
                        End If
                        sVal = Left(sVal, Len(sVal) - 1)
                    Case RegistryValueKind.ExpandString
                        sVal = vCon.GetValue(sValName).ToString
                    Case RegistryValueKind.MultiString
                        Dim MltArr() As String = vCon.GetValue(sValName, {""})
                        Dim MltEndIndex As Integer
                        Dim I As Integer
                        ' No cap here: every string of the value is joined with "‡|‡".
                        MltEndIndex = MltArr.Length - 1

                        For I = 0 To MltEndIndex
                            If I = 0 Then
                                sVal = MltArr(I)
                            Else
                                sVal = sVal & "‡|‡" & MltArr(I)
                            End If
                        Next
                End Select

                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                    ' The match runs on the value's own ToString, while the event carries sVal.
                    ' For String, DWord, QWord and ExpandString the two texts are the same, e.g. a
                    ' DWord of 7 gives "7" for both.
                    If CheckMatching(vCon.GetValue(sValName).ToString) Then
                        RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                    End If
                End If

                If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Then
                    ' A value whose name matches is reported with the same sVal the data test
                    ' used, so a value matching both ways gives two events with the same data.
                    If CheckMatching(sValName) Then
                        RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)
                    End If
                End If
            End If
        Next

        If vCon Is Nothing Then Exit Sub
    End Sub

    ''' <summary>
    ''' Manual-mode counterpart of EnumRegOnlyValue. It tests the start key's own values with
    ''' ScName, ScVal and the per-kind switches, following the same rules as
    ''' EnumRegKeysManualSearch, and reports sSubKey as the key path. DoSearch runs it on its own
    ''' thread before the manual walk, and only when the start subkey is not empty.
    ''' </summary>
    Public Sub EnumRegOnlyValueManual(ByVal lKeyRoot As RegistryHive, ByVal sSubKey As String)

        ' Enumerates all values of the given key for the
        ' search string
        Dim sVal As String = ""
        Dim vMain As RegistryKey
        Dim vCon As RegistryKey
        Dim sValName As String


        On Error Resume Next

        If lStopSearch Then Exit Sub

        Select Case lKeyRoot
            Case ROOT_KEYS.HKEY_CLASSES_ROOT
                vMain = Registry.ClassesRoot

            Case ROOT_KEYS.HKEY_CURRENT_CONFIG
                vMain = Registry.CurrentConfig

            Case ROOT_KEYS.HKEY_CURRENT_USER
                vMain = Registry.CurrentUser

            Case ROOT_KEYS.HKEY_DYN_DATA
                vMain = Registry.DynData

            Case ROOT_KEYS.HKEY_LOCAL_MACHINE
                vMain = Registry.LocalMachine

            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA
                vMain = Registry.PerformanceData

            Case ROOT_KEYS.HKEY_USERS
                vMain = Registry.Users

            Case Else
                ' Unknown hive codes fall back to HKEY_CLASSES_ROOT, as in
                ' EnumRegKeysManualSearch.
                vMain = Registry.ClassesRoot
        End Select

        vCon = vMain.OpenSubKey(sSubKey)


        If vCon Is Nothing Then Exit Sub

        ' Now go through all the values for the subkey

        For Each sValName In vCon.GetValueNames
            System.Windows.Forms.Application.DoEvents()
            If lStopSearch Then Exit Sub

            ' If searching for value names or values
            If (ScName) Or (ScVal) Then

                If ScName = True Then

                    ' Name hits are raised only for the six listed kinds, and the reported data is
                    ' capped at 256 bytes or 256 strings.
                    If CheckMatching(sValName) Then
                        sVal = ""
                        ' Get value type for more information in the event
                        Select Case vCon.GetValueKind(sValName)
                            Case RegistryValueKind.String
                                sVal = vCon.GetValue(sValName)
                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)
                            Case RegistryValueKind.DWord
                                sVal = vCon.GetValue(sValName)
                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)
                            Case RegistryValueKind.QWord
                                sVal = vCon.GetValue(sValName)
                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)
                            Case RegistryValueKind.Binary
                                Dim bytAscII(255) As Byte
                                Dim I As Long
                                bytAscII = vCon.GetValue(sValName)
                                ' E.g. a 4-byte value {0, 1, 2, 3} gives "00 01 02 03"; a 300-byte
                                ' value shows only its first 256 bytes.
                                If UBound(bytAscII) > 255 Then
                                    For I = 0 To 255

                                        sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                    Next
                                Else
                                    For I = 0 To UBound(bytAscII)
                                        sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                    Next
                                End If

                                sVal = Left(sVal, Len(sVal) - 1)
                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)

                            Case RegistryValueKind.ExpandString
                                sVal = vCon.GetValue(sValName)
                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)
                            Case RegistryValueKind.MultiString
                                Dim MltArr() As String = vCon.GetValue(sValName, {""})
                                Dim MltEndIndex As Integer
                                Dim I As Integer
                                If MltArr.Length - 1 > 255 Then
                                    For I = 0 To 255
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                                Else
                                    MltEndIndex = MltArr.Length - 1
                                    For I = 0 To MltEndIndex
                                        If I = 0 Then
                                            sVal = MltArr(I)
                                        Else
                                            sVal = sVal & "‡|‡" & MltArr(I)
                                        End If
                                    Next
                                End If

                                RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_NAME, vCon.GetValueKind(sValName).ToString)

                        End Select
                    End If
                End If
                If ScVal = True Then

                    ' If searching for value values
                    Dim bytAscII(255) As Byte
                    sVal = ""
                    ' Get value type for more information in the event

                    Select Case vCon.GetValueKind(sValName)
                        Case RegistryValueKind.String
                            If StringJV Then
                                sVal = vCon.GetValue(sValName)
                                If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                            End If
                        Case RegistryValueKind.DWord
                            If DwordJV Then
                                sVal = vCon.GetValue(sValName)
                                If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                            End If
                        Case RegistryValueKind.QWord
                            If QwordJV Then
                                sVal = vCon.GetValue(sValName)
                                If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                            End If
                        Case RegistryValueKind.Binary
                            If BinaryJV Then
                                bytAscII = vCon.GetValue(sValName)
                                Dim bln As Boolean
                                Dim strbin As String
                                ' Matched as text, first from UTF-8 and then from UTF-16 if that
                                ' fails, with NULs removed each time; the event still reports the
                                ' hex of at most 256 bytes.
                                strbin = Encoding.UTF8.GetString(bytAscII)
                                strbin = Replace(strbin, vbNullChar, "")
                                bln = CheckMatching(strbin)
                                If bln = False Then
                                    strbin = LCase(Encoding.Unicode.GetString(bytAscII))
                                    strbin = Replace(strbin, vbNullChar, "")
                                    bln = CheckMatching(strbin)
                                End If
                                If bln = True Then
                                    Dim I As Long
                                    If UBound(bytAscII) > 255 Then
                                        For I = 0 To 255
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    Else
                                        For I = 0 To UBound(bytAscII)
                                            sVal = sVal & Right("00" & Hex(bytAscII(I)), 2) & " "
                                        Next
                                    End If
                                    sVal = Left(sVal, Len(sVal) - 1)
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                                End If
                            End If
                        Case RegistryValueKind.ExpandString
                            If ExpandStringJV Then
                                sVal = vCon.GetValue(sValName)
                                If CheckMatching(sVal) Then RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                            End If
                        Case RegistryValueKind.MultiString
                            If MultyStringJV Then
                                Dim MltArr() As String = vCon.GetValue(sValName, {""})
                                Dim MltEndIndex As Integer
                                Dim I As Integer
                                ' Joined without a separator for the match, so the search may span
                                ' two strings. The reported text joins at most 256 strings with
                                ' "‡|‡".
                                If CheckMatching(String.Concat(MltArr)) Then
                                    If MltArr.Length - 1 > 255 Then
                                        For I = 0 To 255
                                            If I = 0 Then
                                                sVal = MltArr(I)
                                            Else
                                                sVal = sVal & "‡|‡" & MltArr(I)
                                            End If
                                        Next
                                    Else
                                        MltEndIndex = MltArr.Length - 1
                                        For I = 0 To MltEndIndex
                                            If I = 0 Then
                                                sVal = MltArr(I)
                                            Else
                                                sVal = sVal & "‡|‡" & MltArr(I)
                                            End If
                                        Next
                                    End If
                                    RaiseEvent SearchFound(RootKeyName(lKeyRoot), sSubKey, sValName, sVal, FOUND_WHERE.FOUND_IN_VALUE_VALUE, vCon.GetValueKind(sValName).ToString)
                                End If
                            End If
                    End Select
                End If
            End If


        Next

        If vCon Is Nothing Then Exit Sub
    End Sub

    ''' <summary>
    ''' Entry point. It runs the values-only pass on the start key, then the subkey walk chosen by
    ''' SearchThreadCount, and blocks until both end. Worker modes wait in loops that call DoEvents,
    ''' so the caller's form keeps handling input, including a StopSearch call. Each loop ends once
    ''' the wrapper methods have set their thread fields back to Nothing.
    ''' </summary>
    Public Sub DoSearch()

        On Error Resume Next

        ' A root of HKEY_ALL (0) is False here and the whole search is skipped; every real hive
        ' code is nonzero.
        If mvarRootKey Then

            ' Are we only searching values?
            If (mvarSearchFlags And SEARCH_FLAGS.VALUE_NAME) = SEARCH_FLAGS.VALUE_NAME Or (mvarSearchFlags And SEARCH_FLAGS.VALUE_VALUE) = SEARCH_FLAGS.VALUE_VALUE Then
                ' This pass depends only on mvarSearchFlags and runs on the caller's thread in
                ' every mode. In mode 101 it therefore also runs when those flags hold a value
                ' bit, beside the manual values pass below.
                If mvarSearchWithoutValue <> True Then
                    EnumRegOnlyValue(mvarRootKey, mvarSubKey)
                End If
            End If

            ' With SearchWithoutKeys set, only the values-only pass above can report anything.
            If mvarSearchWithoutKeys <> True Then
                ' Enumerate the subkeys
                Select Case mvarSearchThreadCount

                    Case 1
                        ' search or registrys

                        sc0 = System.Threading.SynchronizationContext.Current
                        ' Started only while T0 is Nothing; vThreads0 clears it on return, which
                        ' ends the wait below.
                        If IsNothing(T0) Then
                            T0 = New Threading.Thread(AddressOf vThreads0)
                            T0.IsBackground = True
                            T0.Start()
                        End If
                        ' Busy wait on the caller's thread. DoEvents keeps the message loop
                        ' running while the worker raises SearchFound.
                        While IsNothing(T0) = False
                            System.Windows.Forms.Application.DoEvents()
                        End While


                    Case 2
                        ' Mode 2 splits the subkeys in halves. With 5 subkeys, EndPosT1 = 5 \ 2 -
                        ' 1 = 1, so T walks 0 to 1 and T1 walks 2 to 4.
                        AllCoutKeys = GetRegCount(mvarRootKey, mvarSubKey, GetCountType.Regkeys)
                        StartPosT1 = 0
                        EndPosT1 = AllCoutKeys \ 2 - 1
                        StartPosT2 = AllCoutKeys \ 2
                        EndPosT2 = AllCoutKeys - 1

                        sc = System.Threading.SynchronizationContext.Current
                        ' T runs vThreads1, which walks the first range with EnumRegKeysT1.
                        If IsNothing(T) Then
                            T = New Threading.Thread(AddressOf vThreads1)
                            T.IsBackground = True
                            T.Start()
                        End If
                        sc1 = System.Threading.SynchronizationContext.Current

                        ' With a single subkey the first range is empty and the second thread takes it.
                        If AllCoutKeys = 0 Then

                        Else
                            ' T1 runs vThreads2 over the second range. It is not started when
                            ' there are no subkeys, which leaves only T, whose range of 0 to -1 is
                            ' empty.
                            If IsNothing(T1) Then
                                T1 = New Threading.Thread(AddressOf vThreads2)
                                T1.IsBackground = True
                                T1.Start()
                            End If
                        End If
                        ' Waits until every started wrapper has cleared its field; a thread never
                        ' started keeps its field Nothing and does not hold the loop.
                        While IsNothing(T) = False Or IsNothing(T1) = False
                            System.Windows.Forms.Application.DoEvents()
                        End While

                    Case 3
                        ' Mode 3 splits the subkeys in thirds. With 7 subkeys, 7 \ 3 = 2, giving
                        ' ranges 0 to 2, 3 to 4 and 5 to 6, so the first range takes the extra
                        ' key.
                        AllCoutKeys = GetRegCount(mvarRootKey, mvarSubKey, GetCountType.Regkeys)
                        StartPosT1 = 0
                        EndPosT1 = AllCoutKeys \ 3
                        StartPosT2 = (AllCoutKeys \ 3) + 1
                        EndPosT2 = (AllCoutKeys \ 3) * 2
                        StartPosT3 = ((AllCoutKeys \ 3) * 2) + 1
                        EndPosT3 = AllCoutKeys - 1

                        sc = System.Threading.SynchronizationContext.Current
                        If IsNothing(T) Then
                            T = New Threading.Thread(AddressOf vThreads1)
                            T.IsBackground = True
                            T.Start()
                        End If
                        ' With one subkey the second range is 1 to 0, so its thread is not
                        ' started.
                        If AllCoutKeys = 1 Then

                        Else
                            sc1 = System.Threading.SynchronizationContext.Current
                            If IsNothing(T1) Then
                                T1 = New Threading.Thread(AddressOf vThreads2)
                                T1.IsBackground = True
                                T1.Start()
                            End If
                        End If

                        ' With two subkeys the last range holds the second one, so this thread starts from two on.
                        If AllCoutKeys <= 1 Then

                        Else
                            sc2 = System.Threading.SynchronizationContext.Current
                            If IsNothing(T2) Then
                                T2 = New Threading.Thread(AddressOf vThreads3)
                                T2.IsBackground = True
                                T2.Start()
                            End If
                        End If

                        ' Ends once every started wrapper has cleared its own field.
                        While IsNothing(T) = False Or IsNothing(T1) = False Or IsNothing(T2) = False
                            System.Windows.Forms.Application.DoEvents()
                        End While


                    Case 4
                        ' search or registrys 4 thread

                        AllCoutKeys = GetRegCount(mvarRootKey, mvarSubKey, GetCountType.Regkeys)
                        ' Mode 4 splits the subkeys in quarters. With 10 subkeys, 10 \ 4 = 2,
                        ' giving 0 to 2, 3 to 4, 5 to 6 and 7 to 9.
                        StartPosT1 = 0
                        EndPosT1 = AllCoutKeys \ 4
                        StartPosT2 = (AllCoutKeys \ 4) + 1
                        EndPosT2 = (AllCoutKeys \ 4) * 2
                        StartPosT3 = ((AllCoutKeys \ 4) * 2) + 1
                        EndPosT3 = (AllCoutKeys \ 4) * 3
                        StartPosT4 = ((AllCoutKeys \ 4) * 3) + 1
                        EndPosT4 = AllCoutKeys - 1

                        sc = System.Threading.SynchronizationContext.Current
                        If IsNothing(T) Then
                            T = New Threading.Thread(AddressOf vThreads1)
                            T.IsBackground = True
                            T.Start()
                        End If
                        ' With one subkey the second range is 1 to 0 and its thread is skipped.
                        If AllCoutKeys = 1 Then

                        Else
                            sc1 = System.Threading.SynchronizationContext.Current
                            If IsNothing(T1) Then
                                T1 = New Threading.Thread(AddressOf vThreads2)
                                T1.IsBackground = True
                                T1.Start()
                            End If
                        End If

                        ' With up to two subkeys the third range is empty (2 subkeys give 1 to 0),
                        ' so its thread is skipped.
                        If AllCoutKeys <= 2 Then

                        Else
                            sc2 = System.Threading.SynchronizationContext.Current
                            If IsNothing(T2) Then
                                T2 = New Threading.Thread(AddressOf vThreads3)
                                T2.IsBackground = True
                                T2.Start()
                            End If
                        End If
                        ' With two or three subkeys the last range holds the keys after the first, so its thread starts too.
                        If AllCoutKeys <= 1 Then

                        Else
                            sc3 = System.Threading.SynchronizationContext.Current
                            If IsNothing(T3) Then
                                T3 = New Threading.Thread(AddressOf vThreads4)
                                T3.IsBackground = True
                                T3.Start()
                            End If
                        End If
                        ' Ends once each started wrapper has cleared its field.
                        While IsNothing(T) = False Or IsNothing(T1) = False Or IsNothing(T2) = False Or IsNothing(T3) = False
                            System.Windows.Forms.Application.DoEvents()
                        End While

                    Case 101
                        ' manual Search


                        If mvarSubKey <> "" Then
                            scM1 = System.Threading.SynchronizationContext.Current
                            If IsNothing(TManualOnlyValS) Then
                                TManualOnlyValS = New Threading.Thread(AddressOf vThreadsManualVal)
                                TManualOnlyValS.IsBackground = True
                                TManualOnlyValS.Start()
                            End If
                            While IsNothing(TManualOnlyValS) = False
                                System.Windows.Forms.Application.DoEvents()
                            End While
                        End If


                        ' The recursive manual walk runs even with an empty subkey, in which case
                        ' it starts at the hive root.
                        scM = System.Threading.SynchronizationContext.Current
                        If IsNothing(TManualS) Then
                            TManualS = New Threading.Thread(AddressOf vThreadsManual)
                            TManualS.IsBackground = True
                            TManualS.Start()
                        End If
                        While IsNothing(TManualS) = False
                            ' Sleeps 1 ms per turn so the wait does not spin at full speed while
                            ' DoEvents keeps the form responsive.
                            Threading.Thread.Sleep(1)
                            System.Windows.Forms.Application.DoEvents()
                        End While

                    Case 102
                        ' backup search
                        scB = System.Threading.SynchronizationContext.Current
                        If IsNothing(TBackup) Then
                            TBackup = New Threading.Thread(AddressOf vThreadsBackup)
                            TBackup.IsBackground = True
                            TBackup.Start()
                        End If
                        While IsNothing(TBackup) = False
                            Threading.Thread.Sleep(1)
                            System.Windows.Forms.Application.DoEvents()
                        End While

                    Case Else
                        ' Default mode walks inline on the caller's thread, with the DoEvents
                        ' calls inside EnumRegKeys keeping the form responsive.
                        EnumRegKeys(mvarRootKey, mvarSubKey)

                End Select

            End If

        End If
        ' Cleared after all waits, so a StopSearch during this call stops it without carrying over
        ' into the next one.
        lStopSearch = 0

    End Sub

    ''' <summary>
    ''' Start path below the hive, read by the walkers when DoSearch runs.
    ''' </summary>
    Public WriteOnly Property SubKey() As String
        Set(ByVal value As String)
            mvarSubKey = value

        End Set
    End Property

    ''' <summary>
    ''' Besides storing the text, it keeps the text's lower-cased UTF-8 bytes in the bytes field;
    ''' matching itself uses the stored text.
    ''' </summary>
    Public WriteOnly Property SearchString() As String
        Set(ByVal value As String)
            mvarSearchString = value
            bytes = Encoding.UTF8.GetBytes(LCase(mvarSearchString))
        End Set
    End Property

    ''' <summary>
    ''' See mvarSearchThreadCount for what each value selects in DoSearch.
    ''' </summary>
    Public WriteOnly Property SearchThreadCount() As Integer

        Set(ByVal value As Integer)
            mvarSearchThreadCount = value
        End Set

    End Property

    Public WriteOnly Property RecurseSearch() As Boolean
        Set(ByVal value As Boolean)
            mvarRecurse = value
        End Set
    End Property

    Public WriteOnly Property SearchWithoutKeys() As Boolean
        Set(ByVal value As Boolean)
            mvarSearchWithoutKeys = value
        End Set
    End Property

    Public WriteOnly Property SearchWithoutValue() As Boolean
        Set(ByVal value As Boolean)
            mvarSearchWithoutValue = value
        End Set
    End Property

    ''' <summary>
    ''' Takes any value CInt accepts, such as SEARCH_FLAGS.VALUE_VALUE Or SEARCH_FLAGS.WHOLE_STRING,
    ''' and stores it as the flag set read by the non-manual walkers.
    ''' </summary>
    Public WriteOnly Property SearchFlags() As Object
        Set(ByVal value As Object)
            mvarSearchFlags = CInt(value)
        End Set
    End Property


    ''' <summary>
    ''' Per-kind switches read only by the manual walkers' data test.
    ''' </summary>
    Public WriteOnly Property MultyStringS() As Boolean
        Set(ByVal value As Boolean)
            MultyStringJV = value
        End Set
    End Property

    Public WriteOnly Property BinaryS() As Boolean
        Set(ByVal value As Boolean)
            BinaryJV = value
        End Set
    End Property

    ''' <summary>
    ''' ScanKey, ScanName and ScanVal drive the manual walkers only.
    ''' </summary>
    Public WriteOnly Property ScanKey() As Boolean
        Set(ByVal value As Boolean)
            ScKey = value
        End Set
    End Property

    Public WriteOnly Property ScanName() As Boolean
        Set(ByVal value As Boolean)
            ScName = value
        End Set
    End Property

    Public WriteOnly Property ScanVal() As Boolean
        Set(ByVal value As Boolean)
            ScVal = value
        End Set
    End Property

    Public WriteOnly Property QwordS() As Boolean
        Set(ByVal value As Boolean)
            QwordJV = value
        End Set
    End Property

    Public WriteOnly Property DwordS() As Boolean
        Set(ByVal value As Boolean)
            DwordJV = value
        End Set
    End Property

    Public WriteOnly Property ExpandStringS() As Boolean
        Set(ByVal value As Boolean)
            ExpandStringJV = value
        End Set
    End Property

    Public WriteOnly Property StringS() As Boolean
        Set(ByVal value As Boolean)
            StringJV = value
        End Set
    End Property

    ''' <summary>
    ''' Takes a ROOT_KEYS value or its integer code; HKEY_ALL (0) leaves DoSearch doing nothing.
    ''' </summary>
    Public WriteOnly Property RootKey() As Object
        Set(ByVal value As Object)
            mvarRootKey = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Only sets the flag. Walkers return at their next check, and DoSearch clears the flag after
    ''' its waits end.
    ''' </summary>
    Public Sub StopSearch()
        lStopSearch = 1
    End Sub

    ''' <summary>
    ''' Case-insensitive test of sCheck against the search string. When the WHOLE_STRING bits are
    ''' present it compares whole strings after upper-casing. Otherwise InStr with text comparison
    ''' gives the 1-based position or 0, and any nonzero position becomes True; "Software" searched
    ''' for "soft" gives 1.
    ''' </summary>
    Private Function CheckMatching(ByVal sCheck As String) As Boolean
        If (mvarSearchFlags And SEARCH_FLAGS.WHOLE_STRING) = SEARCH_FLAGS.WHOLE_STRING Then
            CheckMatching = (UCase(sCheck) = UCase(mvarSearchString))
        Else
            CheckMatching = InStr(sCheck, mvarSearchString, vbTextCompare)
            ' With an empty search string, an empty candidate is forced to True here whatever
            ' InStr returned. Empty data, such as the text left unset for an unlisted kind,
            ' therefore counts as a hit.
            If mvarSearchString = "" Then
                If sCheck = mvarSearchString Then CheckMatching = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps a hive code back to its HKEY_ name for the event. A RegistryHive argument widens to
    ''' Long with its negative value, which still equals the matching constant. Unknown codes give
    ''' "error".
    ''' </summary>
    Private Function RootKeyName(ByVal lKey As Long) As String
        Select Case lKey
            Case ROOT_KEYS.HKEY_CLASSES_ROOT : RootKeyName = "HKEY_CLASSES_ROOT"
            Case ROOT_KEYS.HKEY_CURRENT_USER : RootKeyName = "HKEY_CURRENT_USER"
            Case ROOT_KEYS.HKEY_LOCAL_MACHINE : RootKeyName = "HKEY_LOCAL_MACHINE"
            Case ROOT_KEYS.HKEY_USERS : RootKeyName = "HKEY_USERS"
            Case ROOT_KEYS.HKEY_PERFORMANCE_DATA : RootKeyName = "HKEY_PERFORMANCE_DATA"
            Case ROOT_KEYS.HKEY_CURRENT_CONFIG : RootKeyName = "HKEY_CURRENT_CONFIG"
            Case ROOT_KEYS.HKEY_DYN_DATA : RootKeyName = "HKEY_DYN_DATA"
            Case Else : RootKeyName = "error"
        End Select
    End Function

    ''' <summary>
    ''' Cuts the text at its first NUL, so "abc", NUL, "def" gives "abc"; text without a NUL is
    ''' returned unchanged.
    ''' </summary>
    Private Function TrimNull(ByVal startstr As String) As String
        Dim pos As Integer
        Dim outstr As String

        pos = InStr(startstr, vbNullChar)

        If pos Then
            outstr = Left$(startstr, pos - 1)
            TrimNull = outstr
        Else
            TrimNull = startstr
        End If

    End Function

    ''' <summary>
    ''' Each wrapper runs one walker with the current root and subkey, then sets its own thread
    ''' field to Nothing. That is the only signal DoSearch's wait loops watch, so a wrapper that
    ''' returned without clearing its field would leave DoSearch waiting forever.
    ''' </summary>
    Private Sub vThreadsManualVal()
        EnumRegOnlyValueManual(mvarRootKey, mvarSubKey)
        TManualOnlyValS = Nothing
    End Sub
    ''' <summary>
    ''' Manual-mode wrapper for the recursive walk; clearing TManualS ends DoSearch's last wait in
    ''' mode 101.
    ''' </summary>
    Private Sub vThreadsManual()
        EnumRegKeysManualSearch(mvarRootKey, mvarSubKey)
        TManualS = Nothing
    End Sub

    ''' <summary>
    ''' Backup-mode wrapper; clearing TBackup ends DoSearch's wait in mode 102.
    ''' </summary>
    Private Sub vThreadsBackup()
        EnumRegKeysForBackup(mvarRootKey, mvarSubKey)
        TBackup = Nothing
    End Sub

    ''' <summary>
    ''' Mode-1 wrapper; clearing T0 ends DoSearch's wait in mode 1.
    ''' </summary>
    Private Sub vThreads0()
        EnumRegKeysT0(mvarRootKey, mvarSubKey)
        T0 = Nothing
    End Sub

    ''' <summary>
    ''' Wrapper names run one ahead of the fields they clear: vThreads1 clears T, vThreads2 clears
    ''' T1, vThreads3 clears T2 and vThreads4 clears T3.
    ''' </summary>
    Private Sub vThreads1()
        EnumRegKeysT1(mvarRootKey, mvarSubKey)
        T = Nothing
    End Sub

    Private Sub vThreads2()
        EnumRegKeysT2(mvarRootKey, mvarSubKey)
        T1 = Nothing
    End Sub

    Private Sub vThreads3()
        EnumRegKeysT3(mvarRootKey, mvarSubKey)
        T2 = Nothing
    End Sub

    Private Sub vThreads4()
        EnumRegKeysT4(mvarRootKey, mvarSubKey)
        T3 = Nothing
    End Sub
    ''' <summary>
    ''' Decodes the bytes as UTF-8 and drops every NUL, not only trailing ones, so {72, 0, 105}
    ''' gives "Hi".
    ''' </summary>
    Public Function ByteArrayToString(ByVal bytArray() As Byte) As String
        Dim strbin As String
        strbin = Encoding.UTF8.GetString(bytArray)
        strbin = Replace(strbin, vbNullChar, "")
        Return strbin
    End Function

End Class
