' Runs the registry scans for installed-program entries and shared-DLL reference counts through
' VReg search objects, and provides the thread-safe helpers that report results to the form.
' Uninstall and SharedDLL each configure a VReg, call DoSearch once per hive and view, and check
' RegErrorScannStatus between searches so a stop request ends the sequence early. Workers update
' controls through AddText, AddItem and AddValue. These marshal onto the UI thread and read their
' target from shared fields such as LabelsName, ListViewName and ProgBarName, which callers must
' set first. Each accepted result row is mirrored into AutoScanErrInitCheck, and ListView1's check
' events keep that mirror in step by row Name. CheckInSysPath decides whether a command or file
' string resolves to something that exists.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the Windows Installer UserData key-name searches first, each with a fresh VReg, for
    ''' HKLM then HKCU, adding the Wow6432Node view only on 64-bit Windows. It then runs the
    ''' Uninstall-key searches, reusing one VReg and re-setting every property before each DoSearch.
    ''' </summary>
    Sub Uninstall()

        ' An error in any search call is skipped, and execution continues with the next statement,
        ' so the remaining searches still run.
        On Error Resume Next


        Mass = 0

        ' ReDim without Preserve discards earlier contents and leaves two empty slots, indices 0
        ' and 1.
        ReDim INSTALERD(1)

        ' A RegErrorScannStatus of 0 ends the scan; the same check sits between every search
        ' below.
        If RegErrorScannStatus = 0 Then Exit Sub


        VMRegMSI = Nothing


        VMRegMSI = New VReg

        VMRegMSI.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE


        ' Non-recursive key-name search directly under UserData, with no search threads requested,
        ' unlike the Uninstall searches, which pass CountCore.
        VMRegMSI.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMSI.SubKey() = "SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData"

        VMRegMSI.SearchString() = ""
        VMRegMSI.RecurseSearch() = False
        VMRegMSI.SearchWithoutKeys() = False
        VMRegMSI.SearchWithoutValue() = True
        VMRegMSI.SearchThreadCount() = 0

        VMRegMSI.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub


        ' The Wow6432Node copy exists only as a separate view on 64-bit systems, so it is searched
        ' only when isWin64 says so.
        If isWin64() = True Then
            VMRegMSI = Nothing


            VMRegMSI = New VReg

            VMRegMSI.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE


            VMRegMSI.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegMSI.SubKey() = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Installer\UserData"

            VMRegMSI.SearchString() = ""
            VMRegMSI.RecurseSearch() = False
            VMRegMSI.SearchWithoutKeys() = False
            VMRegMSI.SearchWithoutValue() = True
            VMRegMSI.SearchThreadCount() = 0

            VMRegMSI.DoSearch()

        End If

        If RegErrorScannStatus = 0 Then Exit Sub


        VMRegMSI = Nothing


        VMRegMSI = New VReg

        VMRegMSI.RootKey() = VReg.ROOT_KEYS.HKEY_CURRENT_USER


        VMRegMSI.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegMSI.SubKey() = "SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData"

        VMRegMSI.SearchString() = ""
        VMRegMSI.RecurseSearch() = False
        VMRegMSI.SearchWithoutKeys() = False
        VMRegMSI.SearchWithoutValue() = True
        VMRegMSI.SearchThreadCount() = 0

        VMRegMSI.DoSearch()


        If RegErrorScannStatus = 0 Then Exit Sub


        If isWin64() = True Then
            VMRegMSI = Nothing


            VMRegMSI = New VReg

            VMRegMSI.RootKey() = VReg.ROOT_KEYS.HKEY_CURRENT_USER


            VMRegMSI.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegMSI.SubKey() = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Installer\UserData"

            VMRegMSI.SearchString() = ""
            VMRegMSI.RecurseSearch() = False
            VMRegMSI.SearchWithoutKeys() = False
            VMRegMSI.SearchWithoutValue() = True
            VMRegMSI.SearchThreadCount() = 0

            VMRegMSI.DoSearch()

        End If

        ' Restarts the label-throttling counter used by VMReg1_SearchFound, so the first hit
        ' updates the label.
        SleepRefresh1 = 0

        VMRegUninstall = Nothing


        VMRegUninstall = New VReg

        VMRegUninstall2 = Nothing


        VMRegUninstall2 = New VReg


        ProgressBar2.Value = 0

        ' The bar's range is the total subkey count of all four Uninstall locations; for example,
        ' 120 + 10 + 80 + 0 gives 210. AddValue raises Maximum if more hits arrive than were
        ' counted.
        ProgressBar2.Maximum = GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys) + GetRegCount(RegistryHive.CurrentUser, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall", GetCountType.Regkeys)

        If RegErrorScannStatus = 0 Then Exit Sub
        ' Phase markers: sub-scan 1 covers the HKLM Uninstall keys, and sub-scan 2, set below,
        ' covers HKCU.
        CurrentScan = 50
        CurrentSubScan = 1

        VMRegUninstall.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE


        VMRegUninstall.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegUninstall.SubKey() = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

        VMRegUninstall.SearchString() = ""
        VMRegUninstall.RecurseSearch() = False
        VMRegUninstall.SearchWithoutKeys() = False
        VMRegUninstall.SearchWithoutValue() = True
        VMRegUninstall.SearchThreadCount() = CountCore

        VMRegUninstall.DoSearch()
        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then
            ' Same VReg object as above, re-pointed at the 32-bit view; every property is assigned
            ' again rather than relying on the previous values.
            VMRegUninstall.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE


            VMRegUninstall.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegUninstall.SubKey() = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"

            VMRegUninstall.SearchString() = ""
            VMRegUninstall.RecurseSearch() = False
            VMRegUninstall.SearchWithoutKeys() = False
            VMRegUninstall.SearchWithoutValue() = True
            VMRegUninstall.SearchThreadCount() = CountCore

            VMRegUninstall.DoSearch()


        End If
        If RegErrorScannStatus = 0 Then Exit Sub
        CurrentSubScan = 2

        VMRegUninstall.RootKey() = VReg.ROOT_KEYS.HKEY_CURRENT_USER


        VMRegUninstall.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
        VMRegUninstall.SubKey() = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

        VMRegUninstall.SearchString() = ""
        VMRegUninstall.RecurseSearch() = False
        VMRegUninstall.SearchWithoutKeys() = False
        VMRegUninstall.SearchWithoutValue() = True
        VMRegUninstall.SearchThreadCount() = CountCore

        VMRegUninstall.DoSearch()


        If RegErrorScannStatus = 0 Then Exit Sub

        If isWin64() = True Then
            VMRegUninstall.RootKey() = VReg.ROOT_KEYS.HKEY_CURRENT_USER


            VMRegUninstall.SearchFlags() = VReg.SEARCH_FLAGS.KEY_NAME
            VMRegUninstall.SubKey() = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall"

            VMRegUninstall.SearchString() = ""
            VMRegUninstall.RecurseSearch() = False
            VMRegUninstall.SearchWithoutKeys() = False

            VMRegUninstall.SearchWithoutValue() = True
            VMRegUninstall.SearchThreadCount() = CountCore

            VMRegUninstall.DoSearch()

        End If

        ' Forces the bar to full at the end, whatever number of hits was actually reported.
        ProgressBar2.Value = ProgressBar2.Maximum

    End Sub
    ''' <summary>
    ''' Searches the values, not the subkeys, of the HKLM SharedDLLs key, plus its Wow6432Node copy
    ''' on 64-bit Windows. The progress range is the sum of the value counts of both keys.
    ''' </summary>
    Sub SharedDLL()
        On Error Resume Next

        SleepRefresh1 = 0 'Sleep refresh (скорость обновления, чем больше цифра тем медленнее обновляется но быстрее работает)

        VMRegSharedDll = Nothing


        VMRegSharedDll = New VReg


        ProgressBar2.Value = 0

        ProgressBar2.Maximum = GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\SharedDLLs", GetCountType.RegValues) + GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\SharedDLLs", GetCountType.RegValues)
        CurrentScan = 50


        ' The stop check comes after the new Maximum is set, so a stop request leaves the bar at
        ' zero with the new range.
        If RegErrorScannStatus = 0 Then Exit Sub

        VMRegSharedDll.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE

        ' VALUE_VALUE with SearchWithoutKeys = True matches value data, unlike the KEY_NAME
        ' searches in Uninstall.
        VMRegSharedDll.SearchFlags() = VReg.SEARCH_FLAGS.VALUE_VALUE
        VMRegSharedDll.SubKey() = "SOFTWARE\Microsoft\Windows\CurrentVersion\SharedDLLs"

        VMRegSharedDll.SearchString() = ""
        VMRegSharedDll.RecurseSearch() = False
        VMRegSharedDll.SearchWithoutKeys() = True
        VMRegSharedDll.SearchWithoutValue() = False
        VMRegSharedDll.SearchThreadCount() = CountCore

        VMRegSharedDll.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub

        If isWin64() = True Then
            VMRegSharedDll.RootKey() = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE

            VMRegSharedDll.SearchFlags() = VReg.SEARCH_FLAGS.VALUE_VALUE
            VMRegSharedDll.SubKey() = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\SharedDLLs"

            VMRegSharedDll.SearchString() = ""
            VMRegSharedDll.RecurseSearch() = False
            VMRegSharedDll.SearchWithoutKeys() = True
            VMRegSharedDll.SearchWithoutValue() = False

            VMRegSharedDll.SearchThreadCount() = CountCore

            VMRegSharedDll.DoSearch()

        End If

    End Sub

    ''' <summary>
    ''' Every hit runs CheckFileType and advances the bar by one, but the label is refreshed only
    ''' when the counter is 0. Tracing it: hit 1 sees 0 and updates; hits 2–20 do not; hit 20 moves
    ''' the counter from 19 to 20, which fails the &lt; 20 test and resets it to 0, so hit 21
    ''' updates again.
    ''' </summary>
    Private Sub VMReg1_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMReg1.SearchFound
        On Error Resume Next

        If SleepRefresh1 = 0 Then
            ' AddText reads its target from LabelsName, so the field is set just before the call.
            LabelsName = Label1

            AddText(sKey) '' Label

        End If

        CheckFileType(sRootKey, sKey)

        SleepRefresh1 = SleepRefresh1 + 1
        If SleepRefresh1 < 20 Then
        Else
            SleepRefresh1 = 0
        End If

        ProgBarName = ProgressBar2
        AddValue(1) ' ProgressBar
    End Sub


    Delegate Sub writetext(ByVal [text] As String)
    ''' <summary>
    ''' Off the UI thread, Invoke re-runs AddText synchronously on the label's owning thread, where
    ''' InvokeRequired is False and the text is written. The calling thread waits until that
    ''' finishes.
    ''' </summary>
    Sub AddText(ByVal [text] As String)

        If LabelsName.InvokeRequired Then
            Dim d As New writetext(AddressOf AddText)
            LabelsName.Invoke(d, New Object() {[text]})
        Else
            LabelsName.Text = [text]
        End If
    End Sub


    Delegate Sub writeCountErr(ByVal [text] As String)

    ''' <summary>
    ''' Same marshaling pattern as AddText, targeting LabelsNameCountErr.
    ''' </summary>
    Sub AddTextErrCount(ByVal [text] As String)
        If LabelsNameCountErr.InvokeRequired Then
            Dim d As New writeCountErr(AddressOf AddTextErrCount)
            LabelsNameCountErr.Invoke(d, New Object() {[text]})
        Else
            LabelsNameCountErr.Text = [text]
        End If

    End Sub
    Delegate Sub writeCountErr1(ByVal [text] As String)

    ''' <summary>
    ''' Same marshaling pattern, targeting LabelsNameCountErr1.
    ''' </summary>
    Sub AddTextErrCount1(ByVal [text] As String)
        If LabelsNameCountErr1.InvokeRequired Then
            Dim d As New writeCountErr1(AddressOf AddTextErrCount1)
            LabelsNameCountErr1.Invoke(d, New Object() {[text]})
        Else
            LabelsNameCountErr1.Text = [text]
        End If

    End Sub


    Delegate Sub writeLV(ByVal [text] As String, ByVal [text1] As String, ByVal [text2] As String, ByVal [text3] As String, ByVal ItemsData As Integer)
    ''' <summary>
    ''' Adds one categorized result row to ListViewName and a mirrored row to AutoScanErrInitCheck,
    ''' after the ignore filters. text2 holds the registry path, and ItemsData is the result
    ''' category.
    ''' </summary>
    Sub AddItem(ByVal [text] As String, ByVal [text1] As String, ByVal [text2] As String, ByVal [text3] As String, ByVal ItemsData As Integer)
        On Error Resume Next
        Dim intValues As Integer
        If ListViewName.InvokeRequired Then

            Dim d As New writeLV(AddressOf AddItem)
            ListViewName.Invoke(d, New Object() {[text], [text1], [text2], [text3], ItemsData})
        Else


            ' Rows rejected by IgnoredList, CheckIgnorePlus or CheckWowW32Folder are dropped
            ' silently, with no row and no count update.
            If IgnoredList(text, text1, text2) Then
                Exit Sub
            Else


                If ItemsData = 21 Then
                    ' Case-insensitive substring test on the path; any nonzero InStr position
                    ' makes the Or true. For example, a path containing
                    ' "...\CurrentVersion\RunOnce" also contains "...\CurrentVersion\Run" and is
                    ' skipped.
                    If InStr(LCase((text2)), LCase("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts")) Or InStr(LCase((text2)), LCase("SOFTWARE\Microsoft\Windows\Help")) Or InStr(LCase((text2)), LCase("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")) Or InStr(LCase((text2)), LCase("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts")) Or InStr(LCase((text2)), LCase("Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSaveMRU")) Or InStr(LCase((text2)), LCase("Software\Microsoft\Windows\CurrentVersion\Explorer\RunMRU")) Or InStr(LCase((text2)), LCase("\SOFTWARE\Wow6432Node\Microsoft\Windows\HTML Help")) Or InStr(LCase((text2)), LCase("AppEvents\Schemes\Apps")) Then Exit Sub
                End If
                If CheckIgnorePlus(text2, text, text1, ItemsData) Then Exit Sub

                If CheckWowW32Folder(text2, text, text1, ItemsData) Then Exit Sub


                ' Maps the category to an image index; paired codes share one image, for example
                ' 15 and 151 both give 7. Any code not listed leaves intValues at 0.
                Select Case ItemsData
                    Case 9, 10
                        intValues = 2
                    Case 11
                        intValues = 3
                    Case 12
                        intValues = 4
                    Case 13
                        intValues = 5
                    Case 14
                        intValues = 6
                    Case 15, 151
                        intValues = 7
                    Case 16, 161
                        intValues = 8
                    Case 17
                        intValues = 9
                    Case 18
                        intValues = 10
                    Case 19
                        intValues = 11
                    Case 20
                        intValues = 12
                    Case 21
                        intValues = 13
                End Select

                ListViewName.Items.Add([text], intValues)
                ' Under Option Strict Off the number passed to SubItems.Add becomes the initial
                ' text and is overwritten at once. Column order comes from call order, so
                ' text1–text3 fill columns 1–3.
                ListViewName.Items(ListViewName.Items.Count - 1).SubItems.Add(1).Text = [text1]
                ListViewName.Items(ListViewName.Items.Count - 1).SubItems.Add(2).Text = [text2]
                ListViewName.Items(ListViewName.Items.Count - 1).SubItems.Add(3).Text = [text3]
                ListViewName.Items(ListViewName.Items.Count - 1).Tag = ItemsData
                ' Name holds the row's index as a string, "0" for the first row.
                ' ListView1_ItemCheck uses this key to find the matching row in
                ' AutoScanErrInitCheck, which gets the same key below.
                ListViewName.Items(ListViewName.Items.Count - 1).Name = (ListViewName.Items.Count - 1)
                ListViewName.Items(ListViewName.Items.Count - 1).IndentCount = 1

                AutoScanErrInitCheck.Items.Add([text])
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).SubItems.Add(1).Text = [text1]
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).SubItems.Add(2).Text = [text2]
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).SubItems.Add(3).Text = [text3]
                ' The mirror also keeps the image index as text in a fourth column.
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).SubItems.Add(4).Text = intValues.ToString
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).Tag = ItemsData
                AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.Count - 1).Name = (AutoScanErrInitCheck.Items.Count - 1)

                ' The count label always shows ListView1's row count, whatever ListViewName points
                ' at.
                LabelsNameCountErr = Label16
                AddTextErrCount(ListView1.Items.Count.ToString())

            End If
        End If

    End Sub
    Delegate Sub writeLV1(ByVal [text] As String, ByVal [text1] As String, ByVal [text2] As String, ByVal [text3] As String, ByVal ItemsData As Integer)
    ''' <summary>
    ''' Plainer variant of AddItem for ListViewName1: it applies only IgnoredList, sets no image,
    ''' Name or mirror row, and still refreshes the count from ListView1.
    ''' </summary>
    Sub AddItem1(ByVal [text] As String, ByVal [text1] As String, ByVal [text2] As String, ByVal [text3] As String, ByVal ItemsData As Integer)

        If ListViewName1.InvokeRequired Then
            Dim d As New writeLV1(AddressOf AddItem1)
            ListViewName1.Invoke(d, New Object() {[text], [text1], [text2], [text3], ItemsData})
        Else


            If IgnoredList(text, text1, text2) Then
                Exit Sub
            Else


                ListViewName1.Items.Add([text])
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(1).Text = [text1]
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(2).Text = [text2]
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(3).Text = [text3]
                ListViewName1.Items(ListViewName1.Items.Count - 1).Tag = ItemsData
                ListViewName1.Items(ListViewName1.Items.Count - 1).IndentCount = 1
                LabelsNameCountErr = Label16
                AddTextErrCount(ListView1.Items.Count.ToString())
            End If
        End If

    End Sub

    Delegate Sub writevalue(ByVal [Value] As Long)
    ''' <summary>
    ''' Advances ProgBarName by Value, marshaled onto the UI thread. When the sum would pass
    ''' Maximum, Maximum is raised first, because ProgressBar rejects a Value above Maximum. For
    ''' example, with Maximum 210 and Value 210, adding 1 makes both 211.
    ''' </summary>
    Sub AddValue(ByVal [Value] As Long)
        If ProgBarName.InvokeRequired Then
            Dim d As New writevalue(AddressOf AddValue)
            ProgBarName.Invoke(d, New Object() {[Value]})
        Else
            If ProgBarName.Value + Value > ProgBarName.Maximum Then

                ProgBarName.Maximum = ProgBarName.Value + Value
            End If
            ProgBarName.Value = ProgBarName.Value + Value
        End If
    End Sub
    Delegate Sub writevalue1(ByVal [Value] As Long)
    ''' <summary>
    ''' Unlike AddValue, Maximum is not raised here, so callers must keep the running total within
    ''' ProgBarName1.Maximum.
    ''' </summary>
    Sub AddValue1(ByVal [Value] As Long)
        If ProgBarName1.InvokeRequired Then
            Dim d As New writevalue1(AddressOf AddValue1)
            ProgBarName1.Invoke(d, New Object() {[Value]})
        Else

            ProgBarName1.Value = ProgBarName1.Value + Value
        End If
    End Sub
    ''' <summary>
    ''' Reuses the writevalue delegate because the signatures match. If the new Maximum is below the
    ''' current Value, ProgressBar lowers Value to the new Maximum.
    ''' </summary>
    Sub SetValue(ByVal [Maximum] As Long)
        If ProgBarName.InvokeRequired Then
            Dim d As New writevalue(AddressOf SetValue)
            ProgBarName.Invoke(d, New Object() {[Maximum]})
        Else

            ProgBarName.Maximum = Maximum
        End If
    End Sub
    Sub SetValue1(ByVal [Maximum] As Long)
        If ProgBarName1.InvokeRequired Then
            Dim d As New writevalue1(AddressOf SetValue1)
            ProgBarName1.Invoke(d, New Object() {[Maximum]})
        Else

            ProgBarName1.Maximum = Maximum
        End If
    End Sub
    ''' <summary>
    ''' Shows the result list only when JButtState1 is 1. It first sets ListNotChangeIfLoad so that
    ''' later check changes refresh the toolbar counts.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        On Error Resume Next
        Button15.Focus()

        If JButtState1 = 1 Then
            ListNotChangeIfLoad = 1
            ' Status text shows the total rows and the checked rows, each after a phrase from the
            ' LanguageBD table.
            ToolStripLabel1.Text = LanguageBD(164) & " " & ListView1.Items.Count & " | " & LanguageBD(162) & " " & ListView1.CheckedItems.Count
            ListView1.Visible = True
            Panel1.Visible = False
            SetCTRL(0)
        ElseIf JButtState1 = 0 Then
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' ListNotChangeIfLoad is cleared while LVSorts reorders the rows, so ListView1_ItemChecked
    ''' skips its label and Form6 updates until the sort finishes.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick

        ListNotChangeIfLoad = 0

        Sorters.LVSorts(ListView1, ListView1.Columns(e.Column), e.Column)
        ListNotChangeIfLoad = 1

    End Sub
    ''' <summary>
    ''' Copies each check change onto the mirror row in AutoScanErrInitCheck, but only while
    ''' AutoScanErrListLoadCoplete is 0. The mirror row is found by the Name key that AddItem
    ''' assigned.
    ''' </summary>
    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck

        Dim MirrorKey As Integer

        If AutoScanErrListLoadCoplete = 0 Then
            On Error GoTo KeyLookupFailed


            MirrorKey = ListView1.Items(e.Index).Name

            ' CurrentValue is the state before the click, so the mirror receives the opposite,
            ' which is the new state. Indeterminate is not handled.
            Select Case e.CurrentValue
                Case CheckState.Checked
                    AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.IndexOfKey(MirrorKey.ToString)).Checked = False


                Case CheckState.Unchecked

                    AutoScanErrInitCheck.Items(AutoScanErrInitCheck.Items.IndexOfKey(MirrorKey.ToString)).Checked = True

            End Select
        End If

        Exit Sub
' Reached when the key lookup fails, for example when IndexOfKey returns -1. MirrorKey is then
' used directly as a position, so Name "5" targets mirror row 5.
KeyLookupFailed:
        AutoScanErrInitCheck.Items(MirrorKey).Checked = (e.NewValue = CheckState.Checked)
    End Sub




    ''' <summary>
    ''' Counts are read from the mirror list, not from ListView1. Form6's link text is refreshed
    ''' only while that form is visible and an automatic operation is running.
    ''' </summary>
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked

        If ListNotChangeIfLoad = 1 Then

            ToolStripLabel1.Text = LanguageBD(164) & " " & AutoScanErrInitCheck.Items.Count & " | " & LanguageBD(162) & " " & AutoScanErrInitCheck.CheckedItems.Count
            If Form6.Visible = True Then
                If CurAutoOperation > 0 Then Form6.LinkLabel31.Text = LanguageBD(202) & ": " & ListView1.CheckedItems.Count & " " & LanguageBD(196)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens regedit at the selected row's registry path, which is column 2, by writing regedit's
    ''' LastKey setting before launch. The first running regedit is ended first so the new start
    ''' reads the updated LastKey.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick

        On Error Resume Next


        Dim regedits() As Process = System.Diagnostics.Process.GetProcessesByName("regedit")
        For Each regedit As Process In regedits

            If LCase(regedit.ProcessName) = LCase("regedit") Then

                regedit.Kill()

                Exit For
            End If
        Next
        ' Val takes the leading number of the version string, for example "5.1" gives 5.1, and
        ' CInt makes it 5. Versions below 6 need the "My Computer\" prefix on LastKey.
        If CInt(Val(GetOSv)) < 6 Then

            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", "My Computer\" & ListView1.Items(ListView1.SelectedIndices(0)).SubItems(2).Text, RegistryValueKind.String)

        Else

            ' With no row selected, SelectedIndices(0) fails, On Error Resume Next skips the
            ' write, and regedit still starts.
            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", ListView1.Items(ListView1.SelectedIndices(0)).SubItems(2).Text, RegistryValueKind.String)

        End If
        System.Diagnostics.Process.Start("regedit.exe")




    End Sub

    ''' <summary>
    ''' Returns True when str can be resolved by one of these checks, tried in order. A name with a
    ''' dot must exist as a file in one of the AllPaths folders; a name without one is tried with
    ''' extensions. Next comes an App Paths entry pointing at an existing file, then an HKCR
    ''' Applications key. After that, each space-, semicolon- or comma-separated token is tested
    ''' with CheckInSysPath2. Last come two shape heuristics.
    ''' </summary>
    Function CheckInSysPath(ByVal [str] As String) As Boolean
        On Error Resume Next

        Dim i As Integer

        CheckInSysPath = False
        ' InStr returns the dot's position, and any nonzero position counts as true.
        If InStr([str], ".") Then
            For i = 0 To UBound(AllPaths)
                If InitFileEX2(CorectStr(AllPaths(i) & "\" & [str])) Then
                    CheckInSysPath = True
                    Exit Function
                End If
            Next i
        Else
            For i = 0 To UBound(AllPaths)
                If CheckWithExtension(AllPaths(i) & "\" & [str]) Then
                    CheckInSysPath = True
                    Exit Function
                End If
            Next i
        End If

        ' Err2 receives GetRegValue's status, and the App Paths value is used only when Err2 stays
        ' 0.
        Dim NameRegPath As String = ""
        Dim Err2 As Integer = 0

        If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & [str]) Then
            NameRegPath = ""
            NameRegPath = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & [str], "", Err2)
            If Err2 = 0 Then
                If Trim(NameRegPath) = "" Then
                Else

                    ' Accepts the App Paths target either exactly as stored or with ".exe"
                    ' appended.
                    If (InitFileEX2(CorectStr(Trim(NameRegPath))) = True) Or (InitFileEX2(CorectStr(Trim(NameRegPath & ".exe"))) = True) Then
                        CheckInSysPath = True
                        Exit Function
                    End If

                End If
            End If
        End If
        ' The Applications key's presence alone is enough. The splitting checks in the Else branch
        ' run only when that key is absent.
        If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Applications\" + [str]) Then

            CheckInSysPath = True

        Else

            If CheckInSysPath = False Then

                Dim tmpNames() As String
                NameRegPath = [str]
                ' Example: "rundll32 shell32.dll,Control_RunDLL" split on spaces skips "rundll32"
                ' in any letter case and tests "shell32.dll,Control_RunDLL". The comma pass below
                ' tests "rundll32 shell32.dll" and "Control_RunDLL".
                tmpNames = Split(NameRegPath, " ")

                For i = 0 To UBound(tmpNames)
                    If Trim(tmpNames(i)) = "" Then
                    Else
                        If LCase(tmpNames(i)) <> LCase("RunDll32") Then 'runDll32
                            If CheckInSysPath2(tmpNames(i)) = True Then
                                CheckInSysPath = True
                                Exit Function
                            End If

                        End If
                    End If
                Next i
            End If
            If CheckInSysPath = False Then

                Dim tmpNames() As String
                NameRegPath = [str]
                tmpNames = Split(NameRegPath, ";")

                For i = 0 To UBound(tmpNames)
                    If Trim(tmpNames(i)) = "" Then
                    Else
                        If LCase(tmpNames(i)) <> LCase("RunDll32") Then 'runDll32
                            If CheckInSysPath2(tmpNames(i)) = True Then
                                CheckInSysPath = True
                                Exit Function
                            End If

                        End If
                    End If
                Next i
            End If
            If CheckInSysPath = False Then

                Dim tmpNames() As String
                NameRegPath = [str]
                tmpNames = Split(NameRegPath, ",")

                For i = 0 To UBound(tmpNames)
                    If Trim(tmpNames(i)) = "" Then
                    Else
                        If LCase(tmpNames(i)) <> LCase("RunDll32") Then 'runDll32
                            If CheckInSysPath2(tmpNames(i)) = True Then
                                CheckInSysPath = True
                                Exit Function
                            End If

                        End If
                    End If
                Next i
            End If
            If CheckInSysPath = False Then


                If InStr([str], ".") Then
                    Dim HaveKnownEx As Integer = 0
                    ' If any AllEx entry occurs anywhere in str, it is treated as naming a file
                    ' and is not accepted here. A dotted string matching none of them is accepted
                    ' as it is.
                    For p4 As Integer = 0 To UBound(AllEx)
                        If InStr([str], AllEx(p4)) Then HaveKnownEx = 1 : Exit For
                    Next p4

                    If HaveKnownEx = 0 Then
                        CheckInSysPath = True
                        Exit Function
                    End If
                End If
            End If
            If CheckInSysPath = False Then
                ' Accepts strings longer than five characters that have a backslash at or after
                ' position 4 and no drive prefix. "system32\foo.dll" passes, because characters
                ' 2–3 are "ys", while "C:\x\y.dll" does not.
                If Len([str]) > 5 Then

                    If InStr(4, str, "\") Then
                        If Not Mid([str], 2, 2) = ":\" Then
                            CheckInSysPath = True
                        End If
                    End If
                End If
            End If
        End If

    End Function


End Class
