Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Drives the program's dialogs on its own thread through App.Run, then checks the registry, the
''' files and the lists from the test thread; each test removes what it made in Finally, even when
''' an assertion fails.
''' </summary>
Public Class DialogsTests
    ''' <summary>
    ''' Read under HKCU, where the Form4 test expects its new value and removes it afterwards.
    ''' </summary>
    Private Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    ''' <summary>
    ''' A test-only entry under HKCU; its last segment, lowercased, is what the tests look for in
    ''' the program's records and in the backup.
    ''' </summary>
    Private Const UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\WinAppTestsDialogs"

    ''' <summary>
    ''' Tab 5, toolbar Delete opens Form3 for the selected entry; Yes backs it up, deletes the key
    ''' and drops it from ListView5 and VirtualLVUninstallM.
    ''' </summary>
    <Fact>
    Public Sub Form3YesBacksUpAndDeletesTheUninstallEntry()
        ' Created and closed before App.Run, so that UninstallManagers finds the entry when it
        ' rescans.
        Dim k As RegistryKey = Registry.CurrentUser.CreateSubKey(UninstallKey)
        k.SetValue("DisplayName", "WinAppTests Dialogs")
        k.SetValue("UninstallString", "/bin/true")
        k.Close()
        ' Set inside the lambda on the program's thread and read after it; while it stays empty,
        ' Finally skips the file delete.
        Dim backup As String = ""
        Try
            Dim left As String() = App.Run(Function()
                                               App.Form1.UninstallManagers()
                                               ' First throws if the scan did not record the entry,
                                               ' which fails the test before anything is deleted.
                                               Dim rec As String = App.Form1.VirtualLVUninstallM.Cast(Of String)().First(Function(r) r.ToLower().Contains("winapptestsdialogs"))
                                               ' The tenth field of the record, split on the
                                               ' program's separator, is used as the key path: it
                                               ' names the list row and becomes the current
                                               ' uninstall selection that Form3 acts on.
                                               Dim keyPath As String = Split(rec, "-.-+/‡¦‡\+-.-")(9)
                                               ' The row is added by hand so that the final check
                                               ' can show Form3 dropped it from ListView5 by its
                                               ' Name.
                                               App.Form1.ListView5.Items.Add(New ListViewItem("WinAppTests Dialogs") With {.Name = keyPath})
                                               CurentUninstallS = keyPath
                                               CurentUninstallNameS = "WinAppTests Dialogs"
                                               SettingAPP(26) = "1"
                                               Dim f As Form3 = Global.WindowsApplication1.My.MyProject.Forms.Form3
                                               f.Show()
                                               ' PerformClick runs the handler at once on this
                                               ' thread, so the deletion and the backup are done
                                               ' before the lists are read.
                                               f.Button1.PerformClick()
                                               ' Read after the click, when it names the backup
                                               ' just written; backslashes become slashes for the
                                               ' file calls below.
                                               backup = Replace(vBackUPpath, "\", "/")
                                               ' Records and row Names are merged into one array,
                                               ' so a single DoesNotContain covers both lists.
                                               Return App.Form1.VirtualLVUninstallM.Cast(Of String)().Concat(App.Form1.ListView5.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name)).ToArray()
                                           End Function)
            ' OpenSubKey gives Nothing for a missing key, so this shows the program deleted it.
            Assert.Null(Registry.CurrentUser.OpenSubKey(UninstallKey))
            Assert.Contains("winapptestsdialogs", File.ReadAllText(backup).ToLower())
            Assert.DoesNotContain(left, Function(r) r.ToLower().Contains("winapptestsdialogs"))
        Finally
            ' False raises no error when the key is already gone, which is the normal case when
            ' the test passes.
            Registry.CurrentUser.DeleteSubKeyTree(UninstallKey, False)
            If backup <> "" AndAlso File.Exists(backup) Then File.Delete(backup)
        End Try
    End Sub

    ''' <summary>
    ''' Fills Form4 with a name and a command, picks the first ComboBox entry and clicks Button1;
    ''' the value must reach the Run key and appear in ListView4.
    ''' </summary>
    <Fact>
    Public Sub Form4AddsARunValueThatTheStartUpListShows()
        Try
            Dim listed As Boolean = App.Run(Function()
                                                Dim f As Form4 = Global.WindowsApplication1.My.MyProject.Forms.Form4
                                                f.Show()
                                                f.TextBox1.Text = "WinAppTestsDialogs"
                                                f.TextBox2.Text = "/bin/true"
                                                f.ComboBox1.SelectedIndex = 0
                                                f.Button1.PerformClick()
                                                Return App.Form1.ListView4.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "WinAppTestsDialogs")
                                            End Function)
            Assert.Equal("/bin/true", Registry.CurrentUser.OpenSubKey(RunKey).GetValue("WinAppTestsDialogs"))
            Assert.True(listed)
        Finally
            ' With ?. and False, a missing Run key or value raises nothing here.
            Registry.CurrentUser.OpenSubKey(RunKey, True)?.DeleteValue("WinAppTestsDialogs", False)
        End Try
    End Sub

    ''' <summary>Data\ProductKey where GetSettings reads it (LPatch).</summary>
    Private Shared Function ProductKeyFile() As String
        Dim p As String = Replace(App.Run(Function() LPatch), "\", "/")
        If File.Exists(p) Then Return File.ReadAllText(p)
        ' Nothing when the file is absent, so the before and after values still compare equal.
        Return Nothing
    End Function

    ''' <summary>
    ''' Types a product key that the check refuses into the dialog, registers, and sees the refusal
    ''' text and Data\ProductKey as it was.
    ''' </summary>
    Private Shared Sub AssertRefused(ByVal dialog As Func(Of Form), ByVal fields As Func(Of Form, TextBox()), ByVal go As Func(Of Form, Button), ByVal result As Func(Of Form, Label), ByVal refusal As Integer)
        ' Taken before the dialog opens; equality at the end shows the refused key wrote nothing.
        Dim before As String = ProductKeyFile()
        Dim shown As String = App.Run(Function()
                                          ' dialog() runs on the program's thread, so it may also
                                          ' fill extra fields, as the Form17 test does.
                                          Dim f As Form = dialog()
                                          f.Show()
                                          ' fields must give at least three boxes, filled in this
                                          ' order.
                                          fields(f)(0).Text = "WinAppTests"
                                          fields(f)(1).Text = "tests@example.invalid"
                                          fields(f)(2).Text = "ABCDE-12345-FGHIJ-67890"
                                          go(f).PerformClick()
                                          ' Read before Close, while the label still holds what
                                          ' the click wrote.
                                          Dim text As String = result(f).Text
                                          f.Close()
                                          Return text
                                      End Function)
        ' The expected text comes from the program's language table by its index, so the check
        ' holds for any loaded translation.
        Assert.Equal(App.Run(Function() LanguageBD(refusal)), shown)
        Assert.Equal(before, ProductKeyFile())
    End Sub

    <Fact>
    Public Sub Form10RefusesAKeyTheCheckRefusesAndWritesNothing()
        ' Form10's default instance; Label5 shows the result, and 251 is the index of its expected
        ' refusal text.
        AssertRefused(Function() Global.WindowsApplication1.My.MyProject.Forms.Form10,
                      Function(f) {CType(f, Form10).TextBox1, CType(f, Form10).TextBox2, CType(f, Form10).TextBox3},
                      Function(f) CType(f, Form10).Button1, Function(f) CType(f, Form10).Label5, 251)
    End Sub

    <Fact>
    Public Sub Form17RefusesAKeyTheCheckRefusesAndWritesNothing()
        ' Form17 also gets a 40-character hex value in TextBox5 before the shared steps; Label7
        ' and index 432 serve as its result label and refusal text.
        AssertRefused(Function()
                          Dim f As Form17 = Global.WindowsApplication1.My.MyProject.Forms.Form17
                          f.TextBox5.Text = "0123456789ABCDEF0123456789ABCDEF01234567"
                          Return f
                      End Function,
                      Function(f) {CType(f, Form17).TextBox1, CType(f, Form17).TextBox2, CType(f, Form17).TextBox3},
                      Function(f) CType(f, Form17).Button1, Function(f) CType(f, Form17).Label7, 432)
    End Sub

    ''' <summary>The hardware half of the check refuses a hardware key that nothing of this computer gives.</summary>
    <Fact>
    Public Sub HardwareCheckRefusesAForeignHardwareKey()
        ' CheckHardware must return False for a hardware key that this machine does not produce;
        ' the second argument is a fixed sample key.
        Assert.False(App.Run(Function() CheckHardware("NOTAHARDWAREKEY", "ABCDE-12345")))
    End Sub
End Class
