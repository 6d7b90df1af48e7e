''' <summary>
''' Asks to confirm removal of the uninstall entry whose name and key path it shows; on confirmation
''' it optionally backs it up, has Form1 delete it, and drops its record and list row.
''' </summary>
Public Class Form3
    Private Sub Form3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Text = LanguageBD(208)
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            If ctl.Tag <> "" AndAlso Trim(LanguageBD(Val(ctl.Tag))) <> "" Then ctl.Text = LanguageBD(Val(ctl.Tag))
        Next
        ' Form1 sets Label1 and PictureBox1; the entry is the ListView5 selection (UninstalllCheckSel).
        Label2.Text = LanguageBD(155) & " " & CurentUninstallNameS
        Label3.Text = LanguageBD(154) & " " & CurentUninstallS
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        On Error Resume Next
        If SettingAPP(26) = "1" Then
            vBackUPpath = AppPath() & "Backup\Cydetra Uninstall Manager [ID " & Format(Now, "ddMMyyyy") & Format(Now, "Hmmss") & "].Backup"
            ' Clearing first means the check below sees only an error from the backup, so a failed
            ' backup stops before anything is deleted.
            Err.Clear()
            Form1.CreateBackupUninstallM()
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical) : Exit Sub
        End If
        Form1.DeleteUninstallM()
        ' The entry's record is found by its key path, field 9 of the record.
        For ik As Integer = Form1.VirtualLVUninstallM.Count To 1 Step -1
            ' The loop walks from the end, so a removal never shifts records still to be checked.
            If Split(Form1.VirtualLVUninstallM(ik), "-.-+/‡¦‡\+-.-")(9) = CurentUninstallS Then Form1.VirtualLVUninstallM.Remove(ik)
        Next
        ' The list rows are keyed by the entry's key path.
        Form1.ListView5.Items.RemoveByKey(CurentUninstallS)
        Me.Close()
    End Sub
End Class
