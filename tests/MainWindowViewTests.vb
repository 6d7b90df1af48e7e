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
End Class
