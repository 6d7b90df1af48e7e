Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Registry optimizer (Form11) over Mono's registry, where the Windows hive calls are missing.
''' </summary>
Public Class OptimizerTests

    ''' <summary>
    ''' Each value under this key names a hive, and its data is the hive's file path. The test adds
    ''' three values and removes them again in Finally.
    ''' </summary>
    Private Const HiveList As String = "SYSTEM\CurrentControlSet\Control\hivelist"

    ''' <summary>The program's Form11 (call inside App.Run).</summary>
    Private ReadOnly Property F11 As Form11
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form11
        End Get
    End Property

    <Fact>
    Public Sub AnalysisListsHivesOfHivelistAndOffersNothingToApply()
        ' Records whether SYSTEM already existed. Cleanup then deletes the whole SYSTEM tree only
        ' when this test made it, and otherwise removes just the test's own values.
        Dim bMadeSystem As Boolean = Registry.LocalMachine.OpenSubKey("SYSTEM") Is Nothing
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(HiveList)
            k.SetValue("\REGISTRY\MACHINE\WINAPPTESTS", "\Device\HarddiskVolume2\Windows\System32\config\WINAPPTESTS")
            k.SetValue("\REGISTRY\USER\WINAPPTESTS_USER", "\Device\HarddiskVolume2\Users\Test\NTUSER.DAT")
            ' This value has empty data, unlike the two values with a file path. The assertions
            ' expect it left out of the list, while the other two are listed under the last
            ' segment of their value names.
            k.SetValue("\REGISTRY\MACHINE\WINAPPTESTS_VOLATILE", "")
        End Using
        Try
            ' Analyse and the reads of Form11's controls run on the UI thread through App.Run,
            ' which hands back the listed hive names.
            Dim hives As List(Of String) = App.Run(Function()
                                                      F11.Analyse(True)
                                                      ' SaveKey fails here: no compacted copy, so "Apply && Reboot PC" stays off.
                                                      Assert.False(F11.Button2.Enabled)
                                                      Return F11.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
                                                  End Function)
            Assert.Contains("WINAPPTESTS", hives)
            Assert.Contains("WINAPPTESTS_USER", hives)
            Assert.DoesNotContain("WINAPPTESTS_VOLATILE", hives)
        Finally
            ' Disposing the form means the next use of My.Forms.Form11 builds a fresh instance.
            App.Run(Sub() F11.Dispose())
            If bMadeSystem Then
                Registry.LocalMachine.DeleteSubKeyTree("SYSTEM", False)
            Else
                Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(HiveList, True)
                    ' Only names containing WINAPPTESTS are removed, so the hivelist values the
                    ' test did not add stay in place.
                    For Each sName As String In k.GetValueNames().Where(Function(n) n.Contains("WINAPPTESTS"))
                        k.DeleteValue(sName)
                    Next
                End Using
            End If
        End Try
    End Sub

    <Fact>
    Public Sub MessageStartShowsResultAndRemovesStartScript()
        Directory.CreateDirectory(AppPath() & "Data")
        CreateSCVB("-message")
        Dim sScript As String = AppPath() & "Data\DorreTro Cleaner.vbs"
        ' The literal adds two quote characters before -message, as a VBScript string needs around
        ' the executable path.
        Assert.Contains(Application.ExecutablePath & """"" -message", File.ReadAllText(sScript))
        Try
            App.Run(Sub()
                        ' With OPTcopleate at 1, the test expects Show to hide both action buttons
                        ' and to delete the start script.
                        OPTcopleate = 1
                        F11.Show()
                        Assert.False(F11.Button1.Visible Or F11.Button2.Visible)
                    End Sub)
            Assert.False(File.Exists(sScript))
        Finally
            ' Reset so that later tests showing Form11 start from 0.
            OPTcopleate = 0
            App.Run(Sub() F11.Close())
        End Try
    End Sub

End Class
