Imports Microsoft.Win32

Public Class RescueTests
    Private Const Run As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' The start-up manager deletes a checked Run value with a backup (tab 4, toolbar Delete);
    ''' Form16 lists it under "StartUp Manager" and Restore writes it back.
    ''' </summary>
    <Fact>
    Public Sub RestoresARunValueDeletedByTheStartUpManager()
        Registry.CurrentUser.CreateSubKey(Run).SetValue("WinAppTestsRescue", "/opt/wat/rescue.bin -q", RegistryValueKind.String)
        Dim backupSetting As String = Nothing
        Try
            App.Run(Sub()
                        backupSetting = SettingAPP(27)
                        SettingAPP(27) = "1"
                        App.Form1.TabControl1.SelectedIndex = 4
                        App.Form1.StartUPRunKeys()
                        For Each item As ListViewItem In App.Form1.ListView4.Items
                            item.Checked = (item.Text = "WinAppTestsRescue")
                        Next
                        App.Form1.ToolStripButton1.PerformClick()
                    End Sub)
            Assert.Null(Registry.CurrentUser.OpenSubKey(Run).GetValue("WinAppTestsRescue"))

            Dim listed As Boolean = App.Run(Function()
                                                Dim f As Form16 = Global.WindowsApplication1.My.MyProject.Forms.Form16
                                                f.Show()
                                                f.ComboBox1.SelectedIndex = 5
                                                Dim row As ListViewItem = f.ListView2.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems(1).Text = "WinAppTestsRescue")
                                                If row IsNot Nothing Then
                                                    row.Selected = True
                                                    f.Button1.PerformClick()
                                                End If
                                                f.Close()
                                                Return row IsNot Nothing
                                            End Function)
            Assert.True(listed)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Run)
            Assert.Equal("/opt/wat/rescue.bin -q", key.GetValue("WinAppTestsRescue"))
            Assert.Equal(RegistryValueKind.String, key.GetValueKind("WinAppTestsRescue"))
        Finally
            App.Run(Sub() SettingAPP(27) = backupSetting)
            Registry.CurrentUser.CreateSubKey(Run).DeleteValue("WinAppTestsRescue", False)
        End Try
    End Sub
End Class
