''' <summary>
''' Test helper, not part of the program. The update window finds the running program by its process
''' name, which is the name of the file Mono was started with: started under the program's file name,
''' this loads the program from the path given first and, as the program's update window is used, runs
''' "update now" over the file named second; it ends when the download has.
''' </summary>
Module UpdateHarness
    <STAThread>
    Sub Main(ByVal args As String())
        Dim program As Assembly = Assembly.LoadFrom(args(0))
        Dim update As Type = program.GetType("WindowsApplication1.Update")
        update.GetField("NeedUPD").SetValue(Nothing, 1)
        CType(update.GetField("items").GetValue(Nothing), List(Of ListViewItem)).Add(New ListViewItem(args(1)))
        Dim f As Form = CType(Activator.CreateInstance(program.GetType("WindowsApplication1.Form13")), Form)
        Dim link As LinkLabel = CType(f.GetType().GetProperty("LinkLabel1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), LinkLabel)
        Dim download As FieldInfo = f.GetType().GetField("T771", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim poll As New Timer With {.Interval = 200}
        AddHandler f.Shown, Sub()
                                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                poll.Start()
                            End Sub
        AddHandler poll.Tick, Sub() If download.GetValue(f) Is Nothing Then f.Close()
        Application.Run(f)
    End Sub
End Module
