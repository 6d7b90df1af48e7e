Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>The slips of issue 14, each through the job it sits on.</summary>
Public Class SlipsTests
    ''' <summary>
    ''' Form13 "update now" after an earlier download of the same window failed (ErrDownload left at 1),
    ''' with a listed file the server does not have and one over 20 MB: the missing file is skipped,
    ''' the big one arrives whole and its .old copy is removed.
    ''' </summary>
    <Fact>
    Public Sub UpdateNowSkipsMissingFilesAndTakesBigOnesAfterAFailure()
        Dim local As String = Path.Combine(AppPath(), "UpdBig.bin")
        Dim served(21 * 1024 * 1024) As Byte
        served(served.Length - 1) = 7
        File.WriteAllText(local, "old")
        Using UpdateTests.Serve(New Dictionary(Of String, Byte()) From {{"UpdBig.bin.update", served}})
            FormUPDloadType = 0
            NeedUPD = 1
            Update.items.Clear()
            Update.items.Add(New ListViewItem("UpdMissing.txt"))
            Update.items.Add(New ListViewItem("UpdBig.bin"))
            App.Run(Sub()
                        Dim f As Form13 = Global.WindowsApplication1.My.MyProject.Forms.Form13
                        f.Show()
                        GetType(Form13).GetField("ErrDownload", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, 1)
                        UpdateTests.ClickUpdateNow(f)
                    End Sub)
            Dim done As Boolean = App.WaitFor(Function() File.Exists(local) AndAlso New FileInfo(local).Length = served.Length AndAlso Not File.Exists(local & ".old") AndAlso File.ReadAllBytes(local).SequenceEqual(served), 60)
            App.Run(Sub() Global.WindowsApplication1.My.MyProject.Forms.Form13.Dispose())
            File.Delete(local)
            File.Delete(local & ".old")
            Assert.True(done)
        End Using
    End Sub

    ''' <summary>
    ''' A registry walk split over 2, 3 or 4 threads from a key with one or two subkeys finds them,
    ''' and every key below them, whatever their place in the subkey lists.
    ''' </summary>
    <Theory>
    <InlineData(3, "")>
    <InlineData(4, "")>
    <InlineData(2, "\b")>
    Public Sub ThreadedSearchVisitsEverySubkey(ByVal threads As Integer, ByVal start As String)
        Const root As String = "Software\WinAppTests\Threads"
        For Each k In {"a\a1", "a\a2", "b\b1"}
            Registry.CurrentUser.CreateSubKey(root & "\" & k).Close()
        Next
        Try
            Dim found As New List(Of String)
            Dim search As New VReg With {.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER, .SubKey = root & start, .SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME,
                                         .SearchString = "", .RecurseSearch = True, .SearchWithoutValue = True, .SearchThreadCount = threads}
            AddHandler search.SearchFound, Sub(r, k, n, v, w, t)
                                               SyncLock found
                                                   found.Add(LCase(Mid(k, Len(root & start) + 2)))
                                               End SyncLock
                                           End Sub
            search.DoSearch()
            found.Sort()
            Assert.Equal(If(start = "", {"a", "a\a1", "a\a2", "b", "b\b1"}, {"b1"}), found.ToArray())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(root, False)
        End Try
    End Sub

    ''' <summary>
    ''' The first visit to the uninstall tab builds the list; an entry whose key is then gone leaves
    ''' both the list and the collection behind it on the next Timer2 tick.
    ''' </summary>
    <Fact>
    Public Sub UninstallTabFirstVisitListsAndDropsVanishedEntries()
        Const key As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\WinAppTestsSlips"
        ' Tab clicks count only once loading is finished.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(key)
        k.SetValue("DisplayName", "WinAppTests Slips")
        k.SetValue("UninstallString", "/bin/true")
        k.Close()
        Try
            Dim mine As Func(Of Boolean) = Function() Form1.VirtualLVUninstallM.Cast(Of String)().Any(Function(r) r.ToLower().Contains("winapptestsslips"))
            Dim listed As Boolean = App.Run(Function()
                                                Form1.VirtualLVUninstallM = Nothing
                                                Form1.TabControl1.SelectedIndex = 5
                                                GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form1.TabControl1, {EventArgs.Empty})
                                                Return mine()
                                            End Function)
            Assert.True(listed)
            Registry.CurrentUser.DeleteSubKeyTree(key)
            Dim kept As Boolean = App.Run(Function()
                                              GetType(Timer).GetMethod("OnTick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form1.Timer2, {EventArgs.Empty})
                                              Return mine()
                                          End Function)
            Assert.False(kept)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(key, False)
        End Try
    End Sub

    ''' <summary>
    ''' An ignore entry added to the open Form7 list keeps its type in the row's Tag (which Form7
    ''' writes back to the file), and a line of the file with an unknown type shows no type text.
    ''' </summary>
    <Fact>
    Public Sub IgnoreListRowsKeepTheirOwnType()
        Dim file1 As String = Path.Combine(Path.GetTempPath(), "WinAppTestsIgnore.joyo")
        Dim rows As String() = App.Run(Function()
                                           Dim list As ListView = Global.WindowsApplication1.My.MyProject.Forms.Form7.ListView1
                                           list.Items.Clear()
                                           AddInIgnore(file1, "HKEY_CURRENT_USER\Software\WinAppTests", "2", True, True, 0)
                                           Dim tag As String = list.Items(0).Tag
                                           File.WriteAllText(file1, "k1‡¦‡1" & Environment.NewLine & "k2‡¦‡9" & Environment.NewLine, Text.Encoding.Unicode)
                                           list.Items.Clear()
                                           GetIgnore(file1, IgnoredLoad.InListView, 0)
                                           Return {tag, list.Items(0).SubItems(1).Text, list.Items(1).SubItems(1).Text}
                                       End Function)
        File.Delete(file1)
        Assert.Equal({"2", "Key", ""}, rows)
    End Sub

    ''' <summary>A path with a %LCID% folder counts as present when the part before it exists.</summary>
    <Fact>
    Public Sub PathWithLcidFolderCountsWhenItsBaseExists()
        Assert.True(App.Run(Function() Form1.CheckPLUS(AppPath().TrimEnd("/"c) & "\%LCID%\x.dll")))
    End Sub
End Class
