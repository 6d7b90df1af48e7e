Imports System.IO
Imports System.Reflection

Public Class MainWindowViewTests
    ''' <summary>
    ''' "Show title picture" in the View menu is a check item: a click unticks it, which hides the
    ''' title pictures and shows the menu bar; a second click brings the title back.
    ''' </summary>
    <Fact>
    Public Sub ViewMenuTitleItemSwapsTitleAndMenuBar()
        Dim shown As Boolean() = App.Run(Function()
                                             Dim f As Form1 = App.Form1
                                             f.ShowTitleImageToolStripMenuItem.PerformClick()
                                             Dim r As Boolean() = {f.ShowTitleImageToolStripMenuItem.Checked, f.PictureBox1.Visible, f.MenuStrip1.Visible}
                                             f.ShowTitleImageToolStripMenuItem.PerformClick()
                                             Return r.Concat({f.PictureBox1.Visible, f.MenuStrip1.Visible}).ToArray()
                                         End Function)
        Assert.Equal({False, False, True, True, False}, shown)
    End Sub

    ''' <summary>
    ''' With "Change header picture by double-clicking" on, a double-click on the header moves
    ''' ImageH in Data\Config.set to the next picture; with it off, nothing changes.
    ''' </summary>
    <Fact>
    Public Sub HeaderDoubleClickMovesToTheNextPictureOnlyWhenTheOptionIsOn()
        Dim conf As String = AppPath() & "Data\Config.set"
        Dim savedConf As Byte() = If(File.Exists(conf), File.ReadAllBytes(conf), Nothing)
        Dim saved As String() = {SettingAPP(50), SettingAPP(52)}
        Dim doubleClick = Sub(p As PictureBox) GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p, {EventArgs.Empty})
        Try
            SettingAPP(50) = "3"
            Dim images As String() = App.Run(Function()
                                                 SettingAPP(52) = "1"
                                                 doubleClick(App.Form1.PictureBox1)
                                                 Dim onImage As String = sGetINI(conf, "UI", "ImageH", "")
                                                 SettingAPP(52) = "0"
                                                 doubleClick(App.Form1.PictureBox3)
                                                 Return {onImage, sGetINI(conf, "UI", "ImageH", "")}
                                             End Function)
            Assert.Equal({"4", "4"}, images)
        Finally
            App.Run(Sub() App.Form1.SetHeaders(saved(0)))
            SettingAPP(50) = saved(0) : SettingAPP(52) = saved(1)
            If savedConf Is Nothing Then File.Delete(conf) Else File.WriteAllBytes(conf, savedConf)
        End Try
    End Sub
End Class
