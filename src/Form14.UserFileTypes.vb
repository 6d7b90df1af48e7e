' Settings handlers for Form14 that keep three copies of each option in step: the control, a
' string slot in SettingAPP and a key in the INI file at AppPath() & ConfPatch. GetUserFileType
' lists each key of the DCUserFileType section of Data\Config.set in ListView10 and ticks the rows
' whose stored value is "1". Only rows after index 17 can be deleted, and the context menu and the
' delete handler share that limit. Some changes also call Form1 so the main window redraws at
' once.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    Public Sub GetUserFileType()
        ' A failing statement is skipped and the procedure goes on with the next one.
        On Error Resume Next
        Dim count As Integer
        Dim tmpstr As String()

        tmpstr = sGetINIAllKeyInSection(AppPath() & "Data\Config.set", "DCUserFileType")
        For count = 0 To UBound(tmpstr)
            tmpstr(count) = Trim(tmpstr(count))
            ' Stored keys use a colon and rows show an equals sign, so "abc:def" appears as
            ' "abc=def"; the delete handler swaps it back.
            ListView10.Items.Add(Replace(Trim(tmpstr(count)), ":", "="))
            ListView10.Items.Item(ListView10.Items.Count - 1).IndentCount = 1
            If sGetINI(AppPath() & "Data\Config.set", "DCUserFileType", tmpstr(count), "0") = "1" Then
                ListView10.Items.Item(ListView10.Items.Count - 1).Checked = True
            End If
        Next count
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If ListView10.SelectedItems.Count = 1 Then
            ' Rows 0 to 17 cannot be deleted here.
            If ListView10.SelectedItems(0).Index > 17 Then
                ' The row text must be read before Remove on the next line takes the item out of
                ' the list.
                writeINI(AppPath() & ConfPatch, "DCUserFileType", Replace(ListView10.Items.Item(ListView10.SelectedItems(0).Index).Text, "=", ":"), "", True)
                ListView10.Items.Item(ListView10.SelectedItems(0).Index).Remove()

            End If
        End If
    End Sub

    Private Sub ListView10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView10.MouseClick
        If ListView10.SelectedItems.Count = 1 Then
            ' Uses the same threshold as the delete handler, so the menu entry shows only for rows
            ' that can be deleted.
            If ListView10.SelectedIndices(0) > 17 Then
                DeleteToolStripMenuItem.Visible = True
            Else
                DeleteToolStripMenuItem.Visible = False
            End If
        End If

    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

    End Sub

    Private Sub LinkLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel4.Click
        Form17.ShowDialog(Me)
        ' ShowDialog returns only when Form17 closes, so it is disposed right after use.
        Form17.Dispose()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Slot 50 holds the index as text, so choosing the third entry stores "2", which is also
        ' the value written and passed to Form1.
        SettingAPP(50) = ComboBox1.SelectedIndex.ToString
        writeINI(AppPath() & ConfPatch, "UI", "ImageH", ComboBox1.SelectedIndex.ToString, False)
        Form1.SetHeaders(ComboBox1.SelectedIndex.ToString)

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.CheckState = Windows.Forms.CheckState.Checked Then
            SettingAPP(52) = "1"
            writeINI(AppPath() & ConfPatch, "UI", "ChangeImageDC", "1", False)
        Else
            SettingAPP(52) = "0"
            writeINI(AppPath() & ConfPatch, "UI", "ChangeImageDC", "0", False)
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.CheckState = Windows.Forms.CheckState.Checked Then
            SettingAPP(53) = "1"
            writeINI(AppPath() & ConfPatch, "UI", "OneIcon", "1", False)
        Else
            SettingAPP(53) = "0"
            writeINI(AppPath() & ConfPatch, "UI", "OneIcon", "0", False)
        End If
        ' Headers are rebuilt with the current ComboBox1 index so the OneIcon change shows at
        ' once.
        Form1.SetHeaders(ComboBox1.SelectedIndex.ToString)
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        SettingAPP(54) = ComboBox2.SelectedIndex.ToString
        writeINI(AppPath() & ConfPatch, "UI", "BtnStyle", ComboBox2.SelectedIndex.ToString, False)
        Form1.SetButtons(ComboBox2.SelectedIndex.ToString)
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.CheckState = Windows.Forms.CheckState.Checked Then
            SettingAPP(55) = "1"
            ' The numeric IgnLogFPATH is kept beside slot 55's string form of the same flag.
            IgnLogFPATH = 1
            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredLogPathDS", "1", False)
        Else
            SettingAPP(55) = "0"
            IgnLogFPATH = 0
            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredLogPathDS", "0", False)
        End If
    End Sub

End Class
