Imports Microsoft.Win32

''' <summary>
''' Registry optimizer. The analysis lists the hives of hivelist with their size now and saves a
''' compacted copy of each (SaveKey writes a hive without its free space); "Apply && Reboot PC" puts
''' the copies in place (ReplaceKey), leaves a start-up link that starts the program with -message
''' and restarts. Started so (OPTcopleate = 1) it shows the new registry size.
''' </summary>
Public Class Form11

    ''' <summary>
    ''' Predefined Win32 root key handles, passed to SaveKey and ReplaceKey.
    ''' </summary>
    Private Const HKEY_LOCAL_MACHINE = &H80000002
    Private Const HKEY_USERS = &H80000003
    ''' <summary>
    ''' Hive paths read from hivelist are rebuilt on this drive, as in Form12.
    ''' </summary>
    Dim Sysdrives As String = "C:\"
    ''' <summary>
    ''' Holds the compacted copies (named as their hive) and the replaced hives (.Old).
    ''' </summary>
    Dim OptPath As String = AppPath() & "Backup\Optimize\"
    Dim SizeNow As Long = 0
    Dim SizeAfter As Long = 0

    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)             ' Setting Language
            If ctl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctl.Tag))) <> "" Then ctl.Text = LanguageBD(Val(ctl.Tag))
            End If
        Next
        Text = LanguageBD(405)
        ListView1.Columns(0).Text = LanguageBD(273)
        ListView1.Columns(1).Text = LanguageBD(274)
        ListView1.Columns(2).Text = LanguageBD(275)
        ListView1.Columns(3).Text = Trim(LanguageBD(270)).TrimEnd(":"c)

        If OPTcopleate = 1 Then                 ' after the restart (-message)
            ' The start-up link and its script have done their job.
            My.Computer.FileSystem.DeleteFile(GetSpecialFolderPath(Folder.CSIDL_STARTUP) & "\Dorretro_RegOptimizer.lnk")
            My.Computer.FileSystem.DeleteFile(AppPath() & "Data\DorreTro Cleaner.vbs")
            Analyse(False)
            Label2.Text = LanguageBD(287) & " " & GetSize(SizeNow)
            Button1.Visible = False
            Button2.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Analyse(True)
    End Sub

    ''' <summary>
    ''' Lists the MACHINE and USER hives of HKLM\SYSTEM\CurrentControlSet\Control\hivelist with the
    ''' size of their files; with MakeCopies it saves a compacted copy of each into OptPath, shows
    ''' the sizes after and ends with the summary, or with LanguageBD(302) when no copy could be made.
    ''' </summary>
    Public Sub Analyse(ByVal MakeCopies As Boolean)
        Dim nCopies As Integer = 0
        ListView1.Items.Clear()
        SizeNow = 0
        SizeAfter = 0
        Label2.Text = LanguageBD(279)
        Label2.Refresh()
        If MakeCopies Then
            If InitFileEX(OptPath) Then My.Computer.FileSystem.DeleteDirectory(OptPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            My.Computer.FileSystem.CreateDirectory(OptPath)
        End If
        Using hl As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\hivelist")
            If hl IsNot Nothing Then
                For Each sName As String In hl.GetValueNames()
                    ' "\REGISTRY\MACHINE\SOFTWARE" = "\Device\HarddiskVolume2\Windows\System32\config\SOFTWARE".
                    ' Volatile hives (HARDWARE) have no file.
                    Dim sPart() As String = sName.Split("\"c)
                    Dim sFile As String = CStr(hl.GetValue(sName))
                    If sPart.Length <> 4 OrElse Trim(sFile) = "" OrElse (UCase(sPart(2)) <> "MACHINE" And UCase(sPart(2)) <> "USER") Then Continue For
                    ' Drops "\Device\HarddiskVolume2\" and places the rest on Sysdrives.
                    sFile = Sysdrives & sFile.Substring(sFile.IndexOf("\", sFile.IndexOf("\", 1) + 1) + 1)
                    Dim lNow As Long = GetRegSize(sFile)
                    Dim lAfter As Long = 0
                    If MakeCopies Then
                        SaveKey(sPart(3), OptPath & sPart(3), If(UCase(sPart(2)) = "MACHINE", HKEY_LOCAL_MACHINE, HKEY_USERS))
                        lAfter = GetRegSize2(OptPath & sPart(3))
                    End If
                    With ListView1.Items.Add(sPart(3))
                        .Tag = UCase(sPart(2))
                        .SubItems.Add(GetSize(lNow))
                        .SubItems.Add(If(lAfter > 0, GetSize(lAfter), ""))
                        .SubItems.Add(If(lAfter > 0, GetSize(lNow - lAfter), ""))
                    End With
                    ' A hive without a copy stays as it is.
                    If lAfter > 0 Then nCopies = nCopies + 1 Else lAfter = lNow
                    SizeNow = SizeNow + lNow
                    SizeAfter = SizeAfter + lAfter
                Next
            End If
        End Using
        Button2.Enabled = nCopies > 0
        If Not MakeCopies Then Exit Sub
        Label2.Text = LanguageBD(278) & " " & GetSize(SizeNow) & vbCrLf & LanguageBD(269) & " " & GetSize(SizeAfter) & vbCrLf & LanguageBD(270) & " " & GetSize(SizeNow - SizeAfter) & vbCrLf & vbCrLf
        If nCopies > 0 Then Label2.Text = Label2.Text & LanguageBD(276) & vbCrLf & LanguageBD(277) Else Label2.Text = Label2.Text & LanguageBD(302)
    End Sub

    ''' <summary>
    ''' Puts the copies in place at the next start, leaves the -message start-up link (as Form12 does
    ''' for -result) and restarts.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim nDone As Integer = 0
        For Each it As ListViewItem In ListView1.Items
            If GetRegSize2(OptPath & it.Text) > 0 Then
                If ReplaceKey(it.Text, OptPath & it.Text, OptPath & it.Text & ".Old", If(it.Tag = "MACHINE", HKEY_LOCAL_MACHINE, HKEY_USERS)) = 0 Then nDone = nDone + 1
            End If
        Next
        If nDone = 0 Then MsgBox(LanguageBD(302), MsgBoxStyle.Exclamation) : Exit Sub

        If Val(My.Computer.Info.OSVersion) > 6.1 Then
            CreateSCVB("-message")
            CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegOptimizer.lnk", AppPath() & "Data\DorreTro Cleaner.vbs", "", 1)
        Else
            CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegOptimizer.lnk", Application.ExecutablePath, "-message", 1)
        End If
        ShutDown()
    End Sub

End Class
