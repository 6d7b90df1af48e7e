Imports System.IO
Imports System.Net
Imports System.Reflection

Public Class UpdateTests
    ''' <summary>The update check's worker thread (Update.T77), Nothing while no check runs.</summary>
    Private Shared ReadOnly CheckThread As FieldInfo = GetType(Form1).Assembly.GetType("WindowsApplication1.Update").GetField("T77", BindingFlags.NonPublic Or BindingFlags.Static)
    ''' <summary>The stand-in server's folder: Serve fills it, and its download/UPD files are what is served.</summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "UpdateTestsRoot")

    ''' <summary>
    ''' Serves the given files (name under download/UPD, contents) from the stand-in update server and
    ''' points the program's web requests at it, as http_proxy does in a run. It first lets the start's
    ''' automatic check (Timer7) end and, as the Help menu does, marks an update window as open
    ''' (ShowUPDwindow), so Timer8 opens no Form13 of its own. Dispose to undo.
    ''' </summary>
    Friend Shared Function Serve(ByVal files As Dictionary(Of String, Byte())) As IDisposable
        App.WaitFor(Function() Not App.Form1.Timer7.Enabled AndAlso CheckThread.GetValue(Nothing) Is Nothing)
        ShowUPDwindow = 1
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Directory.CreateDirectory(Path.Combine(Root, "download", "UPD"))
        For Each f In files
            File.WriteAllBytes(Path.Combine(Root, "download", "UPD", f.Key), f.Value)
        Next
        Dim server As Sockets.TcpListener = UpdateServer.Start(Root, 0)
        Dim before As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(server.LocalEndpoint, IPEndPoint).Port & "/")
        Return New Undo(Sub()
                            WebRequest.DefaultWebProxy = before
                            server.Stop()
                            Directory.Delete(Root, True)
                            ShowUPDwindow = 0
                        End Sub)
    End Function

    Private Class Undo
        Implements IDisposable
        Private ReadOnly Work As Action
        Sub New(ByVal work As Action)
            Me.Work = work
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Work()
        End Sub
    End Class

    ''' <summary>UTF-16 text, as the update server's .txt files are read.</summary>
    Friend Shared Function Utf16(ByVal s As String) As Byte()
        Return Text.Encoding.Unicode.GetPreamble().Concat(Text.Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    ''' <summary>Clicks Form13's "update now" link (on the program's thread) as a user would.</summary>
    Friend Shared Sub ClickUpdateNow(ByVal f As Form13)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.LinkLabel1, {New LinkLabelLinkClickedEventArgs(f.LinkLabel1.Links(0))})
    End Sub

    ''' <summary>
    ''' The server has version 9.9.9.9 and a file list naming one file that differs from the local
    ''' copy: the check from the Help menu takes the new version and the file, Form13 shows both, and
    ''' "update now" writes the served bytes over the local file.
    ''' </summary>
    <Fact>
    Public Sub CheckFindsTheNewVersionAndUpdateNowReplacesTheFile()
        Dim local As String = Path.Combine(AppPath(), "UpdTest.txt")
        Dim served As Byte() = Text.Encoding.ASCII.GetBytes("new contents")
        File.WriteAllText(local, "old")
        Dim md5 As String = String.Concat(System.Security.Cryptography.MD5.Create().ComputeHash(served).Select(Function(b) b.ToString("X2")))
        Using Serve(New Dictionary(Of String, Byte()) From {{"LastVer.txt", Utf16("9.9.9.9")}, {"LastVerNews.txt", Utf16("news")},
                                                           {"LastVerFile.txt", Utf16("UpdTest.txt|1 Kb|" & md5)}, {"UpdTest.txt.update", served}})
            ' The menu item opens Form13 as a modal dialog, which runs on while the test goes on.
            App.Run(Sub() App.Form1.BeginInvoke(New Action(AddressOf App.Form1.CheckUpdateToolStripMenuItem.PerformClick)))
            Dim shown As Func(Of Form13) = Function() Application.OpenForms.OfType(Of Form13)().FirstOrDefault()
            Assert.True(App.WaitFor(Function() shown() IsNot Nothing AndAlso shown().ListView1.Items.Count > 0, 30))
            Dim seen As String() = App.Run(Function() {LastVerOriginal, shown().Label5.Text, shown().ListView1.Items(0).Text})
            Assert.Equal("9.9.9.9", seen(0))
            Assert.EndsWith("9.9.9.9", seen(1))
            Assert.Equal("UpdTest.txt", seen(2))

            App.Run(Sub() ClickUpdateNow(shown()))
            Dim written As Boolean = App.WaitFor(Function() File.ReadAllBytes(local).SequenceEqual(served), 30)
            App.Run(Sub() shown().Close())
            File.Delete(local)
            Assert.True(written)
        End Using
    End Sub

    ''' <summary>
    ''' A server version that is older than the program's 5.1.4.0 but has a part with more digits
    ''' (5.0.10.0) is no update.
    ''' </summary>
    <Fact>
    Public Sub CheckTakesNoOlderVersionForAnUpdate()
        Using Serve(New Dictionary(Of String, Byte()) From {{"LastVer.txt", Utf16("5.0.10.0")}, {"LastVerNews.txt", Utf16("news")}, {"LastVerFile.txt", Utf16("UpdTest.txt|1 Kb|00")}})
            App.Run(Sub() StartCheckUpdate())
            Assert.True(App.WaitFor(Function() CheckThread.GetValue(Nothing) Is Nothing))
            Assert.Equal("5.0.10.0", LastVerOriginal)
            Assert.Equal(0, NeedUPD)
        End Using
    End Sub

    ''' <summary>
    ''' "Update now" with two files, the first of which the server loses between the size check and its
    ''' download: the failed file gets its old copy back and the update stops there, so the second file
    ''' keeps its copy and no .old is left beside it.
    ''' </summary>
    <Fact>
    Public Sub UpdateStopsAtAFileThatFailsToDownload()
        Dim bad As String = Path.Combine(AppPath(), "UpdBad.txt")
        Dim good As String = Path.Combine(AppPath(), "UpdGood.txt")
        File.WriteAllText(bad, "old bad")
        File.WriteAllText(good, "old good")
        Dim field As Func(Of String, FieldInfo) = Function(name) GetType(Form13).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
        Using Serve(New Dictionary(Of String, Byte()) From {{"UpdBad.txt.update", {1, 2, 3}}, {"UpdGood.txt.update", {4, 5, 6}}})
            FormUPDloadType = 0
            NeedUPD = 1
            Update.items.Clear()
            Update.items.Add(New ListViewItem("UpdBad.txt"))
            Update.items.Add(New ListViewItem("UpdGood.txt"))
            Dim f As Form13 = App.Run(Function() Global.WindowsApplication1.My.MyProject.Forms.Form13)
            ' The downloads wait for this thread after the size check, and the served file is gone by then.
            App.Run(Sub()
                        f.Show()
                        ClickUpdateNow(f)
                        Dim limit As Date = Now.AddSeconds(30)
                        Do While CLng(field("AllFileSizeWeb").GetValue(f)) < 6 AndAlso Now < limit
                            Threading.Thread.Sleep(50)
                        Loop
                        File.Delete(Path.Combine(Root, "download", "UPD", "UpdBad.txt.update"))
                    End Sub)
            Dim ended As Boolean = App.WaitFor(Function() field("T771").GetValue(f) Is Nothing, 30)
            App.Run(Sub() f.Dispose())
            Dim seen As String() = {File.ReadAllText(bad), File.ReadAllText(good), File.Exists(good & ".old").ToString()}
            For Each name In {bad, bad & ".old", good, good & ".old"}
                File.Delete(name)
            Next
            Assert.True(ended)
            Assert.Equal({"old bad", "old good", "False"}, seen)
        End Using
    End Sub

    ''' <summary>
    ''' An update carrying the program's own file, as the program's own process runs it (the helper is
    ''' started under the program's file name): the new file stands under the program's name and the
    ''' running one is kept as .exe.old.
    ''' </summary>
    <Fact>
    Public Sub UpdateNowReplacesTheProgramsOwnFile()
        Dim name As String = Path.GetFileName(GetType(Form1).Assembly.Location)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "UpdateTestsApp")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim served As Byte() = Text.Encoding.ASCII.GetBytes("new program")
        Try
            File.Copy(Path.Combine(AppPath(), "UpdateHarness.exe"), Path.Combine(dir, name))
            ' Loaded from a copy under another name, so the only file under the program's name is the one the update renames.
            Dim program As String = Path.Combine(dir, "Program.bin")
            File.Copy(Path.Combine(AppPath(), name), program)
            Using Serve(New Dictionary(Of String, Byte()) From {{name & ".update", served}})
                Dim start As New ProcessStartInfo("mono", """" & Path.Combine(dir, name) & """ """ & program & """ """ & name & """") With {.UseShellExecute = False}
                start.EnvironmentVariables("http_proxy") = CType(WebRequest.DefaultWebProxy, WebProxy).Address.ToString()
                ' The program's libraries are found where it was built.
                start.EnvironmentVariables("MONO_PATH") = AppPath()
                Using child As Process = Process.Start(start)
                    Assert.True(child.WaitForExit(60000))
                End Using
            End Using
            Assert.Equal(served, File.ReadAllBytes(Path.Combine(dir, name)))
            Assert.True(File.Exists(Path.Combine(dir, name & ".old")))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
