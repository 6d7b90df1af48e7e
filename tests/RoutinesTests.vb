Imports System.Reflection
Imports Microsoft.Win32

Public Class RoutinesTests
    ''' <summary>
    ''' Per-user FileExts key for an extension made up for these tests; RunHistoryScan creates
    ''' OpenWithProgids below it and removes the whole tree again in its Finally block.
    ''' </summary>
    Private Const ExtKey As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.winapptests"
    ''' <summary>
    ''' Written as a value name under OpenWithProgids; the tests find the scan's result row by this
    ''' exact text in the row's first column.
    ''' </summary>
    Private Const BrokenProgId As String = "WinAppTests.NoSuchProgId"

    ''' <summary>
    ''' Runs the registry scan with only the history category on, over a FileExts key whose
    ''' OpenWithProgids names a ProgID that HKEY_CLASSES_ROOT does not have.
    ''' </summary>
    Private Sub RunHistoryScan()
        ' Loading sets the category switches, so they are changed only after it.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        ' CreateSubKey also creates any missing parent keys, so ExtKey need not exist beforehand.
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(ExtKey & "\OpenWithProgids")
            k.SetValue(BrokenProgId, "")
        End Using
        ' SettingAPP is shared program state, so its first 16 entries are copied here and put back
        ' in the Finally block, even if the scan throws.
        Dim saved(15) As String
        Array.Copy(SettingAPP, saved, 16)
        Try
            ' Entries 4 to 15 are the category switches; only entry 10 is set to "1", which leaves
            ' the history category as the only one on.
            For i As Integer = 4 To 15
                SettingAPP(i) = If(i = 10, "1", "0")
            Next
            App.Run(Sub()
                        ' A scan that returned early (deep scan locked) leaves the status at 1,
                        ' which would make this call a stop.
                        GetType(Form1).GetField("RegErrorScannStatus", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App.Form1, 0)
                        App.Form1.StartRegScans()
                    End Sub)
        Finally
            ' Restores only the 12 entries from index 4 on, the same range the loop above changed.
            Array.Copy(saved, 4, SettingAPP, 4, 12)
            ' The False argument makes this a no-op when the key is already gone, so cleanup never
            ' throws.
            Registry.CurrentUser.DeleteSubKeyTree(ExtKey, False)
        End Try
    End Sub

    <Fact>
    Public Sub HistoryScanReportsBrokenOpenWithProgidsEntry()
        RunHistoryScan()
        ' SubItems(2) of a result row holds the registry path where the entry was found.
        Dim keys As String() = App.Run(Function() App.Form1.ListView1.Items.Cast(Of ListViewItem)().Where(Function(r) r.Text = BrokenProgId).Select(Function(r) r.SubItems(2).Text).ToArray())
        ' The ProgID must be reported exactly once, not repeated by other parts of the scan.
        Assert.Single(keys)
        Assert.EndsWith("\.winapptests\OpenWithProgids", keys(0), StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub SellAllChecksRowsTheFilterHides()
        RunHistoryScan()
        Dim rows As Boolean() = App.Run(Function()
                                            Dim f As Form1 = App.Form1
                                            For Each r As ListViewItem In f.ListView1.Items
                                                ' Every row starts unchecked, so any check seen
                                                ' later comes from SellAllVirtualListReg.
                                                r.Checked = False
                                            Next
                                            ' Category 1 shows none of the history rows.
                                            f.ComboBox10.SelectedIndex = 1
                                            f.SellAllVirtualListReg()
                                            ' The filter goes back to 0 before reading, so all
                                            ' rows, including those the filter had hidden, are in
                                            ' the list.
                                            f.ComboBox10.SelectedIndex = 0
                                            Return f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(r) r.Checked).ToArray()
                                        End Function)
        ' Guards against an empty list, because Assert.All would pass with no rows at all.
        Assert.NotEmpty(rows)
        Assert.All(rows, Sub(c) Assert.True(c))
    End Sub

    <Fact>
    Public Sub ButtonStyleChosenInSettingsSetsBtnNormal()
        App.Run(Sub()
                    ' Cleared first, so the NotNull check below proves the ComboBox change
                    ' assigned it.
                    BtnNormal = Nothing
                    Global.WindowsApplication1.My.MyProject.Forms.Form14.ComboBox2.SelectedIndex = 5
                End Sub)
        Try
            Assert.NotNull(BtnNormal)
            Assert.NotNull(BtnMove)
            Assert.Equal(Color.White, BtnFontColor)
            ' Same checks that the button shows this exact image object, not just an equal one.
            Assert.Same(BtnNormal, App.Run(Function() App.Form1.Button39.BackgroundImage))
        Finally
            App.Run(Sub() Global.WindowsApplication1.My.MyProject.Forms.Form14.ComboBox2.SelectedIndex = 0)
        End Try
        ' Checked after index 0 is restored, so it confirms that the style change is undone.
        Assert.Equal(Color.Black, BtnFontColor)
    End Sub

    <Fact>
    Public Sub DisablingStartUpEntryGreysItsRow()
        Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
        ' Disabling an entry may create this file; it is removed afterwards only if it did not
        ' exist before the test.
        Dim backup As String = AppPath() & "Backup\Cydetra StartUP Manager.Backup"
        Dim hadBackup As Boolean = IO.File.Exists(backup)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(RunKey)
            k.SetValue("WinAppTestsEntry", "C:\WinAppTests\none.exe")
        End Using
        Try
            Dim result As Object() = App.Run(Function()
                                                 Dim f As Form1 = App.Form1
                                                 f.StartUPRunKeys()
                                                 Dim row As ListViewItem = f.ListView4.Items.Cast(Of ListViewItem)().First(Function(r) r.Text = "WinAppTestsEntry")
                                                 ' Only this row is selected, so the menu item acts
                                                 ' on it alone.
                                                 f.ListView4.SelectedItems.Clear()
                                                 row.Selected = True
                                                 Dim before As Integer = f.ImageList5ForSrartUp.Images.Count
                                                 f.DisableToolStripMenuItem.PerformClick()
                                                 Return New Object() {row.ForeColor, row.ImageIndex, before, f.ImageList5ForSrartUp.Images.Count}
                                             End Function)
            Assert.Equal(Color.DimGray, result(0))
            ' The tinted icon was added, and the row shows it.
            Assert.Equal(CInt(result(2)) + 1, CInt(result(3)))
            ' The row's image index is the last slot in the image list. For example, 3 images
            ' before and 4 after gives index 3, the tinted icon just added.
            Assert.Equal(CInt(result(3)) - 1, CInt(result(1)))
        Finally
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(RunKey, True)
                k.DeleteValue("WinAppTestsEntry", False)
            End Using
            If Not hadBackup Then IO.File.Delete(backup)
        End Try
    End Sub

    <Fact>
    Public Sub TintBlendsTowardTheColourAndKeepsAlpha()
        Dim src As New Bitmap(1, 1)
        ' Tinting at 0.5 toward opaque green gives R = 255 × 0.5 = 127.5, G = 255 × 0.5 = 127.5
        ' and B = 100 × 0.5 = 50, while alpha stays 200. The ranges allow for rounding.
        src.SetPixel(0, 0, Color.FromArgb(200, 255, 0, 100))
        Dim px As Color = App.Run(Function() CType(App.Form1.Tint(src, Color.FromArgb(0, 255, 0), 0.5F), Bitmap).GetPixel(0, 0))
        Assert.InRange(CInt(px.A), 199, 201)
        Assert.InRange(CInt(px.R), 126, 129)
        Assert.InRange(CInt(px.G), 126, 129)
        Assert.InRange(CInt(px.B), 49, 51)
    End Sub
End Class
