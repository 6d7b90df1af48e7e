Public Class Form10
    Private Sub Form10_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Text = LanguageBD(255)
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            If ctl.Tag <> "" AndAlso Trim(LanguageBD(Val(ctl.Tag))) <> "" Then ctl.Text = LanguageBD(Val(ctl.Tag))
        Next
    End Sub

    ''' <summary>
    ''' Checks the values as GetSettings checks Data\ProductKey at the start, and writes them there
    ''' only when they pass; a blank e-mail is read back there as "850". Also used by Form17.
    ''' </summary>
    Friend Shared Function RegisterKey(ByVal UserName As String, ByVal Email As String, ByVal Key As String, ByVal HardwareKey As String) As Boolean
        UserName = Trim(UserName)
        Email = Trim(Email)
        Key = Trim(Key)
        HardwareKey = Trim(HardwareKey)
        Dim jmin As String = Email
        If jmin = "" Then jmin = "850"
        If EnumControlsInContainer(UserName & jmin, Key) < 3.1409851 And EnumControlsInContainer(UserName & jmin, Key) > 3.1409251 Then
            If CheckHardware(HardwareKey, Key) Then
                writeINI(LPatch, "Data", "UserName", UserName, False)
                writeINI(LPatch, "Data", "Email", Email, False)
                writeINI(LPatch, "Data", "Product key", Key, False)
                writeINI(LPatch, "Data", "HardwareKey", HardwareKey, False)
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The hardware key is the one an earlier activation (Form17) left in Data\ProductKey. The
    ''' registration counts from the next start, when GetSettings reads the file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If RegisterKey(TextBox1.Text, TextBox2.Text, TextBox3.Text, sGetINI(LPatch, "Data", "HardwareKey", "")) Then
            Label5.Text = LanguageBD(252)
            Button1.Enabled = False
        Else
            Label5.Text = LanguageBD(251)
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error Resume Next
        If LCase(CurLang) = LCase("russian.lng") Then Process.Start("http://vendor.example") Else Process.Start("http://vendor.example/en/index.html")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        OpenEmail("support@vendor.example", "Dorretro Cleaner: " & LanguageBD(267), "")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Form17.ShowDialog(Me)
        Form17.Dispose()
    End Sub
End Class
