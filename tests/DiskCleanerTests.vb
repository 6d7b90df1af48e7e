Imports System.IO

Public Class DiskCleanerTests
    ''' <summary>
    ''' Points the user's Temp (TEMP) at a new folder holding a 100-byte .tmp file (a checked type)
    ''' and a 50-byte .log file (unchecked), with only "User Temp" checked among the locations,
    ''' runs the disk scan (unless scan is False) and then the given work; puts everything back afterwards.
    ''' </summary>
    Friend Shared Sub WithScannedTemp(ByVal work As Action(Of String, String), Optional ByVal scan As Boolean = True)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "WinAppTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim tmpFile As String = Path.Combine(dir, "a.tmp")
        Dim logFile As String = Path.Combine(dir, "b.log")
        File.WriteAllBytes(tmpFile, New Byte(99) {})
        File.WriteAllBytes(logFile, New Byte(49) {})
        Dim oldTemp As String = Environment.GetEnvironmentVariable("TEMP")
        ' The lists are filled while the program loads.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        Dim disks As String() = CType(ScanDiskList.Clone(), String())
        Dim types As String() = CType(ScanFileTypeCheck.Clone(), String())
        Try
            Environment.SetEnvironmentVariable("TEMP", dir)
            For i As Integer = 0 To UBound(ScanDiskList)
                Dim parts As String() = Split(ScanDiskList(i), "|")
                If UBound(parts) >= 2 Then ScanDiskList(i) = parts(0) & If(parts(0) = "6", "|1|", "|0|") & parts(2)
            Next
            For i As Integer = 0 To UBound(ScanFileTypeCheck)
                ScanFileTypeCheck(i) = If(ScanFileTypeList(i) = ".tmp", "1", "0")
            Next
            If scan Then App.Run(Sub() App.Form1.StartDiskCScans())
            work(tmpFile, logFile)
        Finally
            Environment.SetEnvironmentVariable("TEMP", oldTemp)
            ScanDiskList = disks
            ScanFileTypeCheck = types
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ScanListsFilesOfCheckedTypesWithTheirSizes()
        WithScannedTemp(Sub(tmpFile, logFile)
                            Dim rows As String()() = App.Run(Function() App.Form1.ListView9.Items.Cast(Of ListViewItem)().Select(Function(r) New String() {r.Text, r.SubItems(1).Text, r.SubItems(2).Text, CStr(r.Tag)}).ToArray())
                            Dim row As String() = Assert.Single(rows)
                            Assert.Equal("User Temp", row(0))
                            Assert.Equal(tmpFile, row(1))
                            Assert.Equal(GetSize(100), row(2))
                            Assert.Equal("100", row(3))
                        End Sub)
    End Sub

    ''' <summary>The toolbar Delete removes the checked file; the status then counts what is left.</summary>
    <Fact>
    Public Sub CleaningDeletesTheCheckedFilesAndTheStatusCountsTheRest()
        WithScannedTemp(Sub(tmpFile, logFile)
                            Dim keptFile As String = Path.Combine(Path.GetDirectoryName(tmpFile), "c.tmp")
                            File.WriteAllBytes(keptFile, New Byte(29) {})
                            Dim saved As String = SettingAPP(22)
                            Try
                                ' "0" deletes for good instead of using the recycle bin.
                                SettingAPP(22) = "0"
                                App.Run(Sub()
                                            App.Form1.StartDiskCScans()
                                            App.Form1.ListView9.Items.Cast(Of ListViewItem)().First(Function(r) r.SubItems(1).Text = keptFile).Checked = False
                                            App.Form1.TabControl1.SelectedIndex = 1
                                            App.Form1.BeginInvoke(New Action(AddressOf App.Form1.ToolStripButton1.PerformClick))
                                        End Sub)
                                ' Unregistered, the delete ends with the registration dialog, closed unanswered.
                                Assert.True(App.CloseRegistrationDialog())
                                Dim status As String = App.Run(Function() App.Form1.ToolStripLabel2.Text)
                                Assert.False(File.Exists(tmpFile))
                                Assert.True(File.Exists(keptFile))
                                Assert.True(File.Exists(logFile))
                                Assert.Equal(LanguageBD(164) & " 1 | " & GetSize(30), status)
                            Finally
                                SettingAPP(22) = saved
                            End Try
                        End Sub, scan:=False)
    End Sub
End Class
