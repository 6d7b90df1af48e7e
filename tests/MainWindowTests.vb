''' <summary>
''' Checks, through App.Run on the program's thread, that the main window shows exactly seven named
''' tab pages in this order.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartShowsTheSevenPagesInOrder()
        Dim names As String() = App.Run(Function() App.Form1.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Name).ToArray())
        Assert.Equal({"TabPage1", "TabPage2", "TabPage3", "TabPage12", "TabPage7", "TabPage8", "TabPage10"}, names)
    End Sub
End Class
