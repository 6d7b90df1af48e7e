Imports System.Threading

''' <summary>
''' Runs the program as Sub Main does, on a thread of its own, and lets the tests act on its windows
''' there (the default forms belong to the thread that made them).
''' </summary>
Public Module App
    Private UiThread As Thread
    Private Main As Form

    ''' <summary>The main window, the default instance that Sub Main runs. Call it inside Run.</summary>
    Public ReadOnly Property Form1 As Form1
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms.Form1
        End Get
    End Property

    Public Sub Run(ByVal work As Action)
        Start()
        Main.Invoke(work)
    End Sub

    Public Function Run(Of T)(ByVal work As Func(Of T)) As T
        Start()
        Return CType(Main.Invoke(work), T)
    End Function

    ''' <summary>Waits, letting the program work, until the condition (checked on its thread) holds.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do
            If Run(condition) Then Return True
            Thread.Sleep(100)
        Loop While Now < limit
        Return False
    End Function

    ''' <summary>Waits for the registration dialog that the unregistered copy shows after some jobs, and closes it unanswered.</summary>
    Public Function CloseRegistrationDialog() As Boolean
        Return WaitFor(Function()
                           Dim nag As Form10 = Application.OpenForms.OfType(Of Form10)().FirstOrDefault()
                           If nag IsNot Nothing Then nag.Close()
                           Return nag IsNot Nothing
                       End Function)
    End Function

    Private Sub Start()
        If Main IsNot Nothing Then Return
        UiThread = New Thread(AddressOf GlobalVar.Main)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        ' The licence check shows the registration dialog (more than once) while the window loads:
        ' it is closed unanswered, as by a user who goes on unregistered, until the load ends.
        Dim limit As Date = Now.AddSeconds(120)
        Do While Now < limit
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If TypeOf f Is Form10 AndAlso f.IsHandleCreated Then f.BeginInvoke(New Action(AddressOf f.Close))
                If TypeOf f Is Form1 AndAlso f.IsHandleCreated AndAlso f.Visible Then Main = f
            Next
            If Main IsNot Nothing AndAlso CydetraProgLoadComplete = 7 Then Exit Do
            Thread.Sleep(100)
        Loop
    End Sub
End Module
