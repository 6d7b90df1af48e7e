''' <summary>
''' Shows program information: localizes captions, fills the version label and a label mirrored from
''' Form1, centers LinkLabel41 and hides it for a narrow range of BackupTyped. The links open the
''' update dialog, a web page, an email draft or Form10.
''' </summary>
Public Class Form9
    Private Sub Form9_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            If ctl.Tag <> "" Then
                If Trim$(LanguageBD(Val(ctl.Tag))) <> "" Then
                    ctl.Text = LanguageBD(Val(ctl.Tag)) 'Меняем надписи согласно языку
                End If
            End If
        Next
        Label2.Text = LanguageBD(258) & " " & "5.1.4.0"
        Label6.Text = Form1.LinkLabel5.Text
        ' Centered by half widths, then shifted 18 px left; a 400 px form and a 100 px link give
        ' 200-50-18 = 132.
        LinkLabel41.Left = (Me.Width \ 2) - (LinkLabel41.Width \ 2) - 18
        ' Both bounds are exclusive.
        If BackupTyped > 96.847 And BackupTyped < 96.8507 Then LinkLabel41.Visible = False
    End Sub
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Both flags are set before ShowDialog so they are in place when Form13 opens; Dispose
        ' afterwards makes the next click build a fresh Form13.
        ShowUPDwindow = 1
        FormUPDloadType = 1
        Form13.ShowDialog(Me)
        Form13.Dispose()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The language file name is compared case-insensitively; any other language gets the
        ' English page.
        If LCase(CurLang) = LCase("russian.lng") Then
            Process.Start("http://vendor.example")
        Else
            Process.Start("http://vendor.example/en/index.html")
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The subject carries Label2's text, which Load filled with the localized version line.
        OpenEmail("support@vendor.example", "Dorretro Cleaner: " & Label2.Text, "")
    End Sub

    Private Sub LinkLabel41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel41.Click
        ' ExtF1 is set before the modal Form10 opens, which is then disposed.
        ExtF1 = 10
        Form10.ShowDialog(Me)
        Form10.Dispose()
    End Sub
End Class
