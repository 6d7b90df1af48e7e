Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Public Class OneClickTests
    Private Const RegeditKey As String = "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"

    ''' <summary>
    ''' A double-click on a registry result writes its key as regedit's LastKey; regedit itself is
    ''' missing here, which the program must survive.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickOnResultSetsRegeditLastKey()
        Const Found As String = "HKEY_CURRENT_USER\Software\WinAppTests\oneclick"
        Dim saved As Object = Registry.GetValue("HKEY_CURRENT_USER\" & RegeditKey, "LastKey", Nothing)
        Try
            App.Run(Sub()
                        Dim lv As ListView = App.Form1.ListView1
                        Dim row As ListViewItem = lv.Items.Add("Value")
                        row.SubItems.AddRange({"Data", Found})
                        row.Selected = True
                        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, {New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)})
                        lv.Items.Remove(row)
                    End Sub)
            Assert.Equal(Found, Registry.GetValue("HKEY_CURRENT_USER\" & RegeditKey, "LastKey", Nothing))
        Finally
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(RegeditKey)
                If saved Is Nothing Then k.DeleteValue("LastKey", False) Else k.SetValue("LastKey", saved)
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' One-click mode with the user's own selection (a broken FileExts entry in the registry, a .tmp
    ''' file in the user's Temp) and a one-second countdown: the scans fill the lists, the countdown
    ''' cleans both, and after Form6 closes the unregistered copy shows its notice (ExtF1 = 8).
    ''' </summary>
    <Fact>
    Public Sub OneClickScansCountsDownAndCleans()
        Const ExtKey As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.winapponeclick"
        ' The program makes its Backup folder while it loads.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(ExtKey & "\OpenWithProgids")
            k.SetValue("WinAppTests.NoSuchProgId", "")
        End Using
        Dim conf As String = AppPath() & "Data\Config.set"
        Dim savedConf As Byte() = If(File.Exists(conf), File.ReadAllBytes(conf), Nothing)
        Dim backups As String() = Directory.GetFiles(AppPath() & "Backup")
        Dim settings As String() = CType(SettingAPP.Clone(), String())
        Try
            DiskCleanerTests.WithScannedTemp(
                Sub(tmpFile, logFile)
                    ' Registry category 10 (history) only, no history scan, auto delete after 1 s, no rescan.
                    For i As Integer = 4 To 15
                        SettingAPP(i) = If(i = 10, "1", "0")
                    Next
                    SettingAPP(28) = "1" : SettingAPP(29) = "1" : SettingAPP(30) = "0"
                    SettingAPP(31) = "1" : SettingAPP(33) = "1" : SettingAPP(34) = "0"
                    App.Run(Sub()
                                ' A registry scan that returned early (deep scan locked) leaves
                                ' NowAutoScanRun set, and one-click would first ask to stop it.
                                GetType(Form1).GetField("NowAutoScanRun", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App.Form1, False)
                                App.Form1.BeginInvoke(New Action(Sub() App.Form1.Start1Click()))
                            End Sub)
                    Assert.True(App.WaitFor(Function() Global.WindowsApplication1.My.MyProject.Forms.Form6.Visible))
                    ' Form6's Start button is behind the random feature lock of the unregistered copy,
                    ' so its routine is called as the button does; preset 2 keeps the selection above.
                    Dim found As Integer() = App.Run(Function()
                                                         Global.WindowsApplication1.My.MyProject.Forms.Form6.ComboBox9.SelectedIndex = 2
                                                         AutoScanOk = 0
                                                         App.Form1.StartFullOneClik()
                                                         Return {App.Form1.ListView1.Items.Count, App.Form1.ListView9.Items.Count, CurAutoOperation}
                                                     End Function)
                    Assert.Equal({1, 1, 1}, found)
                    Assert.True(App.WaitFor(Function() Global.WindowsApplication1.My.MyProject.Forms.Form6.Label2.Text = LanguageBD(242), 30))
                    Assert.False(File.Exists(tmpFile))
                    Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(ExtKey & "\OpenWithProgids")
                        Assert.Null(k.GetValue("WinAppTests.NoSuchProgId"))
                    End Using
                    App.Run(Sub() Global.WindowsApplication1.My.MyProject.Forms.Form6.Button1.PerformClick())
                    Assert.True(App.CloseRegistrationDialog())
                    Assert.Equal(8, ExtF1)
                    Assert.True(App.WaitFor(Function() App.Form1.Visible))
                End Sub, False)
        Finally
            SettingAPP = settings
            If savedConf Is Nothing Then File.Delete(conf) Else File.WriteAllBytes(conf, savedConf)
            For Each f As String In Directory.GetFiles(AppPath() & "Backup").Except(backups)
                File.Delete(f)
            Next
            Try
                Registry.CurrentUser.DeleteSubKeyTree(ExtKey, False)
            Catch ex As DirectoryNotFoundException
                ' Mono's registry can still hand out a key whose folder is already gone from disk.
            End Try
        End Try
    End Sub
End Class
