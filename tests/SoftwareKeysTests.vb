Imports Microsoft.Win32

Public Class SoftwareKeysTests
    ''' <summary>A key checked in the Software keys list is the one the delete removes.</summary>
    <Fact>
    Public Sub DeletesTheCheckedSoftwareKey()
        Registry.CurrentUser.CreateSubKey("Software\WinAppTestsSoftKey").SetValue("v", "1")
        Try
            App.Run(Sub() App.Form1.SoftwareKeys())
            Assert.True(App.WaitFor(Function() App.Form1.ListView3.Items.Cast(Of ListViewItem)().Any(Function(i) LCase(i.SubItems(1).Text) = "winapptestssoftkey")))
            App.Run(Sub()
                        App.Form1.ListView3.Items.Cast(Of ListViewItem)().First(Function(i) LCase(i.SubItems(1).Text) = "winapptestssoftkey").Checked = True
                        App.Form1.DeleteSoftwareM()
                    End Sub)
            Assert.Null(Registry.CurrentUser.OpenSubKey("Software\WinAppTestsSoftKey"))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\WinAppTestsSoftKey", False)
        End Try
    End Sub
End Class
