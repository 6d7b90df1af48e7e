' Runs the registry search passes behind the deep, font, media, help and startup scans of the main
' form. Every method follows the same steps: reset a refresh counter, replace its VReg searcher
' with a new one, zero ProgressBar2 and size it from GetRegCount totals, then set CurrentScan and
' a sub-scan code. After that it reconfigures the same VReg object and calls DoSearch once for
' each registry location. RegErrorScannStatus is checked after the count and between passes, and a
' value of 0 ends the method before any later pass runs. Passes on Wow6432Node keys run only when
' isWin64 returns True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Security.AccessControl
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region "VRegThreadSearch class"
#End Region
#Region "VRegDeepScan"
    ''' <summary>
    ''' Runs up to twelve non-recursive key-name passes on one searcher, in this order: HKCU root,
    ''' HKLM root, HKCU SOFTWARE and its Wow6432Node, HKLM SOFTWARE and its Wow6432Node, HKCU
    ''' SOFTWARE\Microsoft and its Wow6432Node, HKLM SOFTWARE\Microsoft and its Wow6432Node (only
    ''' when NumAutoScaned is 3), HKLM SYSTEM, and finally the HKEY_USERS root. CurrentSubScan is
    ''' set before each pass, so it names the pass in progress rather than following the order in
    ''' which passes run.
    ''' </summary>
    Public Sub DeepScan()
        ' Any runtime error, whether from counting, setting properties or DoSearch, is skipped and
        ' execution carries on with the next statement. A failed pass therefore does not stop the
        ' passes that follow it.
        On Error Resume Next
        SleepRefresh1 = 0
        ' The searcher objects are replaced on every call, so settings and state from an earlier
        ' scan do not carry over into this one.
        VMRegDeepScan = Nothing
        VMRegDeepScan = New VReg
        VMRegDeepScan1 = Nothing
        VMRegDeepScan1 = New VReg
        ProgressBar2.Value = 0
        ' The progress maximum is the sum of eleven subkey counts, one for each key this method
        ' searches other than the HKEY_USERS root. For example, counts of 12 and 8 for the HKCU
        ' and HKLM roots, with 0 for every other key, give a maximum of 20.
        ProgressBar2.Maximum = (GetRegCount(RegistryHive.CurrentUser, "", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Microsoft", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SYSTEM", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Wow6432Node", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Wow6432Node\Microsoft", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft", GetCountType.Regkeys))
        ' A status of 0 is checked right after counting, so when it is already 0 no searcher is
        ' configured and no pass runs.
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' CurrentScan holds the code for the whole scan (200 here), and CurrentSubScan identifies
        ' the key being searched within it.
        CurrentScan = 200
        CurrentSubScan = 1
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        ' An empty SubKey makes the pass start at the root of the hive.
        VMRegDeepScan.SubKey = "" 'All
        VMRegDeepScan.SearchString = ""
        ' With recursion off, each pass looks only one level below its SubKey. This is why the
        ' deep scan goes through separate passes for SOFTWARE, SOFTWARE\Microsoft and SYSTEM
        ' instead of a single recursive pass.
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        ' CountCore sets the searcher's thread count, and every pass in this file uses that same
        ' value.
        VMRegDeepScan.SearchThreadCount = CountCore
        ' All the search properties above must be set before this call. The same object is reused
        ' for the next pass, so each pass sets every property again rather than relying on values
        ' left from before.
        VMRegDeepScan.DoSearch()
        ' The status is checked again after each pass, so a 0 value ends the scan before the next
        ' key is searched.
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentSubScan = 2
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "" 'All
        VMRegDeepScan.SearchString = "" 'All
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentSubScan = 3
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "SOFTWARE"
        VMRegDeepScan.SearchString = ""
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If isWin64() = True Then
            ' Passes on Wow6432Node keys use sub-scan codes 9 to 12, which sit between the
            ' native-key codes, so the codes do not rise in the order the passes run.
            CurrentSubScan = 9
            VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegDeepScan.SubKey = "SOFTWARE\Wow6432Node"
            VMRegDeepScan.SearchString = ""
            VMRegDeepScan.RecurseSearch = False
            'Search what it takes to delete items
            VMRegDeepScan.SearchWithoutKeys = False
            VMRegDeepScan.SearchWithoutValue = True
            VMRegDeepScan.SearchThreadCount = CountCore
            VMRegDeepScan.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentSubScan = 4
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "SOFTWARE"
        VMRegDeepScan.SearchString = "" 'All
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If isWin64() = True Then
            CurrentSubScan = 10
            VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegDeepScan.SubKey = "SOFTWARE\Wow6432Node"
            VMRegDeepScan.SearchString = "" 'All
            VMRegDeepScan.RecurseSearch = False
            'Search what it takes to delete items
            VMRegDeepScan.SearchWithoutKeys = False
            VMRegDeepScan.SearchWithoutValue = True
            VMRegDeepScan.SearchThreadCount = CountCore
            VMRegDeepScan.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentSubScan = 5
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "SOFTWARE\Microsoft"
        VMRegDeepScan.SearchString = ""
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If GlobalVar.ScanDeleteItemThisList = -1 Then
        Else
            If 96.847 < BackupTyped And BackupTyped < 96.8507 Then
            Else
                ListView1.Left = 25750
            End If
        End If
        If isWin64() = True Then
            CurrentSubScan = 11
            VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegDeepScan.SubKey = "SOFTWARE\Wow6432Node\Microsoft"
            VMRegDeepScan.SearchString = ""
            VMRegDeepScan.RecurseSearch = False
            'Search what it takes to delete items
            VMRegDeepScan.SearchWithoutKeys = False
            VMRegDeepScan.SearchWithoutValue = True
            VMRegDeepScan.SearchThreadCount = CountCore
            VMRegDeepScan.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The HKLM SOFTWARE\Microsoft pass and its Wow6432Node companion (sub-scans 6 and 12) run
        ' only when NumAutoScaned equals 3. Otherwise the scan goes straight from sub-scan 11 to
        ' SYSTEM.
        If NumAutoScaned = 3 Then
            CurrentSubScan = 6
            VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegDeepScan.SubKey = "SOFTWARE\Microsoft"
            VMRegDeepScan.SearchString = "" 'All
            VMRegDeepScan.RecurseSearch = False
            'Search what it takes to delete items
            VMRegDeepScan.SearchWithoutKeys = False
            VMRegDeepScan.SearchWithoutValue = True
            VMRegDeepScan.SearchThreadCount = CountCore
            VMRegDeepScan.DoSearch()
            If RegErrorScannStatus = 0 Then
                Exit Sub
            End If
            ' The status is checked after sub-scan 6 but not before this pass starts, so the two
            ' checks sit on either side of the nested block.
            If isWin64() = True Then
                CurrentSubScan = 12
                VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                VMRegDeepScan.SubKey = "SOFTWARE\Wow6432Node\Microsoft"
                VMRegDeepScan.SearchString = "" 'All
                VMRegDeepScan.RecurseSearch = False
                'Search what it takes to delete items
                VMRegDeepScan.SearchWithoutKeys = False
                VMRegDeepScan.SearchWithoutValue = True
                VMRegDeepScan.SearchThreadCount = CountCore
                VMRegDeepScan.DoSearch()
            End If
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentSubScan = 7
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "SYSTEM"
        VMRegDeepScan.SearchString = "" 'All
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' Sub-scan 8 searches the HKEY_USERS root and is the last pass. No status check follows it
        ' because nothing else runs afterwards.
        CurrentSubScan = 8
        VMRegDeepScan.RootKey = VReg.ROOT_KEYS.HKEY_USERS
        VMRegDeepScan.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegDeepScan.SubKey = "" 'All
        VMRegDeepScan.SearchString = ""
        VMRegDeepScan.RecurseSearch = False
        'Search what it takes to delete items
        VMRegDeepScan.SearchWithoutKeys = False
        VMRegDeepScan.SearchWithoutValue = True
        VMRegDeepScan.SearchThreadCount = CountCore
        VMRegDeepScan.DoSearch()
    End Sub
#End Region


#Region "VRegFONTSEARCH"
    ''' <summary>
    ''' Searches the value names under the Fonts key of HKLM, and also its Wow6432Node copy on
    ''' 64-bit systems, using one searcher and sub-scan code 1 in CurrentSubScan1.
    ''' </summary>
    Public Sub FontsV()
        On Error Resume Next
        SleepRefresh = 0
        VMRegFont = Nothing
        VMRegFont = New VReg
        ProgressBar2.Value = 0
        ' The progress maximum is the count of values in the native Fonts key only, because font
        ' entries are stored as values and not as subkeys.
        ProgressBar2.Maximum = GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts", GetCountType.RegValues)
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentScan = 90
        CurrentSubScan1 = 1
        VMRegFont.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        ' VALUE_NAME, together with SearchWithoutKeys set to True and SearchWithoutValue set to
        ' False, points the search at values instead of subkeys, which is the opposite of the deep
        ' scan's settings.
        VMRegFont.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
        VMRegFont.SubKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
        VMRegFont.SearchString = ""
        VMRegFont.RecurseSearch = False
        VMRegFont.SearchWithoutKeys = True
        VMRegFont.SearchWithoutValue = False
        VMRegFont.SearchThreadCount = CountCore
        VMRegFont.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The second pass runs on the same object with only SubKey changed, and it uses the
        ' sub-scan code already set for the first pass.
        If isWin64() = True Then
            VMRegFont.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegFont.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
            VMRegFont.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows NT\CurrentVersion\Fonts"
            VMRegFont.SearchString = ""
            VMRegFont.RecurseSearch = False
            VMRegFont.SearchWithoutKeys = True
            VMRegFont.SearchWithoutValue = False
            VMRegFont.SearchThreadCount = CountCore
            VMRegFont.DoSearch()
        End If
    End Sub
#End Region

#Region "VRegMEDIASEARCH"
    ''' <summary>
    ''' Runs one key-name pass over HKCU AppEvents\Schemes\Apps under scan code 100, and prepares
    ''' MediaPath along with three new searchers.
    ''' </summary>
    Public Sub MediaV()
        On Error Resume Next
        SleepRefresh = 0
        ' MediaPath is the parent of the system directory with "\Media" appended, so a system
        ' directory of C:\Windows\System32 gives C:\Windows\Media.
        MediaPath = My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) + "\Media"
        VMRegMedia1 = Nothing
        VMRegMedia1 = New VReg
        VMRegMedia2 = Nothing
        VMRegMedia2 = New VReg
        VMRegMedia = Nothing
        VMRegMedia = New VReg
        ProgressBar2.Value = 0
        ' The progress maximum is the number of subkeys under AppEvents\Schemes\Apps, which
        ' matches the single key-name pass that follows.
        ProgressBar2.Maximum = GetRegCount(RegistryHive.CurrentUser, "AppEvents\Schemes\Apps", GetCountType.Regkeys)
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        CurrentScan = 100
        CurrentSubScan1 = 1
        VMRegMedia.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        ' This pass searches subkey names without recursion, so it covers only the entries
        ' directly below Schemes\Apps.
        VMRegMedia.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMedia.SubKey = "AppEvents\Schemes\Apps"
        VMRegMedia.SearchString = ""
        VMRegMedia.RecurseSearch = False
        VMRegMedia.SearchWithoutKeys = False
        VMRegMedia.SearchWithoutValue = True
        VMRegMedia.SearchThreadCount = CountCore
        VMRegMedia.DoSearch()
    End Sub
#End Region

#Region "VRegHELPSEARCH"
    ''' <summary>
    ''' Searches the value names under the Help and HTML Help keys of HKLM, each followed by its
    ''' Wow6432Node copy on 64-bit systems, for up to four passes on one searcher.
    ''' </summary>
    Public Sub Helps()
        On Error Resume Next
        SleepRefresh = 0
        VMRegHelp = Nothing
        VMRegHelp = New VReg
        ProgressBar2.Value = 0
        ' The progress maximum sums the value counts of the four keys searched: Help, HTML Help
        ' and their two Wow6432Node copies.
        ProgressBar2.Maximum = (GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\Help", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\HTML Help", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\Help", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\HTML Help", GetCountType.RegValues))
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' This method sets CurrentScan to 90 and CurrentSubScan1 to 1, the same codes FontsV sets,
        ' and keeps them for all four passes.
        CurrentScan = 90
        CurrentSubScan1 = 1
        VMRegHelp.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegHelp.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
        VMRegHelp.SubKey = "SOFTWARE\Microsoft\Windows\Help"
        VMRegHelp.SearchString = ""
        VMRegHelp.RecurseSearch = False
        VMRegHelp.SearchWithoutKeys = True
        VMRegHelp.SearchWithoutValue = False
        VMRegHelp.SearchThreadCount = CountCore
        VMRegHelp.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' Passes alternate between a native key and its Wow6432Node copy, with a status check
        ' after each pair's steps, so Help is completed before HTML Help starts.
        If isWin64() = True Then
            VMRegHelp.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegHelp.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
            VMRegHelp.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\Help"
            VMRegHelp.SearchString = ""
            VMRegHelp.RecurseSearch = False
            VMRegHelp.SearchWithoutKeys = True
            VMRegHelp.SearchWithoutValue = False
            VMRegHelp.SearchThreadCount = CountCore
            VMRegHelp.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The HTML Help pass reuses the searcher with only SubKey changed, while every other
        ' property is set again to the same values.
        VMRegHelp.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegHelp.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
        VMRegHelp.SubKey = "SOFTWARE\Microsoft\Windows\HTML Help"
        VMRegHelp.SearchString = ""
        VMRegHelp.RecurseSearch = False
        VMRegHelp.SearchWithoutKeys = True
        VMRegHelp.SearchWithoutValue = False
        VMRegHelp.SearchThreadCount = CountCore
        VMRegHelp.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If isWin64() = True Then
            VMRegHelp.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegHelp.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
            VMRegHelp.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\HTML Help"
            VMRegHelp.SearchString = ""
            VMRegHelp.RecurseSearch = False
            VMRegHelp.SearchWithoutKeys = True
            VMRegHelp.SearchWithoutValue = False
            VMRegHelp.SearchThreadCount = CountCore
            VMRegHelp.DoSearch()
        End If
    End Sub
#End Region

#Region "VRegStartUPSEARCH"
    ''' <summary>
    ''' Searches the data of the values in the Run and RunOnce keys, first in HKLM and then in HKCU,
    ''' each followed by its Wow6432Node copy on 64-bit systems. That gives up to eight passes, or
    ''' four when isWin64 is False.
    ''' </summary>
    Public Sub StartUP()
        On Error Resume Next
        SleepRefresh1 = 0
        VMRegStartUP = Nothing
        VMRegStartUP = New VReg
        ProgressBar2.Value = 0
        ' The progress maximum sums the value counts of all eight Run and RunOnce keys across both
        ' hives, including their Wow6432Node copies.
        ProgressBar2.Maximum = (GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", GetCountType.RegValues) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", GetCountType.RegValues) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce", GetCountType.RegValues) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run", GetCountType.RegValues) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce", GetCountType.RegValues))
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' Scan code 40 covers the whole startup scan. CurrentSubScan is 1 for the HKLM passes and
        ' becomes 2 before the HKCU passes.
        CurrentScan = 40
        CurrentSubScan = 1
        VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        ' VALUE_VALUE makes the search look at the data stored in each value rather than at value
        ' names or key names.
        VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUP.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        VMRegStartUP.SearchString = ""
        VMRegStartUP.RecurseSearch = False
        VMRegStartUP.SearchWithoutKeys = True
        VMRegStartUP.SearchWithoutValue = False
        VMRegStartUP.SearchThreadCount = CountCore
        VMRegStartUP.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The Wow6432Node Run pass follows the native one directly, so both Run locations in a
        ' hive are searched before that hive's RunOnce keys.
        If isWin64() = True Then
            VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUP.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
            VMRegStartUP.SearchString = ""
            VMRegStartUP.RecurseSearch = False
            VMRegStartUP.SearchWithoutKeys = True
            VMRegStartUP.SearchWithoutValue = False
            VMRegStartUP.SearchThreadCount = CountCore
            VMRegStartUP.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' RunOnce is searched after Run within the same hive, again with the same searcher and
        ' with only SubKey changed.
        VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUP.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
        VMRegStartUP.SearchString = ""
        VMRegStartUP.RecurseSearch = False
        VMRegStartUP.SearchWithoutKeys = True
        VMRegStartUP.SearchWithoutValue = False
        VMRegStartUP.SearchThreadCount = CountCore
        VMRegStartUP.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If isWin64() = True Then
            VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUP.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce"
            VMRegStartUP.SearchString = ""
            VMRegStartUP.RecurseSearch = False
            VMRegStartUP.SearchWithoutKeys = True
            VMRegStartUP.SearchWithoutValue = False
            VMRegStartUP.SearchThreadCount = CountCore
            VMRegStartUP.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The HKCU passes start here and repeat the HKLM sequence, native Run, Wow6432Node Run,
        ' native RunOnce and then Wow6432Node RunOnce, using sub-scan code 2.
        CurrentSubScan = 2
        VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUP.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        VMRegStartUP.SearchString = ""
        VMRegStartUP.RecurseSearch = False
        VMRegStartUP.SearchWithoutKeys = True
        VMRegStartUP.SearchWithoutValue = False
        VMRegStartUP.SearchThreadCount = CountCore
        VMRegStartUP.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        If isWin64() = True Then
            VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUP.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
            VMRegStartUP.SearchString = ""
            VMRegStartUP.RecurseSearch = False
            VMRegStartUP.SearchWithoutKeys = True
            VMRegStartUP.SearchWithoutValue = False
            VMRegStartUP.SearchThreadCount = CountCore
            VMRegStartUP.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The HKCU RunOnce pass runs only if the status check after the HKCU Run passes did not
        ' end the method.
        VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
        VMRegStartUP.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
        VMRegStartUP.SearchString = ""
        VMRegStartUP.RecurseSearch = False
        VMRegStartUP.SearchWithoutKeys = True
        VMRegStartUP.SearchWithoutValue = False
        VMRegStartUP.SearchThreadCount = CountCore
        VMRegStartUP.DoSearch()
        If RegErrorScannStatus = 0 Then
            Exit Sub
        End If
        ' The last pass has no status check after it, because the method ends once it finishes.
        If isWin64() = True Then
            VMRegStartUP.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegStartUP.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
            VMRegStartUP.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce"
            VMRegStartUP.SearchString = ""
            VMRegStartUP.RecurseSearch = False
            VMRegStartUP.SearchWithoutKeys = True
            VMRegStartUP.SearchWithoutValue = False
            VMRegStartUP.SearchThreadCount = CountCore
            VMRegStartUP.DoSearch()
        End If
    End Sub
#End Region

End Class
