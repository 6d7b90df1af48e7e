Imports System.Reflection
Imports Microsoft.Win32

Public Class RegistryCleanerTests
    Private Const AppKey As String = "AppEvents\Schemes\Apps\WinAppTestsRegScan"
    Private Const SoundKey As String = AppKey & "\Event\.Current"

    ''' <summary>
    ''' Starts the registry scan with the Start Scan button, the sound category on, over a sound
    ''' key whose file name is empty, and waits until the key is listed. Returns the row's tag.
    ''' </summary>
    Private Function ScanForEmptySound() As String
        ' Loading sets the category switches, so they are changed only after it.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(SoundKey)
            k.SetValue("", "")
        End Using
        Dim saved As String = SettingAPP(14)
        Try
            SettingAPP(14) = "1"
            App.Run(Sub()
                        ' A scan that returned early (deep scan locked) leaves the status at 1,
                        ' which would make this click a stop.
                        GetType(Form1).GetField("RegErrorScannStatus", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App.Form1, 0)
                        ' The Start Scan button shows on the registry tab's toolbar only, which a
                        ' click on the tab builds.
                        App.Form1.TabControl1.SelectedIndex = 0
                        App.Form1.SetCTRL(0)
                        App.Form1.ScanButton.PerformClick()
                    End Sub)
        Finally
            SettingAPP(14) = saved
        End Try
        Dim tag As String = Nothing
        Assert.True(App.WaitFor(Function()
                                    tag = App.Form1.ListView1.Items.Cast(Of ListViewItem)().Where(AddressOf IsSoundRow).Select(Function(r) r.Tag.ToString()).FirstOrDefault()
                                    Return tag IsNot Nothing
                                End Function))
        ' With the deep scan locked the scan ends early and its button still reads Stop; the stop
        ' click a user would make leaves the program idle for the tests after this one.
        App.Run(Sub() If App.Form1.ScanButton.Text = LanguageBD(185) Then App.Form1.ScanButton.PerformClick())
        Return tag
    End Function

    Private Shared Function IsSoundRow(ByVal r As ListViewItem) As Boolean
        Return r.SubItems(2).Text.EndsWith(SoundKey, StringComparison.OrdinalIgnoreCase)
    End Function

    <Fact>
    Public Sub ScanButtonListsEmptySoundKeyAndFilterKeepsItsCategory()
        Try
            ' Tag 20: a sound entry, deleted as a whole key.
            Assert.Equal("20", ScanForEmptySound())
            Dim shown As Integer() = App.Run(Function()
                                                 Dim f As Form1 = App.Form1
                                                 ' The sound category is the filter's entry 11; entry 1 (COM) hides it.
                                                 f.ComboBox10.SelectedIndex = 11
                                                 Dim inSound As Integer = f.ListView1.Items.Cast(Of ListViewItem)().Count(AddressOf IsSoundRow)
                                                 f.ComboBox10.SelectedIndex = 1
                                                 Dim inCom As Integer = f.ListView1.Items.Cast(Of ListViewItem)().Count(AddressOf IsSoundRow)
                                                 f.ComboBox10.SelectedIndex = 0
                                                 Return {inSound, inCom}
                                             End Function)
            Assert.Equal({1, 0}, shown)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(AppKey, False)
        End Try
    End Sub

    <Fact>
    Public Sub DeleteErrorsRemovesCheckedKeyFromRegistryAndList()
        Try
            ScanForEmptySound()
            ' Form2's Fix button is behind the licence check (JFolderScan), so the routine it
            ' calls is called directly, with only the sound row checked.
            Dim left As Integer = App.Run(Function()
                                              Dim f As Form1 = App.Form1
                                              For Each r As ListViewItem In f.ListView1.Items
                                                  r.Checked = IsSoundRow(r)
                                              Next
                                              f.DeleteErrors()
                                              Return f.ListView1.Items.Cast(Of ListViewItem)().Count(AddressOf IsSoundRow)
                                          End Function)
            Assert.Equal(0, left)
            Assert.Null(Registry.CurrentUser.OpenSubKey(SoundKey))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(AppKey, False)
        End Try
    End Sub

    ''' <summary>A right-click on a row whose value data is blank leaves "Add Value data" out of the ignore menu.</summary>
    <Fact>
    Public Sub RightClickHidesTheIgnoreOptionOfABlankColumn()
        Dim shown As Boolean() = App.Run(Function()
                                             Dim f As Form1 = App.Form1
                                             Dim row As ListViewItem = f.ListView1.Items.Add("name")
                                             row.SubItems.Add("")
                                             row.SubItems.Add("HKEY_CURRENT_USER\Software\WinAppTestsIgnore")
                                             Try
                                                 For Each r As ListViewItem In f.ListView1.Items
                                                     r.Selected = r Is row
                                                 Next
                                                 GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.ListView1, {New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)})
                                                 f.ContextMenuStrip1.Close()
                                                 Return {f.ToolStripMenuItem2.Available, f.ToolStripMenuItem4.Available, f.ToolStripMenuItem3.Available}
                                             Finally
                                                 row.Remove()
                                             End Try
                                         End Function)
        Assert.Equal({True, False, True}, shown)
    End Sub
End Class
