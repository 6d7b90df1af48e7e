Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Runtime
Imports System.IO
Imports System.IO.Compression


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ListView7 with registry history rows for each checked entry of ScanHistoryList, or
    ''' stops a scan that is already running. Each checked index picks its registry keys in the
    ''' Select below, and one or more VReg searches run on them. At the end the first Iccv slots of
    ''' TempArr are added to the list in one AddRange. HistoryScannStatus, NowAutoScanRun2 and the
    ''' Button40 caption together mark whether a scan is running.
    ''' </summary>
    Sub StartHistoryScans()
        ' Any statement that raises an error is skipped and execution continues with the next one.
        ' A search that fails for one key therefore does not end the scan. The later steps,
        ' including EndUpdate and the status resets at the end of the method, are still reached.
        On Error Resume Next
        ' Runs on both paths, the stop path included, so the form takes the focus before anything
        ' else happens.
        Me.Focus()
        ' i walks the indexes in both loops. j counts the checked entries only when Form6 is
        ' visible; otherwise it stays 0 and is not read.
        Dim i As Integer
        Dim j As Integer
        ' Root1 and SearchFlags1 get no starting value. Every case that fills BufferStr also sets
        ' both, so the shared search after the Select never reads them before the same pass has
        ' set them.
        Dim Root1 As VReg.ROOT_KEYS
        Dim SearchFlags1 As VReg.SEARCH_FLAGS
        ' HistoryScannStatus 1 means a scan is in progress, and a call in that state acts as the
        ' stop command of Button40. It stops the search object currently held, drops it, puts back
        ' the idle caption and returns without scanning. If no search object has been created yet,
        ' the StopSearch call fails and the error is skipped.
        If HistoryScannStatus = 1 Then
            HistoryScannStatus = 0
            ' StopSearch reaches only the object held at this moment. Searches that earlier
            ' entries already ran are not touched.
            VMRegHistoryFind.StopSearch()
            VMRegHistoryFind = Nothing
            ' LanguageBD(147) is the idle caption, set again at the normal end. LanguageBD(185) is
            ' the caption shown while a scan runs.
            Button40.Text = LanguageBD(147)
            NowAutoScanRun2 = False
            ' The stop path leaves ProgressBar5, Label27 and ListView7 as they are. Only the end
            ' of a scan hides the bar and label, fills the list and resumes its updates.
            Exit Sub
        End If
        ' Set True only while a scan runs. Both the stop path and the normal end set it back to
        ' False.
        NowAutoScanRun2 = True
        ' Set before the list and bar are prepared, so any further call from this point on takes
        ' the stop path above.
        HistoryScannStatus = 1
        Button40.Text = LanguageBD(185)
        j = 0
        ' BufferVal goes unchanged into SearchString for the shared search. It holds a text such
        ' as "File" or "Active_File" for the VALUE_NAME entries and is empty for most others.
        Dim BufferStr As String = ""
        Dim BufferVal As String = ""
        ' These are set once before the loop and not reset per entry. A new case that fills
        ' BufferStr without setting all three would inherit the values of the previous generic
        ' entry.
        Dim RecurseIt As Boolean = False
        Dim KeysAsk As Boolean = False
        Dim ValueAsk As Boolean = True
        ' Preserve keeps the first element of TempArr while cutting it to one slot, whereas
        ' TempStr is emptied. Iccv starts again at 0 for this scan.
        ReDim Preserve TempArr(0)
        ReDim TempStr(0)
        Iccv = 0
        ' The bar and Label27 are visible only while the scan lasts; both are hidden again once
        ' the results are in the list.
        ProgressBar5.Visible = True
        ' In Marquee style the bar animates by itself and Value is not shown. The bar signals
        ' activity only, not how far the scan has gone.
        ProgressBar5.Style = ProgressBarStyle.Marquee
        ' At the end Value is set to 100, the Maximum given here, before the style goes back to
        ' Blocks and the bar is hidden. The 90 set now is never seen.
        ProgressBar5.Minimum = 0
        ProgressBar5.Maximum = 100
        ProgressBar5.Value = 90
        ' The count reads zero for the whole scan. The real totals replace it only after the list
        ' is filled, not as entries are found.
        ToolStripLabel3.Text = LanguageBD(164) + " 0"
        ' Rows from an earlier scan are dropped, so each scan shows only its own results.
        ListView7.Items.Clear()
        ' Layout and redrawing stay suspended for the whole scan and are resumed together at the
        ' end. The stop path returns before this point, so it has nothing to resume.
        ListView7.SuspendLayout()
        ListView7.BeginUpdate()
        ' A placeholder item is added and removed at once while updates are suspended, so the list
        ' is empty again before the loop starts.
        ListView7.Items.Add("v")
        ListView7.Items.Clear()
        ' Label27 takes the label of the entry being scanned, set per entry in the loop, and is
        ' hidden at the end.
        Label27.Visible = True
        If Form6.Visible = True Then
            ' Counts the checked entries so the Form6 bar advances one step per checked entry. For
            ' example, 34 entries with 5 marked "1" give a Maximum of 5. With none checked,
            ' Maximum is 0 and the bar never moves.
            For i = 0 To UBound(ScanHistoryCheck)
                If ScanHistoryCheck(i) = "1" Then
                    j = j + 1
                End If
            Next i
            ' Set only when Form6 is visible at the start; the steps below are also applied only
            ' while it is visible.
            Form6.ProgressBar2.Maximum = j
            ' Value has to stay between 0 and Maximum. With no checked entry, Maximum is 0, Value
            ' 0 is still valid, and the loop never increments because no entry passes the check.
            Form6.ProgressBar2.Value = 0
        End If
        ' The loop runs over the bounds of ScanHistoryList but also indexes ScanHistoryCheck, so
        ' ScanHistoryCheck needs at least as many elements. Only entries marked "1" are scanned.
        For i = 0 To UBound(ScanHistoryList)
            ' An unchecked entry gets neither a search nor a progress step, which keeps the number
            ' of steps equal to j. For example, with entries 0 and 11 checked and Form6 visible, j
            ' is 2. Entry 0 fills BufferStr and runs the shared search, entry 11 runs its four
            ' searches inside the Select, and each adds one step, leaving the bar at 2 of 2.
            If ScanHistoryCheck(i) = "1" Then
                ' Re-checked for every entry, so clearing HistoryScannStatus ends the remaining
                ' searches without leaving the loop.
                If HistoryScannStatus = 1 Then
                    ' Form6 is checked again for each entry, so its label follows the scan only
                    ' while that form is showing. templbl keeps a copy of the text just written.
                    If Form6.Visible = True Then
                        Form6.Label2.Text = LanguageBD(190) + " " + ScanHistoryList(i)
                        templbl = Form6.Label2.Text
                    End If
                    ' templbl4 receives the bare entry label, without the LanguageBD prefix that
                    ' the Form6 text carries.
                    templbl4 = ScanHistoryList(i)
                    ' Timer6 is switched on for each scanned entry, and nothing in this method
                    ' switches it off.
                    Timer6.Enabled = True
                    Label27.Text = ScanHistoryList(i)
                    ' Clearing BufferStr for every entry is what keeps the shared search after the
                    ' Select from running for entries that search inside their own case. Without
                    ' it, a path left by an earlier generic entry would be searched again under
                    ' this entry's CurrentHistoryC and CurrentHistoryIdentify.
                    BufferStr = ""
                    ' The case number is the entry's position in ScanHistoryList, so reordering
                    ' that list changes which registry keys each label scans. There are two kinds
                    ' of case. Some only fill Root1, SearchFlags1, BufferStr, BufferVal,
                    ' RecurseIt, KeysAsk and ValueAsk for the single search after the Select. The
                    ' others run one or more searches themselves and leave BufferStr empty. An
                    ' index with no case also leaves BufferStr empty, so nothing is searched for
                    ' it, but it still counts toward the Form6 progress.
                    Select Case i
                        ' Case 0 is a generic entry: one key under HKEY_CURRENT_USER,
                        ' AllSubKeysValues with an empty search string, KeysAsk False, ValueAsk
                        ' True and no recursion.
                        Case 0
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\RecentDocs"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 30
                            ' Exit Select only marks the end of the case. Visual Basic cases never
                            ' fall through, so the cases that omit it, such as 11, end the same
                            ' way at the next Case.
                            Exit Select
                        ' Differs from case 0 only in its key, RecurseIt True and its tag 26.
                        Case 1
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            ' Cases 1 and 2 are the only generic entries that pass RecurseSearch
                            ' True.
                            RecurseIt = True
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 26
                            Exit Select
                        Case 2
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\UserAssist"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = True
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 34
                            Exit Select
                        ' Cases 3 to 8 share one layout that reverses case 0: KeysAsk True,
                        ' ValueAsk False, no recursion and an empty search string. Only the subkey
                        ' and the tag differ between them.
                        Case 3
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\Wallpaper\MRU"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 35
                            Exit Select
                        Case 4
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\RunMRU"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 33
                            Exit Select
                        Case 5
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Explorer\StreamMRU"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 39
                            Exit Select
                        Case 6
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Microsoft Management Console\Recent File List"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 38
                            Exit Select
                        Case 7
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Internet Explorer\TypedURLs"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 31
                            Exit Select
                        Case 8
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\MediaPlayer\Player\RecentFileList"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 36
                            Exit Select
                        Case 9
                            ' Only the VALUE_NAME entries and case 29 pass a non-empty BufferVal
                            ' to SearchString. The other AllSubKeysValues entries pass an empty
                            ' string.
                            SearchFlags1 = VReg.SEARCH_FLAGS.VALUE_NAME
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Applets\Paint\Recent File List"
                            BufferVal = "File"
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 28
                            Exit Select
                        Case 10
                            SearchFlags1 = VReg.SEARCH_FLAGS.VALUE_NAME
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Windows\CurrentVersion\Applets\Wordpad\Recent File List"
                            BufferVal = "File"
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 40
                            Exit Select
                        Case 11
                            ' CurrentHistoryC and CurrentHistoryIdentify are assigned before this
                            ' entry's first DoSearch, so they hold this entry's values while all
                            ' of its searches run. The same order holds in every case.
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 37
                            VMRegHistoryFind = Nothing
                            ' Four searches cover the Direct3D and DirectDraw keys. Each one
                            ' replaces VMRegHistoryFind, so only the last stays referenced after
                            ' this case.
                            VMRegHistoryFind = New VReg
                            ' Each inline block sets all eight properties before DoSearch, always
                            ' in the same order: root, flags, subkey, search string, recursion,
                            ' the two switches and the thread count.
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Direct3D\MostRecentApplication"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            ' SearchWithoutKeys True with SearchWithoutValue False is the same
                            ' pair that KeysAsk True and ValueAsk False give cases 3 to 8 through
                            ' the shared search.
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            ' SearchThreadCount is 0 in every search of this method, the shared
                            ' one included.
                            VMRegHistoryFind.SearchThreadCount = 0
                            ' Nothing DoSearch produces is read back here. At the end this method
                            ' reads only TempArr and Iccv.
                            VMRegHistoryFind.DoSearch()
                            ' Each search object is dropped right after its DoSearch returns and a
                            ' new one is built, so no setting carries over from one search to the
                            ' next.
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            ' Registry key names do not depend on case, so "SOFTWARE" and
                            ' "Software" name the same key.
                            VMRegHistoryFind.SubKey = "SOFTWARE\Microsoft\DirectDraw\MostRecentApplication"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            ' Here and in the next search the root is HKEY_LOCAL_MACHINE, the only
                            ' place in this method that leaves HKEY_CURRENT_USER.
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "SOFTWARE\Microsoft\DirectDraw\MostRecentApplication"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            ' The HKEY_LOCAL_MACHINE pair runs in the reverse order of the
                            ' HKEY_CURRENT_USER pair, with the second key name searched first.
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Direct3D\MostRecentApplication"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Unlike cases 13 and 14, which each read a 12.0 key and an 11.0 key, this
                        ' entry reads only the 12.0 key, through the shared search.
                        Case 12
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Microsoft\Office\12.0\Word\File MRU"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 79
                            Exit Select
                        ' Cases 13 and 14 each run two searches inline with identical switches,
                        ' one on a 12.0 key and one on an 11.0 key, and leave BufferStr empty.
                        Case 13
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 67
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            ' Two searches with identical settings, differing only in the subkey.
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Office\12.0\Excel\File MRU"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Office\11.0\Excel\Recent Files"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        Case 14
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 74
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Office\12.0\PowerPoint\File MRU"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Office\11.0\PowerPoint\Recent File List"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        Case 15
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 65
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            ' All three searches in this case use AllKeysValues with SearchString
                            ' "tDIText", SearchWithoutKeys False and SearchWithoutValue True. That
                            ' is the reverse of the switches used by most other searches here.
                            ' Only the version part of the subkey differs between the three.
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\Acrobat Reader\8.0\AVGeneral\cRecentFiles"
                            VMRegHistoryFind.SearchString = "tDIText"
                            VMRegHistoryFind.RecurseSearch = False
                            ' SearchWithoutKeys False with SearchWithoutValue True is the pair
                            ' that KeysAsk False and ValueAsk True give cases 0 to 2 through the
                            ' shared search.
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\Adobe Acrobat\9.0\AVGeneral\cRecentFiles"
                            VMRegHistoryFind.SearchString = "tDIText"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\Acrobat Reader\10.0\AVGeneral\cRecentFiles"
                            VMRegHistoryFind.SearchString = "tDIText"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Case 16 follows the layout of cases 3 to 8, with its own key and tag 70.
                        Case 16
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Foxit Software\Foxit Reader\Recent File List"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 70
                            Exit Select
                        ' Two searches with identical switches on sibling keys under one parent,
                        ' laid out as in case 13.
                        Case 17
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 78
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Nico Mak Computing\WinZip\filemenu"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Nico Mak Computing\WinZip\jobhistory"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        Case 18
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 82
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            ' Both searches read the same XnView key with VALUE_NAME, once for
                            ' "FileName_" and once for "DirName_", because one search takes a
                            ' single SearchString.
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\XnView\Start"
                            VMRegHistoryFind.SearchString = "FileName_"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\XnView\Start"
                            VMRegHistoryFind.SearchString = "DirName_"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Case 19 also follows the layout of cases 3 to 8, with tag 81.
                        Case 19
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Xara\Xtreme\5.1\Options\Recent File List"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 81
                            Exit Select
                        ' Case 20 follows the VALUE_NAME layout of cases 9 and 10 but passes
                        ' "Active_File" as its search string.
                        Case 20
                            SearchFlags1 = VReg.SEARCH_FLAGS.VALUE_NAME
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\PowerArchiverInt\Files"
                            BufferVal = "Active_File"
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 72
                            Exit Select
                        Case 21
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 60
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            ' The first search uses VALUE_NAME with "File". The second, on the
                            ' MediaBrowser list, uses AllSubKeysValues with an empty string and
                            ' the key and value switches reversed.
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Adobe\Dreamweaver CS4\Recent File List"
                            VMRegHistoryFind.SearchString = "File"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            ' This second search's switch pair matches what KeysAsk False and
                            ' ValueAsk True give cases 23, 25 and 26. Those cases search sibling
                            ' FileList keys under the same MRU parent, but through the shared
                            ' search.
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\MediaBrowser\MRU\dreamweaver\FileList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        Case 22
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 69
                            ' Same two-search layout as case 21, with the Flash keys.
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Adobe\Flash 10\Recent File List"
                            VMRegHistoryFind.SearchString = "File"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\MediaBrowser\MRU\Flash\FileList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Cases 23, 25 and 26 each need one key under the MRU parent that cases
                        ' 21, 22 and 24 also search. One search is enough for each, so they use
                        ' the shared search after the Select.
                        Case 23
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Adobe\MediaBrowser\MRU\indesign\FileList"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 63
                            Exit Select
                        Case 24
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 68
                            ' Same two-search layout as case 21, with the Fireworks keys.
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Adobe\Fireworks\10\ini\Recent File List"
                            VMRegHistoryFind.SearchString = "File"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Adobe\MediaBrowser\MRU\fireworks-10.0\FileList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = False
                            VMRegHistoryFind.SearchWithoutValue = True
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        Case 25
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Adobe\MediaBrowser\MRU\illustrator\FileList"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 62
                            Exit Select
                        Case 26
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Adobe\MediaBrowser\MRU\Photoshop\FileList"
                            BufferVal = ""
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 64
                            Exit Select
                        ' Cases 27 and 28 reuse the VALUE_NAME layout of cases 9 and 10, with
                        ' "File" as the search string.
                        Case 27
                            SearchFlags1 = VReg.SEARCH_FLAGS.VALUE_NAME
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Adobe\Designer\8.2\Recent File List"
                            BufferVal = "File"
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 80
                            Exit Select
                        Case 28
                            SearchFlags1 = VReg.SEARCH_FLAGS.VALUE_NAME
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Ulead Systems\Ulead PhotoImpact\13.0\Recent File List"
                            BufferVal = "File"
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 72
                            Exit Select
                        Case 29
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\RealNetworks\RealPlayer\12.0\Preferences"
                            ' This entry uses AllSubKeysValues with a non-empty search string,
                            ' unlike the other generic entries. Its KeysAsk False and ValueAsk
                            ' True match cases 0 to 2, 23, 25 and 26.
                            BufferVal = "MostRecentClips"
                            KeysAsk = False
                            ValueAsk = True
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 75
                            Exit Select
                        ' Case 30 runs two searches on sibling keys with tag 66. The first uses
                        ' AllSubKeysValues and the second VALUE_NAME.
                        Case 30
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 66
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Axialis\IconWorkshop\Recent File List"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            ' This is the only VALUE_NAME search in the method with an empty
                            ' search string; every other VALUE_NAME search passes a text.
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Axialis\IconWorkshop\CoolBarList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Case 31 runs five searches in a row: two list keys, the two search texts
                        ' of one key, and a fifth key under a different parent. All five run under
                        ' the same CurrentHistoryC and CurrentHistoryIdentify 76.
                        Case 31
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 76
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\VisualStudio\9.0\FileMRUList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\VisualStudio\9.0\ProjectMRUList"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            ' Find and Replace run as separate searches on the same key, since
                            ' SearchString holds one value.
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Microsoft\VisualStudio\9.0\Find"
                            VMRegHistoryFind.SearchString = "Find"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
                            VMRegHistoryFind.SubKey = "Software\Microsoft\VisualStudio\9.0\Find"
                            VMRegHistoryFind.SearchString = "Replace"
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\Microsoft\Visual Basic\6.0\RecentFiles"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Three searches with the same switches on three keys under one parent,
                        ' all with tag 77.
                        Case 32
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 77
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\WinRAR\ArcHistory"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\WinRAR\DialogEditHistory\ArcName"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            VMRegHistoryFind.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            VMRegHistoryFind.SearchFlags = VReg.SEARCH_FLAGS.AllSubKeysValues
                            VMRegHistoryFind.SubKey = "Software\WinRAR\DialogEditHistory\ExtrPath"
                            VMRegHistoryFind.SearchString = ""
                            VMRegHistoryFind.RecurseSearch = False
                            VMRegHistoryFind.SearchWithoutKeys = True
                            VMRegHistoryFind.SearchWithoutValue = False
                            VMRegHistoryFind.SearchThreadCount = 0
                            VMRegHistoryFind.DoSearch()
                        ' Case 33 is the last case. It follows the layout of cases 3 to 8 with tag
                        ' 71. Indexes above 33 have no case.
                        Case 33
                            SearchFlags1 = VReg.SEARCH_FLAGS.AllSubKeysValues
                            Root1 = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                            BufferStr = "Software\Hyperionics\HyperSnap 6\Recent File List"
                            BufferVal = ""
                            KeysAsk = True
                            ValueAsk = False
                            RecurseIt = False
                            CurrentHistoryC = ScanHistoryList(i)
                            CurrentHistoryIdentify = 71
                            Exit Select
                    End Select
                    ' Entry 11 is excluded here by its index as well. Its BufferStr is already
                    ' empty after the reset, so the check below would skip it too.
                    If i <> 11 Then
                        ' Entries that ran their searches inside the Select leave BufferStr empty,
                        ' so only the entries that just set parameters reach this search.
                        If BufferStr <> "" Then
                            ' A fresh VReg is created for each search. VMRegHistoryFind always
                            ' refers to the most recent one, which is the only one a stop request
                            ' can reach.
                            VMRegHistoryFind = Nothing
                            VMRegHistoryFind = New VReg
                            ' Root1, SearchFlags1, BufferStr, BufferVal and RecurseIt all come
                            ' from the case just run, since every generic case sets each of them.
                            VMRegHistoryFind.RootKey = Root1
                            VMRegHistoryFind.SearchFlags = SearchFlags1
                            VMRegHistoryFind.SubKey = BufferStr
                            VMRegHistoryFind.SearchString = BufferVal
                            VMRegHistoryFind.RecurseSearch = RecurseIt
                            ' KeysAsk goes to SearchWithoutKeys and ValueAsk to
                            ' SearchWithoutValue. Every generic case sets one of them True and the
                            ' other False.
                            VMRegHistoryFind.SearchWithoutKeys = KeysAsk
                            VMRegHistoryFind.SearchWithoutValue = ValueAsk
                            VMRegHistoryFind.SearchThreadCount = 0
                            ' Like the last search of each inline case, this object is left in
                            ' VMRegHistoryFind after DoSearch returns. The next search replaces
                            ' it, or the stop path clears it.
                            VMRegHistoryFind.DoSearch()
                        End If
                    End If
                End If
                ' Advanced for every checked entry, scanned or not, so after a stop the Form6 bar
                ' still ends at its Maximum.
                If Form6.Visible = True Then
                    ' A Value above Maximum raises an error, which On Error Resume Next skips.
                    ' That can happen when Form6 becomes visible after the scan started, because
                    ' Maximum was then not set for this scan.
                    Form6.ProgressBar2.Value = Form6.ProgressBar2.Value + 1
                End If
            End If
        Next i
        ' Cuts TempArr to its first Iccv slots before they are added to the list; for example,
        ' Iccv 3 keeps indexes 0 to 2. With Iccv 0 the bounds are 0 To -1, which gives an empty
        ' array, so AddRange adds nothing and the list stays empty.
        ReDim Preserve TempArr(0 To Iccv - 1)
        ' The rows go in at once while updates are still suspended, in TempArr order with index 0
        ' first.
        ListView7.Items.AddRange(TempArr)
        ' The total count and the checked count are both read back from ListView7 after AddRange,
        ' so the label matches the list as it is shown.
        ToolStripLabel3.Text = LanguageBD(164) + " " + CStr(ListView7.Items.Count) + " | " + LanguageBD(162) + " " + CStr(ListView7.CheckedItems.Count)
        ' Cleared before returning so the next call starts a scan instead of taking the stop path.
        ' NowAutoScanRun2 is likewise reset on both exit paths.
        HistoryScannStatus = 0
        ' 100 equals the Maximum set at the start, so the bar reads full just before the style
        ' changes and it is hidden.
        ProgressBar5.Value = 100
        ProgressBar5.Style = ProgressBarStyle.Blocks
        Label27.Visible = False
        ProgressBar5.Visible = False
        ' Matches the BeginUpdate and SuspendLayout calls before the loop, so the list repaints
        ' once with all results in place.
        ListView7.EndUpdate()
        ListView7.ResumeLayout()
        ' The button goes back to the idle caption here, the same one the stop path sets, so its
        ' text matches HistoryScannStatus 0.
        Button40.Text = LanguageBD(147)
        NowAutoScanRun2 = False
    End Sub

End Class
