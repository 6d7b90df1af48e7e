''' <summary>
''' Confirms and runs deletion of the registry errors selected on Form1, optionally writing a backup
''' first, then offers a follow-up link when the deletion sets NeedRescanReg to 1. Load fills
''' captions from LanguageBD and copies Form1's ScanButton styling. GoButton_Click runs the backup
''' and Form1.DeleteErrors at most once per load, guarded by Okdel. LinkLabel42 sets shared flags
''' and closes the form, and FormClosing shows Form10 whenever InitFileEX(LPatch) fails. Okdel,
''' NeedRescanReg and the backup path globals carry state between these handlers and Form1.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Stays 0 until the first click starts work, then becomes 7, which blocks a second run and
    ''' stops the hover image from returning.
    ''' </summary>
    Dim Okdel As Integer = 0

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not InitFileEX(LPatch) Then
            ExtF1 = 7
            Form10.ShowDialog(Me)
            Form10.Dispose()
        End If
    End Sub
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        GoButton.BackgroundImage = Form1.ScanButton.BackgroundImage
        GoButton.ForeColor = Form1.ScanButton.ForeColor
        GoButton.Padding = Form1.ScanButton.Padding
        GoButton.FlatAppearance.BorderSize = Form1.ScanButton.FlatAppearance.BorderSize
        GoButton.FlatAppearance.BorderColor = Form1.ScanButton.FlatAppearance.BorderColor
        Okdel = 0
        Me.Text = LanguageBD(121)
        Dim myControl As Control
        ' Each Tag holds a numeric LanguageBD index; an entry that is blank after trimming leaves
        ' the designer text in place.
        For Each myControl In EnumerateAllControlsOnAForm(Me)
            If myControl.Tag <> "" Then
                If Trim(LanguageBD(Val(myControl.Tag))) <> "" Then myControl.Text = LanguageBD(Val(myControl.Tag))
            End If
        Next
        Label3.Visible = False
        LinkLabel42.Visible = False
        ' Centres horizontally, e.g. form width 400 and checkbox width 100 give 150 plus XPsize.
        CheckBox1.Left = Me.Width / 2 - CheckBox1.Width / 2 + XPsize
        GoButton.Left = Me.Width / 2 - GoButton.Width / 2 + XPsize
        LinkLabel42.Left = Me.Width / 2 - LinkLabel42.Width / 2 + XPsize - 3
        RunRestRegErr = 0
    End Sub
    Private Sub GoButton_Click(sender As Object, e As EventArgs) Handles GoButton.Click
        On Error Resume Next
        GoButton.Focus()
        If JFolderScan = False Then Exit Sub

        If Okdel = 0 Then
            ProgressBar1.Value = 0
            Okdel = 7
            If CheckBox1.Checked Then
                ' Doubles the bar range when backing up, e.g. 50 selected errors gives a maximum
                ' of 100.
                ProgressBar1.Maximum = SelectRegErrorCount * 2
                ' Only the first backup builds a timestamped path under AppPath()'s Backup folder;
                ' later runs reuse PathForOneBackF.
                If saveBackUpinOneF = 0 Then
                    saveBackUpinOneF = 7
                    vBackUPpath = AppPath() & "Backup\Cydetra Registry Cleaner [ID " & Format(Now, "ddMMyyyy") & Format(Now, "Hmmss") & "].Backup"
                    PathForOneBackF = vBackUPpath
                Else
                    vBackUPpath = PathForOneBackF
                End If
                Err.Clear()
                Form1.CreateBackupAutomatic()
                ' With On Error Resume Next, a backup failure appears only in Err, so this check
                ' stops deletion from running without a backup.
                If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical) : Exit Sub
            Else
                ProgressBar1.Maximum = SelectRegErrorCount
            End If
            ' Cleared first so only DeleteErrors can set it to 1 and trigger the rescan link.
            NeedRescanReg = 0
            Form1.ListView1.Items.Item(0).EnsureVisible()

            Form1.DeleteErrors()

            If NeedRescanReg = 1 Then
                Label1.Visible = False
                Label3.Visible = True
                LinkLabel42.Visible = True
            End If
        End If
    End Sub
    Private Sub GoButton_GotFocus(sender As Object, e As EventArgs) Handles GoButton.GotFocus
        ' Moves focus off the button at once.
        Label2.Focus()
    End Sub
#Region "Eff button"
    Private Sub GoButton_MouseDown(sender As Object, e As MouseEventArgs) Handles GoButton.MouseDown
        GoButton.BackgroundImage = BtnNormal
    End Sub

    Private Sub GoButton_MouseHover(sender As Object, e As EventArgs) Handles GoButton.MouseHover
        If Okdel = 0 Then GoButton.BackgroundImage = BtnMove
    End Sub

    Private Sub GoButton_MouseLeave(sender As Object, e As EventArgs) Handles GoButton.MouseLeave
        GoButton.BackgroundImage = BtnNormal
    End Sub


    Private Sub GoButton_MouseMove(sender As Object, e As MouseEventArgs) Handles GoButton.MouseMove
        If Okdel = 0 Then
            If MouseButtons = 0 Then GoButton.BackgroundImage = BtnMove
        End If
    End Sub

#End Region

    Private Sub LinkLabel42_Click(sender As Object, e As EventArgs) Handles LinkLabel42.Click
        If BackupTyped > 96.847 And BackupTyped < 96.8507 Then
            If DeleteItemsErr = True Then
                Form10.ShowDialog(Me)
                Form10.Dispose()
            End If
        Else
            Form10.ShowDialog(Me)
            Form10.Dispose()
        End If
        ' These flags are set before closing; saveBackUpinOneF at 7 makes later backups reuse the
        ' same path.
        saveBackUpinOneF = 7
        RunRestRegErr = 7
        Me.Close()
    End Sub
End Class
