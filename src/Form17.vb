Public Class Form17
    Private Sub Form17_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Text = LanguageBD(436)
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            If ctl.Tag <> "" AndAlso Trim(LanguageBD(Val(ctl.Tag))) <> "" Then ctl.Text = LanguageBD(Val(ctl.Tag))
        Next
        TextBox1.Text = sGetINI(LPatch, "Data", "UserName", "")
        TextBox2.Text = sGetINI(LPatch, "Data", "Email", "")
        TextBox3.Text = sGetINI(LPatch, "Data", "Product key", "")
        ' DeleteItemsErr is False only when GetSettings found the copy registered and activated.
        If DeleteItemsErr = False Then Label7.Text = LanguageBD(421)
        TextBox4.Text = ComputerCode()
    End Sub

    ''' <summary>
    ''' What CheckHardware matches on this computer together with the product key: the first disk
    ''' that reports a serial, as model (serial), else the CPU id.
    ''' </summary>
    Private Function ComputerCode() As String
        Dim hddInfo As New HddSN
        Try
            For kl As Integer = 0 To 25
                hddInfo.CurrentDrive = kl
                If Trim(hddInfo.GetSerialNumber) <> "" Then Return hddInfo.GetModelNumber & " (" & hddInfo.GetSerialNumber & ")"
            Next
        Catch
        End Try
        Return Module2API.GetCPUid()
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Form10.RegisterKey(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox5.Text) Then
            Label7.Text = LanguageBD(431)
        Else
            Label7.Text = LanguageBD(432)
        End If
    End Sub
End Class
