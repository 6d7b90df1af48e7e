Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Registry Backup window (Form12): .reg backup and restore over Mono's registry, and the .reg
''' format of ExportRegistryNT / ImportRegistry.
''' </summary>
Public Class RegBackupTests

    ''' <summary>
    ''' Every test writes under this HKCU key, and each cleanup deletes the parent
    ''' Software\WinAppTests tree, passing False so a missing tree raises no error.
    ''' </summary>
    Private Const TestKey As String = "Software\WinAppTests\RegBackup"

    ''' <summary>The program's Form12 (call inside App.Run).</summary>
    Private ReadOnly Property F12 As Form12
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form12
        End Get
    End Property

    ''' <summary>Runs one of Form12's event handlers as a click on its control does.</summary>
    Private Sub Click(ByVal sHandler As String)
        ' Handlers are private instance methods taking (sender, e). They are found by reflection
        ' and invoked with both arguments set to Nothing.
        GetType(Form12).GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F12, New Object() {Nothing, Nothing})
    End Sub

    ''' <summary>A private field of Form12 (a worker thread, the folder made).</summary>
    Private Function Field(ByVal sName As String) As Object
        ' A wrong field name makes GetField return Nothing, and the GetValue call then throws.
        Return GetType(Form12).GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F12)
    End Function

    <Fact>
    Public Sub RegBackupOfHkcuKeyIsListedRestoredAndDeleted()
        ' Restore skips files of 2096 bytes or less, so the key holds data that does not compress.
        Dim blob(4095) As Byte
        ' Seed 7 yields the same 4096 bytes on every run. The restored value is compared with this
        ' same array.
        Call New Random(7).NextBytes(blob)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(TestKey)
            ' The backslash and the quotes check escaping: the .reg text must hold them as \\ and
            ' \" as asserted below.
            k.SetValue("Text", "C:\a ""b""")
            k.SetValue("Count", 7, RegistryValueKind.DWord)
            k.SetValue("Blob", blob)
        End Using
        Try
            ' Create tab: "Save as .reg" of HKEY_CURRENT_USER only (compression stays on).
            App.Run(Sub()
                        F12.Show()
                        F12.RadioButton2.Checked = True
                        Click("Button41_Click")
                        F12.CheckBox1.Checked = False
                        F12.RadioButton4.Checked = True
                        ' Button10 starts the backup on the worker held in field T1.
                        Click("Button10_Click")
                    End Sub)
            ' T1 going back to Nothing marks the end of the backup worker, after which
            ' FullBackUpPath names the folder it made.
            Assert.True(App.WaitFor(Function() Field("T1") Is Nothing))

            Dim sDir As String = App.Run(Function()
                                             Dim sMade As String = Replace(CStr(Field("FullBackUpPath")), "/", "\")
                                             ' Single fails the test if no row, or more than one
                                             ' row, holds the new folder. Both sides are turned to
                                             ' backslashes, so a path built with either separator
                                             ' compares equal.
                                             Dim item As ListViewItem = F12.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) Replace(CStr(i.Tag), "/", "\") = sMade)
                                             Assert.Equal("Reg", item.SubItems(1).Text)
                                             Assert.Equal(Path.GetFileName(CStr(item.Tag)), item.Text)
                                             item.Checked = True
                                             Return CStr(item.Tag)
                                         End Function)
            Assert.True(File.Exists(Path.Combine(sDir, "Backup.inf")))
            ' The HKCU file is decompressed and read as UTF-16. It must open with the byte-order
            ' mark and the regedit 5.00 header.
            Dim sReg As String = Text.Encoding.Unicode.GetString(DecompressByte(File.ReadAllBytes(Path.Combine(sDir, "HKCU.jBackup"))))
            Assert.StartsWith(ChrW(&HFEFF) & "Windows Registry Editor Version 5.00", sReg)
            ' Both sides are lower-cased, so the key path matches whatever case the export gives
            ' it.
            Assert.Contains(LCase("[HKEY_CURRENT_USER\" & TestKey & "]"), LCase(sReg))
            Assert.Contains("""Text""=""C:\\a \""b\""""", sReg)
            Assert.Contains("""Count""=dword:00000007", sReg)

            ' Recovery tab: restore the checked backup after the key is gone.
            Registry.CurrentUser.DeleteSubKeyTree(TestKey)
            App.Run(Sub()
                        ' The same Button10 handler, once LinkLabel1 has been clicked, restores
                        ' the checked backup on the worker held in T2.
                        Click("LinkLabel1_LinkClicked_1")
                        Click("Button10_Click")
                    End Sub)
            Assert.True(App.WaitFor(Function() Field("T2") Is Nothing))
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(TestKey)
                Assert.Equal("C:\a ""b""", k.GetValue("Text"))
                Assert.Equal(7, k.GetValue("Count"))
                ' The random bytes must come back unchanged, so the restore is checked for binary
                ' values as well as for strings and DWORDs.
                Assert.Equal(blob, k.GetValue("Blob"))
            End Using

            ' Delete removes the checked backup folder.
            App.Run(Sub() Click("LinkLabel3_LinkClicked"))
            Assert.False(Directory.Exists(sDir))
        Finally
            App.Run(Sub() F12.Close())
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTests", False)
        End Try
    End Sub

    <Fact>
    Public Sub ExportImportKeepsEveryValueKind()
        Dim sFile As String = Path.GetTempFileName()
        Try
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(TestKey & "\Sub")
                ' The empty name sets the key's default value.
                k.SetValue("", "default")
                k.SetValue("Lines", "one" & vbCrLf & "two")
                ' CR LF inside a string, ExpandString, MultiString, QWord and a negative DWord
                ' each test a value kind the round trip must keep.
                k.SetValue("Expand", "%TEMP%\x", RegistryValueKind.ExpandString)
                k.SetValue("Multi", New String() {"a", "b"}, RegistryValueKind.MultiString)
                k.SetValue("Q", 1L << 40, RegistryValueKind.QWord)
                ' -2 as a DWord is stored as 0xFFFFFFFE and must read back as the Integer -2.
                k.SetValue("Neg", -2, RegistryValueKind.DWord)
            End Using
            ' Exports the key together with its Sub subkey. The whole key is then deleted, so only
            ' ImportRegistry can bring it back.
            ExportRegistryNT(sFile, "HKEY_CURRENT_USER\" & TestKey)
            Registry.CurrentUser.DeleteSubKeyTree(TestKey)
            ImportRegistry(sFile)
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(TestKey & "\Sub")
                Assert.Equal("default", k.GetValue(""))
                Assert.Equal("one" & vbCrLf & "two", k.GetValue("Lines"))
                ' DoNotExpandEnvironmentNames keeps %TEMP% literal, so the raw text is compared
                ' rather than an expanded path.
                Assert.Equal("%TEMP%\x", k.GetValue("Expand", Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames))
                Assert.Equal(RegistryValueKind.ExpandString, k.GetValueKind("Expand"))
                Assert.Equal(New String() {"a", "b"}, k.GetValue("Multi"))
                Assert.Equal(1L << 40, k.GetValue("Q"))
                Assert.Equal(-2, k.GetValue("Neg"))
            End Using
        Finally
            File.Delete(sFile)
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTests", False)
        End Try
    End Sub

    <Fact>
    Public Sub ImportReadsRegeditsWrappedHexLines()
        Dim sFile As String = Path.GetTempFileName()
        Try
            ' The hex data breaks after "02," with a trailing backslash, and the next line is
            ' indented. The import must join 01,02 and 03,04 into four bytes.
            File.WriteAllText(sFile, "Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf &
                              "[HKEY_CURRENT_USER\" & TestKey & "]" & vbCrLf &
                              """Bin""=hex:01,02,\" & vbCrLf & "  03,04" & vbCrLf, Text.Encoding.Unicode)
            ImportRegistry(sFile)
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(TestKey)
                Assert.Equal(New Byte() {1, 2, 3, 4}, k.GetValue("Bin"))
            End Using
        Finally
            File.Delete(sFile)
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTests", False)
        End Try
    End Sub

End Class
