Imports System.IO
Imports Microsoft.Win32

Public Class Form16

    ''' <summary>
    ''' How the file names of Backup\*.Backup begin, at the index of their category in ComboBox1
    ''' (0 is "All"), and the LanguageBD entry naming each category.
    ''' </summary>
    Dim BackupNames() As String = {"", "Cydetra Registry Cleaner", "Cydetra History List", "Cydetra Software Keys", "Cydetra Search In Registry", "Cydetra StartUP Manager", "Cydetra Uninstall Manager"}
    Dim CategoryBD() As Integer = {183, 202, 204, 82, 83, 207, 208}

    Private Sub Form16_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim i As Integer
        Me.Text = LanguageBD(229)
        For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
            If ctrl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctrl.Tag))) <> "" Then ctrl.Text = LanguageBD(Val(ctrl.Tag))
            End If
        Next
        ListView2.Columns(0).Text = LanguageBD(92) 'Type
        ListView2.Columns(1).Text = LanguageBD(93) 'Information
        ListView2.Columns(2).Text = LanguageBD(94) 'Date & Time
        For i = 0 To 6
            ComboBox1.Items.Add(LanguageBD(CategoryBD(i)))
        Next
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ListBackups()
    End Sub

    ''' <summary>
    ''' Lists the backups of the category chosen in ComboBox1. Each file is one row, with the
    ''' [Data] header as information, except the StartUP Manager file: each of its four-field lines
    ''' is a deleted entry of its own ("HKCU\Run|date|time|" in the key field). Five-field lines are
    ''' disabled entries, which the start-up list enables again. The Tag holds the file and, for
    ''' such a line, the line.
    ''' </summary>
    Sub ListBackups()
        On Error Resume Next
        Dim f, line As String
        Dim d() As String
        Dim c As Integer
        ListView2.Items.Clear()
        TextBox1.Text = ""
        For Each f In Directory.GetFiles(AppPath() & "Backup", "*.Backup")
            For c = 1 To 6
                If Path.GetFileName(f).StartsWith(BackupNames(c), StringComparison.OrdinalIgnoreCase) Then Exit For
            Next
            If c <= 6 And (ComboBox1.SelectedIndex = 0 Or ComboBox1.SelectedIndex = c) Then
                If c = 5 Then
                    For Each line In File.ReadAllLines(f)
                        d = Split(line, "‡¦‡")
                        If UBound(d) = 3 Then
                            With ListView2.Items.Add(LanguageBD(CategoryBD(c)))
                                .SubItems.Add(d(1))
                                .SubItems.Add(Split(d(0), "|")(1) & " " & Split(d(0), "|")(2))
                                .Tag = New String() {f, line}
                            End With
                        End If
                    Next
                Else
                    With ListView2.Items.Add(LanguageBD(CategoryBD(c)))
                        Select Case c
                            Case 1
                                .SubItems.Add(sGetINI(f, "Data", "Errors", "0") & " " & LanguageBD(196))
                            Case 2
                                .SubItems.Add(sGetINI(f, "Data", "Count", "0") & " " & LanguageBD(197))
                            Case Else
                                .SubItems.Add(sGetINI(f, "Data", "Software", ""))
                        End Select
                        .SubItems.Add(sGetINI(f, "Data", "Date", "") & " " & sGetINI(f, "Data", "Time", ""))
                        .Tag = New String() {f, ""}
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The lines of the selected backup: the whole file, or the one line of a StartUP Manager row.
    ''' </summary>
    Function SelectedLines() As String()
        Dim t() As String = ListView2.SelectedItems(0).Tag
        If t(1) = "" Then Return File.ReadAllLines(t(0))
        Return New String() {t(1)}
    End Function

    ''' <summary>
    ''' Restore: every "key‡¦‡name‡¦‡value‡¦‡type" line of the selected backup goes back into the
    ''' registry; "Key" lines create the key, "Link" lines the start-up shortcut.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        If ListView2.SelectedItems.Count <> 1 Then Exit Sub
        Dim line, key As String
        Dim d() As String
        Dim data As Object
        Dim kind As RegistryValueKind
        For Each line In SelectedLines()
            d = Split(line, "‡¦‡")
            If UBound(d) >= 3 Then
                key = Split(d(0), "|")(0)
                data = d(2)
                If d(3) = "Link" Then
                    CreateLink(My.Computer.FileSystem.GetParentPath(key), d(1) & ".lnk", d(2))
                Else
                    ' The start-up manager keeps its location label: "HKCU\Run", "HKLM\RunOnce*32 Bit".
                    If Not key.StartsWith("HKEY_") Then
                        key = IIf(key.StartsWith("HKLM"), "HKEY_LOCAL_MACHINE", "HKEY_CURRENT_USER") & "\SOFTWARE\" & IIf(InStr(key, "*32 Bit"), "Wow6432Node\", "") & "Microsoft\Windows\CurrentVersion\" & Replace(GetKeyPath(key), "*32 Bit", "")
                    End If
                    If d(3) = "Key" Then
                        CreateKeyParser(key)
                    Else
                        ' The data is kept as text: numbers in decimal, binary in hex, which
                        ' SetRegValue reads, and MultiString entries joined with "‡|‡".
                        kind = [Enum].Parse(GetType(RegistryValueKind), d(3))
                        Select Case kind
                            Case RegistryValueKind.DWord
                                data = CInt(d(2))
                            Case RegistryValueKind.QWord
                                data = CLng(d(2))
                            Case RegistryValueKind.MultiString
                                data = Split(d(2), "‡|‡")
                        End Select
                        SetRegValue(CType(CInt([Enum].Parse(GetType(VReg.ROOT_KEYS), GetRootPath(key))), RegistryHive), GetKeyPath(key), d(1), data, kind)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Delete: removes the backup file, or for a StartUP Manager row writes its file again without
    ''' that line.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        If ListView2.SelectedItems.Count <> 1 Then Exit Sub
        Dim t() As String = ListView2.SelectedItems(0).Tag
        If t(1) = "" Then
            File.Delete(t(0))
        Else
            File.WriteAllLines(t(0), Filter(File.ReadAllLines(t(0)), t(1), False), System.Text.Encoding.Unicode)
        End If
        ListBackups()
    End Sub

    ''' <summary>
    ''' Preview: shows the lines of the selected backup in TextBox1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If ListView2.SelectedItems.Count <> 1 Then Exit Sub
        TextBox1.Text = Replace(Join(SelectedLines(), vbCrLf), "‡¦‡", "   ")
    End Sub

End Class
