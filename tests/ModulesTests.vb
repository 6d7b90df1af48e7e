Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

Public Class ModulesTests
    Private Const ExplorerKey As String = "Software\Microsoft\Windows\CurrentVersion\Explorer"

    ''' <summary>
    ''' Runs Form1's GetSettings again; the registration dialogs it shows (the licence check stays
    ''' unpassed) are closed unanswered.
    ''' </summary>
    Private Sub RunGetSettings()
        Dim done As Boolean = False
        Dim closer As New Thread(Sub()
                                     Do Until done
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             If TypeOf f Is Form10 AndAlso f.Visible Then f.BeginInvoke(New Action(AddressOf f.Close))
                                         Next
                                         Thread.Sleep(200)
                                     Loop
                                 End Sub)
        closer.IsBackground = True
        closer.Start()
        Try
            App.Run(Sub() GetType(Form1).GetMethod("GetSettings", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App.Form1, Nothing))
        Finally
            done = True
            closer.Join()
        End Try
    End Sub

    ''' <summary>"Back up history before deleting" in the settings window (Form14's default instance).</summary>
    Private Shared ReadOnly Property HistoryBackupBox As CheckBox
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form14.CheckBox25
        End Get
    End Property

    <Fact>
    Public Sub SettingSavedInSettingsWindowIsReadBackByGetSettings()
        Dim conf As String = AppPath() & "Data\Config.set"
        Dim savedConf As Byte() = If(File.Exists(conf), File.ReadAllBytes(conf), Nothing)
        Dim savedDisks As String() = CType(ScanDiskList.Clone(), String())
        Dim savedFlag As String = SettingAPP(23)
        Dim wasChecked As Boolean = App.Run(Function() HistoryBackupBox.Checked)
        Try
            App.Run(Sub()
                        HistoryBackupBox.Checked = True
                        HistoryBackupBox.Checked = False
                    End Sub)
            SettingAPP(23) = "1"
            RunGetSettings()
            Assert.Equal("0", SettingAPP(23))
        Finally
            App.Run(Sub() HistoryBackupBox.Checked = wasChecked)
            If savedConf Is Nothing Then File.Delete(conf) Else File.WriteAllBytes(conf, savedConf)
            ScanDiskList = savedDisks
            SettingAPP(23) = savedFlag
        End Try
    End Sub

    ''' <summary>
    ''' A translation in Data\Language is listed in the settings under its name; choosing it
    ''' relabels the main window and saves that name.
    ''' </summary>
    <Fact>
    Public Sub LanguageChosenInSettingsIsAppliedAndSavedByName()
        Dim conf As String = AppPath() & "Data\Config.set"
        Dim savedConf As Byte() = If(File.Exists(conf), File.ReadAllBytes(conf), Nothing)
        ' GetSettings lists AppPath() & "\Data\Language", the language is read from LangPath: the
        ' same folder, but under the test host AppPath() has no trailing separator.
        Dim lngs As String() = {AppPath() & "\Data\Language\Testish.lng", LangPath & "\Testish.lng"}
        For Each lng As String In lngs
            Directory.CreateDirectory(Replace(lng, "\Testish.lng", ""))
            File.WriteAllText(lng, "[Translate]" & vbCrLf & "229=Testish rescue" & vbCrLf)
        Next
        Try
            RunGetSettings()
            Dim caption As String = App.Run(Function()
                                                Global.WindowsApplication1.My.MyProject.Forms.Form14 = Nothing
                                                Dim f As Form14 = Global.WindowsApplication1.My.MyProject.Forms.Form14
                                                f.Show()
                                                f.ComboBox6.SelectedItem = "Testish"
                                                Return App.Form1.ToolStripMenuItem5.Text
                                            End Function)
            Assert.Equal("Testish rescue", caption)
            Assert.Equal("Testish", sGetINI(conf, "Language", "Name", ""))
        Finally
            App.Run(Sub()
                        Dim f As Form14 = Global.WindowsApplication1.My.MyProject.Forms.Form14
                        f.ComboBox6.SelectedItem = "English [Default]"
                        f.Close()
                    End Sub)
            For Each lng As String In lngs
                File.Delete(lng)
            Next
            If savedConf Is Nothing Then File.Delete(conf) Else File.WriteAllBytes(conf, savedConf)
        End Try
    End Sub

    ''' <summary>
    ''' Clicks the column header of the uninstall list over three rows and returns the names in
    ''' the order shown; the column was sorted descending before, so the click sorts ascending.
    ''' </summary>
    Private Function ClickUninstallColumn(ByVal column As Integer) As String()
        Return App.Run(Function()
                           Dim lv As ListView = App.Form1.ListView5
                           Dim saved As ListViewItem() = lv.Items.Cast(Of ListViewItem)().ToArray()
                           Try
                               lv.Items.Clear()
                               For Each row As Object() In {New Object() {"Gamma", New Date(2019, 9, 5), 900}, New Object() {"alpha", New Date(2021, 7, 1), 20}, New Object() {"Beta", New Date(2020, 2, 1), 3000}}
                                   Dim itm As ListViewItem = lv.Items.Add(CStr(row(0)))
                                   itm.SubItems.Add("Publisher")
                                   itm.SubItems.Add(CStr(row(1)))
                                   ' Size text as the uninstall scan shows it, the size in KB in the tag.
                                   itm.SubItems.Add(GetSize(CInt(row(2)) * 1024)).Tag = CStr(row(2))
                                   itm.SubItems.Add("1.0")
                               Next
                               CType(lv.Columns(column), ColHeader).ascending = False
                               GetType(ListView).GetMethod("OnColumnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, {New ColumnClickEventArgs(column)})
                               Return lv.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
                           Finally
                               lv.Items.Clear()
                               lv.Items.AddRange(saved)
                           End Try
                       End Function)
    End Function

    <Fact>
    Public Sub ColumnClickSortsTextSizeAndDateColumns()
        Assert.Equal({"alpha", "Beta", "Gamma"}, ClickUninstallColumn(0))
        Assert.Equal({"Gamma", "Beta", "alpha"}, ClickUninstallColumn(2))
        ' By the tag: the texts "20 KB", "900 KB", "2.93 MB" would give another order.
        Assert.Equal({"alpha", "Gamma", "Beta"}, ClickUninstallColumn(3))
    End Sub

    ''' <summary>
    ''' Makes (or takes) the key under HKCU and returns the path to delete afterwards: the first
    ''' part of the path that was missing, or Nothing when the key was there.
    ''' </summary>
    Private Function MakeKey(ByVal path As String) As String
        Dim parts As String() = path.Split("\"c)
        For i As Integer = 1 To parts.Length
            Dim part As String = String.Join("\", parts, 0, i)
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(part)
                If k Is Nothing Then
                    Registry.CurrentUser.CreateSubKey(path).Close()
                    Return part
                End If
            End Using
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the values (key under HKCU, name, data) in Mono's registry, runs the history scan with
    ''' only the given entries of ScanHistoryList on and passes the rows found under those keys to
    ''' work; everything is put back afterwards.
    ''' </summary>
    Private Sub WithScannedHistory(ByVal entries As Integer(), ByVal values As Object()(), ByVal work As Action(Of ListViewItem()))
        Dim made As New List(Of String)
        Dim savedChecks As String() = CType(ScanHistoryCheck.Clone(), String())
        Try
            For Each v As Object() In values
                made.Add(MakeKey(CStr(v(0))))
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(CStr(v(0)), True)
                    k.SetValue(CStr(v(1)), v(2))
                End Using
            Next
            For i As Integer = 0 To UBound(ScanHistoryCheck)
                ScanHistoryCheck(i) = If(entries.Contains(i), "1", "0")
            Next
            work(App.Run(Function()
                             App.Form1.StartHistoryScans()
                             Return App.Form1.ListView7.Items.Cast(Of ListViewItem)().Where(Function(r) values.Any(Function(v) r.SubItems(3).Text.Equals("HKEY_CURRENT_USER\" & CStr(v(0)), StringComparison.OrdinalIgnoreCase))).ToArray()
                         End Function))
        Finally
            ScanHistoryCheck = savedChecks
            ' A value is deleted only from a key that was there; Mono would write a key it was
            ' deleted from back to disk after its tree is gone.
            Dim madeKeys As String() = made.Where(Function(m) m IsNot Nothing).ToArray()
            For Each v As Object() In values
                If madeKeys.Any(Function(m) (CStr(v(0)) & "\").StartsWith(m & "\", StringComparison.OrdinalIgnoreCase)) Then Continue For
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(CStr(v(0)), True)
                    If k IsNot Nothing Then k.DeleteValue(CStr(v(1)), False)
                End Using
            Next
            For Each m As String In madeKeys
                Registry.CurrentUser.DeleteSubKeyTree(m, False)
            Next
        End Try
    End Sub

    ''' <summary>Rows as "entry|value name|data|key", sorted.</summary>
    Private Function Texts(ByVal rows As ListViewItem()) As String()
        Return rows.Select(Function(r) r.Text & "|" & r.SubItems(1).Text & "|" & r.SubItems(2).Text & "|" & r.SubItems(3).Text).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared ReadOnly MruValues As Object()() = {
        New Object() {ExplorerKey & "\RunMRU", "winapptests", "notepad winapptests\1"},
        New Object() {ExplorerKey & "\RecentDocs\.winapptests", "0", New Byte() {1, 2, 171}}}

    <Fact>
    Public Sub HistoryScanFindsRunMruAndRecentDocsValuesOnce()
        WithScannedHistory({0, 4}, MruValues,
                           Sub(rows) Assert.Equal({"Recent Docs|0|01 02 AB|HKEY_CURRENT_USER\" & ExplorerKey & "\RecentDocs\.winapptests",
                                                   "Run MRU|winapptests|notepad winapptests\1|HKEY_CURRENT_USER\" & ExplorerKey & "\RunMRU"}, Texts(rows)))
    End Sub

    ''' <summary>
    ''' Acrobat's recent files: of each subkey only the value named tDIText is listed, with its data.
    ''' </summary>
    <Fact>
    Public Sub HistoryScanListsOnlyTheNamedValueOfEachSubkey()
        Const Recent As String = "Software\Adobe\Acrobat Reader\8.0\AVGeneral\cRecentFiles\c1"
        WithScannedHistory({15}, {New Object() {Recent, "tDIText", "/C/winapptests.pdf"}, New Object() {Recent, "iPageCount", 3}},
                           Sub(rows) Assert.Equal({"Acrobat Reader|tDIText|/C/winapptests.pdf|HKEY_CURRENT_USER\" & Recent}, Texts(rows)))
    End Sub

    ''' <summary>
    ''' The history backup writes its [Data] header, appends the entry lines in UTF-16 and then
    ''' rewrites Count: the entry lines stay in the file.
    ''' </summary>
    <Fact>
    Public Sub HistoryBackupKeepsEntryLinesWhenCountIsRewritten()
        WithScannedHistory({0, 4}, MruValues,
                           Sub(rows)
                               Directory.CreateDirectory(AppPath() & "Backup")
                               Dim before As String() = Directory.GetFiles(AppPath() & "Backup")
                               Dim made As String() = {}
                               Try
                                   App.Run(Sub()
                                               For Each r As ListViewItem In App.Form1.ListView7.Items
                                                   r.Checked = rows.Contains(r)
                                               Next
                                               vBackUPpath = AppPath() & "Backup"
                                               App.Form1.CreateBackupHistoryV()
                                           End Sub)
                                   made = Directory.GetFiles(AppPath() & "Backup").Except(before).ToArray()
                                   Dim file As String = Assert.Single(made)
                                   Assert.Equal("2", sGetINI(file, "Data", "Count", ""))
                                   Assert.Contains("HKEY_CURRENT_USER\" & ExplorerKey & "\RunMRU‡¦‡winapptests‡¦‡notepad winapptests\1‡¦‡String", IO.File.ReadAllLines(file))
                               Finally
                                   For Each f As String In made
                                       IO.File.Delete(f)
                                   Next
                               End Try
                           End Sub)
    End Sub
End Class
