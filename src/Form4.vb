''' <summary>
''' Adds one start-up entry named by TextBox1 for the program path in TextBox2 (Button3 fills it
''' from a file dialog), either as a Run registry value or as a shortcut in a Startup folder. After
''' writing, it asks Form1 to reload its start-up list and closes.
''' </summary>
Public Class Form4
    Private Sub Form4_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Text = LanguageBD(207)
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            ' Tag holds an index into LanguageBD; a control with an empty Tag or a blank string
            ' keeps its designer text.
            If ctl.Tag <> "" AndAlso Trim(LanguageBD(Val(ctl.Tag))) <> "" Then ctl.Text = LanguageBD(Val(ctl.Tag))
        Next
        ' Defaults to case 0, the current user's Run key.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then TextBox2.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' ComboBox1 lists the places StartUPRunKeys reads, under the location labels ListView4 shows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        On Error Resume Next
        ' Both a name and a path are required; otherwise nothing is written.
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then Exit Sub
        Select Case ComboBox1.SelectedIndex
            Case 0
                SetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", TextBox1.Text, TextBox2.Text)
            Case 1
                SetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", TextBox1.Text, TextBox2.Text)
            Case 2
                ' The name becomes the shortcut file name, so "Tool" gives "Tool.lnk".
                CreateLink(Environment.GetFolderPath(Environment.SpecialFolder.Startup), TextBox1.Text & ".lnk", TextBox2.Text)
            Case 3
                CreateLink(GetSpecialFolderPath(Folder.CSIDL_COMMON_STARTUP), TextBox1.Text & ".lnk", TextBox2.Text)
        End Select
        ' Because of On Error Resume Next, this refresh and the close still run when writing
        ' failed.
        Form1.StartUPRunKeys()
        Me.Close()
    End Sub
End Class
