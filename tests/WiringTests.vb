Imports System.Reflection

Public Class WiringTests
    ''' <summary>
    ''' A click on a tab of the loaded window reaches TabControl1_Click, which takes the History tab
    ''' as the view in use (12) only once loading has set the load-finished flag.
    ''' </summary>
    <Fact>
    Public Sub TabClickReachesItsHandlerAfterLoad()
        Dim view As Integer = App.Run(Function()
                                          Dim tabs As TabControl = App.Form1.TabControl1
                                          tabs.SelectedIndex = 2
                                          App.Form1.CurrentTabView = 0
                                          ' The control raises Click from OnClick, as on a mouse click on a tab.
                                          GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tabs, {EventArgs.Empty})
                                          Return App.Form1.CurrentTabView
                                      End Function)
        Assert.Equal(12, view)
    End Sub
End Class
