Imports System.IO
Imports Microsoft.Win32

Public Class RescueTests
    ''' <summary>
    ''' The per-user Run key. Each test adds the WinAppTestsRescue value here and removes it in
    ''' Finally with throwOnMissing False.
    ''' </summary>
    Private Const Run As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' Turns the start-up backups on (returning the setting it replaces), lists the start-up entries
    ''' (tab 4) and checks only the test's Run value.
    ''' </summary>
    Private Shared Function CheckTheRunValueWithBackupsOn() As String
        ' The caller must run this inside App.Run, because it touches Form1's controls, and must
        ' write the returned value back to SettingAPP(27) afterwards.
        Dim backupSetting As String = SettingAPP(27)
        SettingAPP(27) = "1"
        App.Form1.TabControl1.SelectedIndex = 4
        ' StartUPRunKeys refills ListView4, so the test's value is listed before the rows are
        ' checked.
        App.Form1.StartUPRunKeys()
        For Each item As ListViewItem In App.Form1.ListView4.Items
            ' Every other row is unchecked, so the following Delete acts on the test's value
            ' alone.
            item.Checked = (item.Text = "WinAppTestsRescue")
        Next
        Return backupSetting
    End Function

    ''' <summary>
    ''' The start-up manager deletes a checked Run value with a backup (tab 4, toolbar Delete);
    ''' Form16 lists it under "StartUp Manager" and Restore writes it back.
    ''' </summary>
    <Fact>
    Public Sub RestoresARunValueDeletedByTheStartUpManager()
        ' The String kind is set explicitly so that the restore can be checked for keeping the
        ' value kind, not just the text.
        Registry.CurrentUser.CreateSubKey(Run).SetValue("WinAppTestsRescue", "/opt/wat/rescue.bin -q", RegistryValueKind.String)
        Dim backupSetting As String = Nothing
        Try
            App.Run(Sub()
                        backupSetting = CheckTheRunValueWithBackupsOn()
                        ' With tab 4 selected and backups on, the toolbar Delete removes the
                        ' checked Run value, and the assertion after it expects the value gone.
                        App.Form1.ToolStripButton1.PerformClick()
                    End Sub)
            Assert.Null(Registry.CurrentUser.OpenSubKey(Run).GetValue("WinAppTestsRescue"))

            Dim listed As Boolean = App.Run(Function()
                                                Dim f As Form16 = Global.WindowsApplication1.My.MyProject.Forms.Form16
                                                f.Show()
                                                ' Category index 5 lists the start-up backups.
                                                ' Column 1 of each row holds the value name that is
                                                ' searched for.
                                                f.ComboBox1.SelectedIndex = 5
                                                Dim row As ListViewItem = f.ListView2.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems(1).Text = "WinAppTestsRescue")
                                                If row IsNot Nothing Then
                                                    row.Selected = True
                                                    f.Button1.PerformClick()
                                                End If
                                                ' The form is closed within the same UI call. The
                                                ' returned Boolean tells the assertion outside
                                                ' whether the row was found and restored.
                                                f.Close()
                                                Return row IsNot Nothing
                                            End Function)
            Assert.True(listed)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Run)
            Assert.Equal("/opt/wat/rescue.bin -q", key.GetValue("WinAppTestsRescue"))
            Assert.Equal(RegistryValueKind.String, key.GetValueKind("WinAppTestsRescue"))
        Finally
            ' SettingAPP(27) is put back on the UI thread, where CheckTheRunValueWithBackupsOn
            ' changed it.
            App.Run(Sub() SettingAPP(27) = backupSetting)
            Registry.CurrentUser.CreateSubKey(Run).DeleteValue("WinAppTestsRescue", False)
        End Try
    End Sub

    ''' <summary>
    ''' When the start-up backup can't be written (a folder holds its file name), the toolbar Delete
    ''' keeps the checked Run value and shows the error.
    ''' </summary>
    <Fact>
    Public Sub KeepsARunValueWhoseBackupCannotBeWritten()
        Registry.CurrentUser.CreateSubKey(Run).SetValue("WinAppTestsRescue", "/opt/wat/rescue.bin -q", RegistryValueKind.String)
        Dim backup As String = AppPath() & "Backup\Cydetra StartUP Manager.Backup"
        If File.Exists(backup) Then File.Move(backup, backup & ".aside")
        ' A directory at the backup file's path makes writing that file fail. Any existing backup
        ' is moved aside first and put back in Finally.
        Directory.CreateDirectory(backup)
        Dim backupSetting As String = Nothing
        Try
            App.Run(Sub()
                        backupSetting = CheckTheRunValueWithBackupsOn()
                        ' BeginInvoke queues the click, so App.Run returns while the error box is
                        ' open, and WaitFor can then close it from outside.
                        App.Form1.BeginInvoke(New Action(AddressOf App.Form1.ToolStripButton1.PerformClick))
                    End Sub)
            Assert.True(App.WaitFor(Function()
                                        ' The error box is found among the open forms by its type
                                        ' name and closed, which lets the queued click return. The
                                        ' Run value must still be present afterwards.
                                        Dim message As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                        If message IsNot Nothing Then message.Close()
                                        Return message IsNot Nothing
                                    End Function))
            Assert.Equal("/opt/wat/rescue.bin -q", Registry.CurrentUser.OpenSubKey(Run).GetValue("WinAppTestsRescue"))
        Finally
            App.Run(Sub() SettingAPP(27) = backupSetting)
            Directory.Delete(backup)
            If File.Exists(backup & ".aside") Then File.Move(backup & ".aside", backup)
            Registry.CurrentUser.CreateSubKey(Run).DeleteValue("WinAppTestsRescue", False)
        End Try
    End Sub

    ''' <summary>
    ''' Restores, from the Rescue Center, the newest backup of a category (ComboBox1 index) that
    ''' was not among the files before.
    ''' </summary>
    Private Shared Sub RestoreNewBackup(ByVal category As Integer, ByVal before As String())
        App.Run(Sub()
                    Dim f As Form16 = Global.WindowsApplication1.My.MyProject.Forms.Form16
                    f.Show()
                    f.ComboBox1.SelectedIndex = category
                    ' Each row's Tag is a String array, and its first item is compared with the
                    ' file paths listed from Backup. Single requires exactly one row that is new
                    ' since then.
                    f.ListView2.Items.Cast(Of ListViewItem)().Single(Function(i) Not before.Contains(CType(i.Tag, String())(0))).Selected = True
                    f.Button1.PerformClick()
                    f.Close()
                End Sub)
    End Sub

    ''' <summary>
    ''' A Paint recent file (found by its value name) deleted on the History tab and a vendor's
    ''' software key holding QWORD values, in it and in a subkey, deleted on the Manual Cleaning tab
    ''' come back with their data.
    ''' </summary>
    <Fact>
    Public Sub RestoresHistoryValueAndSoftwareKeyWithTheirData()
        Const Paint As String = "Software\Microsoft\Windows\CurrentVersion\Applets\Paint\Recent File List"
        Const Soft As String = "Software\WinAppTestsVendor\Qword"
        ' Waits for loading to finish, because the scan switches set below must not be overwritten
        ' by loading.
        Assert.True(App.WaitFor(Function() CydetraProgLoadComplete = 7))
        Registry.CurrentUser.CreateSubKey(Paint).SetValue("File1", "C:\pics\a.bmp")
        Registry.CurrentUser.CreateSubKey(Soft).SetValue("q", 1234567890123L, RegistryValueKind.QWord)
        Registry.CurrentUser.CreateSubKey(Soft & "\Sub").SetValue("q", 98765L, RegistryValueKind.QWord)
        Dim backups As String() = Directory.GetFiles(AppPath() & "Backup")
        Dim checks As String() = CType(ScanHistoryCheck.Clone(), String())
        Dim settings As String() = CType(SettingAPP.Clone(), String())
        Try
            ' Only entry 9 of the history switches is on, and the scan is then expected to list
            ' the File1 row.
            For i As Integer = 0 To UBound(ScanHistoryCheck)
                ScanHistoryCheck(i) = If(i = 9, "1", "0")
            Next
            ' Only these two settings change; the whole SettingAPP array is restored from its
            ' clone in Finally.
            SettingAPP(23) = "1" : SettingAPP(24) = "1"
            App.Run(Sub() App.Form1.StartHistoryScans())
            Assert.True(App.WaitFor(Function() App.Form1.ListView7.Items.Cast(Of ListViewItem)().Any(Function(r) r.SubItems(1).Text = "File1")))
            App.Run(Sub()
                        For Each r As ListViewItem In App.Form1.ListView7.Items
                            r.Checked = r.SubItems(1).Text = "File1"
                        Next
                        App.Form1.TabControl1.SelectedIndex = 2
                        ' Tab 2 is the History tab. Its toolbar Delete removes the checked File1
                        ' row, leaving a new backup for category 2.
                        App.Form1.ToolStripButton1.PerformClick()
                        App.Form1.SoftwareKeys()
                        ' The key is matched case-insensitively, and First fails the test if
                        ' SoftwareKeys did not list it.
                        App.Form1.ListView3.Items.Cast(Of ListViewItem)().First(Function(i) LCase(i.Text) = "winapptestsvendor").Checked = True
                        App.Form1.TabControl1.SelectedIndex = 3
                        ' This Delete is queued because it ends in the registration dialog.
                        ' Running it inside App.Run would keep App.Run from returning until that
                        ' dialog closed.
                        App.Form1.BeginInvoke(New Action(AddressOf App.Form1.ToolStripButton1.PerformClick))
                    End Sub)
            ' Unregistered, the delete ends with the registration dialog, closed unanswered.
            Assert.True(App.CloseRegistrationDialog())
            Assert.Null(Registry.CurrentUser.OpenSubKey(Paint).GetValue("File1"))
            Assert.Null(Registry.CurrentUser.OpenSubKey(Soft))

            ' Each delete made one new backup, and each call restores the new backup of its own
            ' category.
            RestoreNewBackup(2, backups)
            RestoreNewBackup(3, backups)
            Assert.Equal("C:\pics\a.bmp", Registry.CurrentUser.OpenSubKey(Paint).GetValue("File1"))
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Soft)
            ' 1234567890123 needs more than 32 bits, so reading it back with the QWord kind shows
            ' the full 64-bit value survived. The Sub value shows that subkeys are restored too.
            Assert.Equal(1234567890123L, key.GetValue("q"))
            Assert.Equal(RegistryValueKind.QWord, key.GetValueKind("q"))
            Assert.Equal(98765L, Registry.CurrentUser.OpenSubKey(Soft & "\Sub").GetValue("q"))
        Finally
            ScanHistoryCheck = checks
            SettingAPP = settings
            ' Deletes only the backup files this test created and keeps the ones listed before it
            ' ran.
            For Each f As String In Directory.GetFiles(AppPath() & "Backup").Except(backups)
                File.Delete(f)
            Next
            Registry.CurrentUser.DeleteSubKeyTree(Paint, False)
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTestsVendor", False)
        End Try
    End Sub
End Class
