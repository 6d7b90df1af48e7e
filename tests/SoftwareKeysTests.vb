Imports Microsoft.Win32

Public Class SoftwareKeysTests
    ''' <summary>
    ''' The hive filter "HKLM" keeps the local-machine key and drops the current-user one; a key
    ''' checked in the full list is the one the delete removes.
    ''' </summary>
    <Fact>
    Public Sub FiltersByHiveAndDeletesTheCheckedSoftwareKey()
        ' One key is created in each hive; the HKLM one needs write access to HKEY_LOCAL_MACHINE.
        Registry.CurrentUser.CreateSubKey("Software\WinAppTestsSoftKey").SetValue("v", "1")
        Registry.LocalMachine.CreateSubKey("Software\WinAppTestsSoftKeyLM").SetValue("v", "1")
        ' Reads the lower-cased key names from column 1 of ListView3 each time it is called, so
        ' every call sees the list as it is then.
        Dim listed = Function() App.Form1.ListView3.Items.Cast(Of ListViewItem)().Select(Function(i) LCase(i.SubItems(1).Text)).ToList()
        Try
            App.Run(Sub() App.Form1.SoftwareKeys())
            ' Polls, because the list may not be full yet when SoftwareKeys returns.
            Assert.True(App.WaitFor(Function() listed().Contains("winapptestssoftkey") AndAlso listed().Contains("winapptestssoftkeylm")))
            Dim hklm As List(Of String) = App.Run(Function()
                                                      ' Index 1 is the HKLM hive filter; the list is read
                                                      ' inside the same call, right after the change.
                                                      App.Form1.ComboBox4.SelectedIndex = 1
                                                      Return listed()
                                                  End Function)
            Assert.Contains("winapptestssoftkeylm", hklm)
            Assert.DoesNotContain("winapptestssoftkey", hklm)
            App.Run(Sub()
                        ' Back to the full list first, so the HKCU row can be found and checked.
                        App.Form1.ComboBox4.SelectedIndex = 0
                        App.Form1.ListView3.Items.Cast(Of ListViewItem)().First(Function(i) LCase(i.SubItems(1).Text) = "winapptestssoftkey").Checked = True
                        App.Form1.DeleteSoftwareM()
                    End Sub)
            ' OpenSubKey returns Nothing once the key is deleted.
            Assert.Null(Registry.CurrentUser.OpenSubKey("Software\WinAppTestsSoftKey"))
        Finally
            ' The False arguments keep cleanup quiet when the delete already removed the key or
            ' the test failed before creating it.
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTestsSoftKey", False)
            Registry.LocalMachine.DeleteSubKeyTree("Software\WinAppTestsSoftKeyLM", False)
        End Try
    End Sub
End Class
