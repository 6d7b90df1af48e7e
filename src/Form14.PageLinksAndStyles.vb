' Runs the options pages of the form and saves each option as it changes. Clicking a link shows
' one group box page, hides the other eight, and colours that link silver on white text while the
' other eight links go back to white with black text. Check box, combo box and list view handlers
' copy each option into a slot of the shared Settingapp array, sometimes into a runtime variable
' too, and write it to the INI file at AppPath() & ConfPatch. Some handlers only write once
' CydetraProgLoadComplete = 7 or LoadCopleteV = 1, so filling controls during loading is not saved
' back. SetWinStyle, GroupBox5_Paint and REparentLV adjust how the list views look.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the GroupBox6 page. Every page handler here follows the same pattern over the same
    ''' nine group boxes and nine links, so adding a page means adding its box and link to every
    ''' handler.
    ''' </summary>
    Private Sub LinkLabel22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel22.Click
        GroupBox6.Visible = True
        GroupBox5.Visible = False
        GroupBox2.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        ' Marks the active link silver with white text. The lines below reset every other page
        ' link to the inactive look, so only one link at a time looks selected.
        LinkLabel22.BackColor = Color.Silver
        LinkLabel22.LinkColor = Color.White
        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel22_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel22.LinkClicked

    End Sub


    ''' <summary>
    ''' Shows the GroupBox7 page, which holds ListView8. Otherwise the same as the other page
    ''' handlers.
    ''' </summary>
    Private Sub LinkLabel24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel24.Click
        GroupBox7.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox2.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel24.BackColor = Color.Silver
        LinkLabel24.LinkColor = Color.White

        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel24_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel24.LinkClicked

    End Sub

    ''' <summary>
    ''' Shows the GroupBox8 page and highlights LinkLabel25.
    ''' </summary>
    Private Sub LinkLabel25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel25.Click
        GroupBox8.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox2.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel25.BackColor = Color.Silver
        LinkLabel25.LinkColor = Color.White

        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel25_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel25.LinkClicked

    End Sub

    ''' <summary>
    ''' Shows the GroupBox10 page and highlights LinkLabel27.
    ''' </summary>
    Private Sub LinkLabel27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel27.Click
        GroupBox10.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox2.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel27.BackColor = Color.Silver
        LinkLabel27.LinkColor = Color.White

        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel27_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel27.LinkClicked

    End Sub

    Private Sub LinkLabel40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel40.Click
        ' The work sits in ShowOneClickMenu so other code in the class can open this page without
        ' a click event.
        ShowOneClickMenu()

    End Sub
    ''' <summary>
    ''' Shows the GroupBox11 page and highlights LinkLabel40, the same way the link click handlers
    ''' switch pages.
    ''' </summary>
    Private Sub ShowOneClickMenu()
        GroupBox11.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox2.Visible = False
        GroupBox10.Visible = False
        GroupBox1.Visible = False
        LinkLabel40.BackColor = Color.Silver
        LinkLabel40.LinkColor = Color.White

        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub
    Private Sub LinkLabel40_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel40.LinkClicked

    End Sub


    ''' <summary>
    ''' Shows the GroupBox9 page and highlights LinkLabel26.
    ''' </summary>
    Private Sub LinkLabel26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel26.Click
        GroupBox9.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox2.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel26.BackColor = Color.Silver
        LinkLabel26.LinkColor = Color.White

        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel26_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel26.LinkClicked

    End Sub

    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        ' Clears the first twelve scan categories. ListView1 must hold at least 12 items, or
        ' Items.Item(g) throws. Each uncheck raises ListView1_ItemChecked, which writes "0" for
        ' that category to the INI file when LoadCopleteV = 1.
        For g As Integer = 0 To 11
            ListView1.Items.Item(g).Checked = False
        Next g
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub

    Private Sub LinkLabel21_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel21.LinkClicked
        ' Sets CurentIgnoreType to 0 before Form7 opens, so that dialog reads it. ShowDialog
        ' blocks until Form7 closes, and then it is disposed.
        CurentIgnoreType = 0
        Form7.ShowDialog(Me)
        Form7.Dispose()
    End Sub


    Private Sub CheckBox31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox31.CheckedChanged
        ' Keeps three copies of the removable-drive option in step: Settingapp(18), the IgnRemDrvs
        ' flag as 1 or 0, and the IgnoredRemovableDrives INI key. Nothing gates it, so setting
        ' Checked from code also writes the file.
        If CheckBox31.CheckState = CheckState.Checked Then
            Settingapp(18) = "1"
            IgnRemDrvs = 1
            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredRemovableDrives", "1", False)
        Else
            Settingapp(18) = "0"
            IgnRemDrvs = 0
            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredRemovableDrives", "0", False)
        End If
    End Sub

    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        ' Stores the registry-scan backup option only in Settingapp(19) and the CreateBackup key
        ' of the ScanRegSetting section.
        If CheckBox13.CheckState = CheckState.Checked Then
            Settingapp(19) = "1"

            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "CreateBackup", "1", False)
        Else
            Settingapp(19) = "0"

            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "CreateBackup", "0", False)
        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Acts only on a user change once loading is done (both flags set). Example: item
        ' "Deutsch" checks LangPath\Deutsch.lng. If InitFileEX accepts it, CurLang becomes
        ' "Deutsch.lng". If not, CurLang falls back to "English [Default]", but the INI and
        ' Settingapp(0) still get the item text "Deutsch".
        If CydetraProgLoadComplete = 7 Then
            If LoadCopleteV = 1 Then
                CurLang = ComboBox6.Items(ComboBox6.SelectedIndex).ToString
                If InitFileEX(LangPath & "\" & CurLang & ".lng") Then
                    CurLang &= ".lng"
                Else
                    CurLang = "English [Default]"
                End If
                ' Drops the flag to 0 while forms reload their texts, so that SelectedIndexChanged
                ' handlers fired during the refresh, such as ComboBox8's, skip their INI writes.
                ' Setting it back to 7 afterwards turns saving on again.
                CydetraProgLoadComplete = 0
                Form1.SetLanguage()
                SetLanguage()
                If Form15.Visible = True Then Form15.SetLanguage()
                If Form6.Visible = True Then Form6.SetLanguage()
                ' Restores the start page from the stored string. Val turns "2" into 2, and any
                ' non-numeric text gives 0, so the first page.
                ComboBox8.SelectedIndex = CInt(Val(Settingapp(1)))
                CydetraProgLoadComplete = 7
                writeINI(AppPath() & ConfPatch, "Language", "Name", ComboBox6.Items(ComboBox6.SelectedIndex).ToString, False)
                Settingapp(0) = ComboBox6.Items(ComboBox6.SelectedIndex).ToString
            End If
        End If

    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        ' Saves the start page index as text in Settingapp(1) and the StartPage section, but only
        ' after loading is complete. ComboBox6_SelectedIndexChanged relies on this check while it
        ' resets the selection.
        If CydetraProgLoadComplete = 7 Then
            Settingapp(1) = ComboBox8.SelectedIndex.ToString
            writeINI(AppPath() & ConfPatch, "StartPage", "Page", ComboBox8.SelectedIndex.ToString, False)
        End If
    End Sub

    Private Sub CheckBox29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox29.CheckedChanged
        ' The version check controls whether CheckBox16 can be used. Unchecking clears CheckBox16
        ' before disabling it, and that raises CheckBox16_CheckedChanged, so NewFile is also
        ' written as 0.
        If CheckBox29.CheckState = CheckState.Checked Then
            CheckAutoUPDLastVer = 1
            Settingapp(2) = "1"
            CheckBox16.Enabled = True
            writeINI(AppPath() & ConfPatch, "CheckUPD", "Ver", "1", False)

        Else
            CheckAutoUPDLastVer = 0
            Settingapp(2) = "0"
            CheckBox16.Checked = False
            CheckBox16.Enabled = False
            writeINI(AppPath() & ConfPatch, "CheckUPD", "Ver", "0", False)
        End If
    End Sub

    Private Sub CheckBox16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged
        ' Mirrors the new-file check into CheckAutoUPDLastFile, Settingapp(3) and the NewFile key.
        ' CheckBox29_CheckedChanged clears it whenever version checking is turned off.
        If CheckBox16.CheckState = CheckState.Checked Then
            CheckAutoUPDLastFile = 1
            Settingapp(3) = "1"
            writeINI(AppPath() & ConfPatch, "CheckUPD", "NewFile", "1", False)
        Else
            CheckAutoUPDLastFile = 0
            Settingapp(3) = "0"
            writeINI(AppPath() & ConfPatch, "CheckUPD", "NewFile", "0", False)
        End If

    End Sub

    Private Sub ListView1_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        ' Any error inside, for example from writeINI, is skipped and the next line runs, so a
        ' failed write leaves no trace.
        On Error Resume Next
        ' Item index i maps to Settingapp(i + 4) and one INI key. Example: checking item 3 sets
        ' Settingapp(7) = "1" and StartUP=1. Items past index 11 match no case and are not saved.
        ' Nothing happens until LoadCopleteV = 1, so the checks made while loading are not written
        ' back.
        If LoadCopleteV = 1 Then
            Select Case e.Item.Index
                Case 0
                    If ListView1.Items(0).Checked = True Then
                        Settingapp(4) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "ActiveX/Com", "1", False)
                    Else
                        Settingapp(4) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "ActiveX/Com", "0", False)
                    End If
                Case 1
                    If ListView1.Items(1).Checked = True Then
                        Settingapp(5) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "FileType", "1", False)
                    Else
                        Settingapp(5) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "FileType", "0", False)
                    End If
                Case 2
                    If ListView1.Items(2).Checked = True Then
                        Settingapp(6) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "AppPath", "1", False)
                    Else
                        Settingapp(6) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "AppPath", "0", False)
                    End If
                Case 3
                    If ListView1.Items(3).Checked = True Then
                        Settingapp(7) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "StartUP", "1", False)
                    Else
                        Settingapp(7) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "StartUP", "0", False)
                    End If
                Case 4
                    If ListView1.Items(4).Checked = True Then
                        Settingapp(8) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "SharedDll", "1", False)
                    Else
                        Settingapp(8) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "SharedDll", "0", False)
                    End If
                Case 5
                    If ListView1.Items(5).Checked = True Then
                        Settingapp(9) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Uninstall", "1", False)
                    Else
                        Settingapp(9) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Uninstall", "0", False)
                    End If
                Case 6
                    If ListView1.Items(6).Checked = True Then
                        Settingapp(10) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "HistoryList", "1", False)
                    Else
                        Settingapp(10) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "HistoryList", "0", False)
                    End If
                Case 7
                    If ListView1.Items(7).Checked = True Then
                        Settingapp(11) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "StartMenu", "1", False)
                    Else
                        Settingapp(11) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "StartMenu", "0", False)
                    End If
                Case 8
                    If ListView1.Items(8).Checked = True Then
                        Settingapp(12) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Font", "1", False)
                    Else
                        Settingapp(12) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Font", "0", False)
                    End If
                Case 9
                    If ListView1.Items(9).Checked = True Then
                        Settingapp(13) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Help", "1", False)
                    Else
                        Settingapp(13) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Help", "0", False)
                    End If
                Case 10
                    If ListView1.Items(10).Checked = True Then
                        Settingapp(14) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Sound", "1", False)
                    Else
                        Settingapp(14) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Sound", "0", False)
                    End If
                Case 11
                    If ListView1.Items(11).Checked = True Then
                        Settingapp(15) = "1"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "DeepScan", "1", False)
                    Else
                        Settingapp(15) = "0"
                        writeINI(AppPath() & ConfPatch, "ScanRegSetting", "DeepScan", "0", False)
                    End If
            End Select

        End If
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Only the INI write waits for loading to finish. CountCore and Settingapp(20) change on
        ' every selection change.
        If CydetraProgLoadComplete = 7 Then
            writeINI(AppPath() & ConfPatch, "ScanRegSetting", "Thread", ComboBox7.SelectedIndex.ToString, False)
        End If

        ' Turns the selected index into a thread count: index 0 to 3 gives 1 to 4, and index 4 or
        ' more gives 0. With no selection the index is -1, so CountCore is 0 and Settingapp(20)
        ' holds "-1".
        CountCore = ComboBox7.SelectedIndex + 1
        If CountCore < 0 Or CountCore > 4 Then CountCore = 0
        Settingapp(20) = ComboBox7.SelectedIndex.ToString
    End Sub
    Private Sub GroupBox5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub CheckBox24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox24.CheckedChanged
        ' Stores whether the disk cleaner moves files to the Recycle Bin, in Settingapp(22) and
        ' the DiskCleaner section.
        If CheckBox24.CheckState = CheckState.Checked Then
            Settingapp(22) = "1"
            writeINI(AppPath() & ConfPatch, "DiskCleaner", "MoveToRecycleBin", "1", False)
        Else
            Settingapp(22) = "0"
            writeINI(AppPath() & ConfPatch, "DiskCleaner", "MoveToRecycleBin", "0", False)
        End If
    End Sub
    Private Sub ToolStripMenuItem8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Dim iox As Integer
        ' Checks every item of ListView10. On an empty list the loop runs zero times.
        For iox = 0 To ListView10.Items.Count - 1
            ListView10.Items(iox).Checked = True
        Next
    End Sub

    Private Sub ToolStripMenuItem9_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Dim iox As Integer
        ' Unchecks every item of ListView10.
        For iox = 0 To ListView10.Items.Count - 1
            ListView10.Items(iox).Checked = False
        Next
    End Sub

    Private Sub ToolStripMenuItem10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Dim iox As Integer
        For iox = 0 To ListView10.Items.Count - 1
            ' Checks the first three items (indexes 0, 1 and 2) and unchecks all the others. A
            ' list with fewer than three items just has all its items checked.
            Select Case iox
                Case 0, 1, 2
                    ListView10.Items(iox).Checked = True
                Case Else
                    ListView10.Items(iox).Checked = False
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Switches the look of one control on or off, and only when the value parsed from GetOSv is 6
    ''' or higher. Elements 0, 1 and 8 choose ListView1, ListView10 and ListView8, and their base
    ''' style comes from ListLVDefStyle14 at that same index. Element 10 chooses TreeView1, which
    ''' only gets its theme changed. Any other value does nothing. Example: Elements 1 with State
    ''' True on a non-empty ListView10 sends ListLVDefStyle14(1) Or LVS_EX_FULLROWSELECT Or
    ''' LVS_EX_DOUBLEBUFFER.
    ''' </summary>
    Public Function SetWinStyle(ByVal Elements As Integer, ByVal State As Boolean) As Integer
        Dim resTmp As Integer
        If Convert.ToInt32(Val(GetOSv)) >= 6 Then
            Select Case Elements
                Case 0
                    Select Case State
                        Case False
                            'LVM_SETEXTENDEDLISTVIEWSTYLE = 0x1036
                            SetWindowTheme(ListView1.Handle, "", vbNullString)
                            resTmp = ListLVDefStyle14.Item(0)
                        Case True
                            ' The explorer theme and extra style bits are applied only when the
                            ' list has items. On an empty list resTmp stays 0, so the message
                            ' below sets the extended style to 0.
                            If ListView1.Items.Count > 0 Then
                                SetWindowTheme(ListView1.Handle, "explorer", vbNullString)
                                resTmp = ListLVDefStyle14.Item(0) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                            End If
                    End Select
                    ' A wParam of zero means no mask, so lParam replaces the whole extended style
                    ' instead of only adding bits.
                    SendMessage(ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, IntPtr.Zero, resTmp)
                Case 1
                    Select Case State
                        Case False
                            SetWindowTheme(ListView10.Handle, "", vbNullString)
                            resTmp = ListLVDefStyle14.Item(1)
                        Case True
                            If ListView10.Items.Count > 0 Then
                                SetWindowTheme(ListView10.Handle, "explorer", vbNullString)
                                resTmp = ListLVDefStyle14.Item(1) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                            End If
                    End Select
                    SendMessage(ListView10.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, IntPtr.Zero, resTmp)
                Case 8
                    Select Case State
                        Case False
                            SetWindowTheme(ListView8.Handle, "", vbNullString)
                            resTmp = ListLVDefStyle14.Item(8)
                        Case True
                            If ListView8.Items.Count > 0 Then
                                SetWindowTheme(ListView8.Handle, "explorer", vbNullString)
                                resTmp = ListLVDefStyle14.Item(8) Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                            End If
                    End Select
                    SendMessage(ListView8.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, IntPtr.Zero, resTmp)
                Case 10
                    Select Case State
                        Case False
                            SetWindowTheme(TreeView1.Handle, "", vbNullString)
                        Case True
                            SetWindowTheme(TreeView1.Handle, "explorer", vbNullString)
                    End Select
            End Select

        End If
    End Function

    Private Sub GroupBox5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox5.Paint
        ' When OStype is above 5, draws a 2-pixel border in LV_Border_Color around each borderless
        ' ListView placed directly in GroupBox5. Location and Size are in the group box's
        ' coordinates, so the rectangle matches the list. Controls nested deeper are not drawn
        ' round.
        If OStype > 5 Then
            Dim gr As Graphics = e.Graphics
            Dim pbox As New Pen(LV_Border_Color, 2)
            For Each ctrl As Control In GroupBox5.Controls
                If TypeOf ctrl Is ListView AndAlso DirectCast(ctrl, ListView).BorderStyle = BorderStyle.None Then
                    gr.DrawRectangle(pbox, New Rectangle(ctrl.Location, ctrl.Size))
                End If

            Next
            ' The pen is created on every paint, so it is disposed here each time.
            pbox.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Detaches ListView1 and ListView8 from their containers and attaches them again, showing each
    ''' container while this happens. It always ends with GroupBox5 and GroupBox7 hidden, whatever
    ''' page was open, so callers must show the current page again afterwards.
    ''' </summary>
    Public Sub REparentLV()
        GroupBox5.Visible = True
        Dim myparent As Object = Nothing
        myparent = ListView1.Parent
        ' Setting Parent to Nothing removes the list from the container's Controls collection.
        ' Setting it back to the saved parent adds it again.
        ListView1.Parent = Nothing
        ListView1.Parent = myparent
        GroupBox5.Visible = False
        GroupBox7.Visible = True
        myparent = Nothing
        myparent = ListView8.Parent
        ListView8.Parent = Nothing
        ListView8.Parent = myparent
        GroupBox7.Visible = False

    End Sub

    Private Sub CheckBox25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox25.CheckedChanged
        ' Stores the history backup option in Settingapp(23) and the CreateBackup key of the
        ' History section.
        If CheckBox25.CheckState = CheckState.Checked Then
            Settingapp(23) = "1"
            writeINI(AppPath() & ConfPatch, "History", "CreateBackup", "1", False)
        Else
            Settingapp(23) = "0"
            writeINI(AppPath() & ConfPatch, "History", "CreateBackup", "0", False)
        End If
    End Sub

    Private Sub CheckBox26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox26.CheckedChanged
        ' Settingapp(24) and Manual/CreateBackup hold the first backup option of the manual
        ' section.
        If CheckBox26.CheckState = CheckState.Checked Then
            Settingapp(24) = "1"
            writeINI(AppPath() & ConfPatch, "Manual", "CreateBackup", "1", False)
        Else
            Settingapp(24) = "0"
            writeINI(AppPath() & ConfPatch, "Manual", "CreateBackup", "0", False)
        End If
    End Sub

    Private Sub CheckBox30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox30.CheckedChanged
        ' Settingapp(25) and Manual/CreateBackup1 hold the second backup option in the same Manual
        ' section.
        If CheckBox30.CheckState = CheckState.Checked Then
            Settingapp(25) = "1"
            writeINI(AppPath() & ConfPatch, "Manual", "CreateBackup1", "1", False)
        Else
            Settingapp(25) = "0"
            writeINI(AppPath() & ConfPatch, "Manual", "CreateBackup1", "0", False)
        End If
    End Sub

    Private Sub CheckBox28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox28.CheckedChanged
        ' Stores the uninstall backup option in Settingapp(26).
        If CheckBox28.CheckState = CheckState.Checked Then
            Settingapp(26) = "1"
            writeINI(AppPath() & ConfPatch, "Uninstall", "CreateBackup", "1", False)
        Else
            Settingapp(26) = "0"
            writeINI(AppPath() & ConfPatch, "Uninstall", "CreateBackup", "0", False)
        End If
    End Sub

    Private Sub CheckBox27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox27.CheckedChanged
        ' Stores the startup backup option in Settingapp(27).
        If CheckBox27.CheckState = CheckState.Checked Then
            Settingapp(27) = "1"
            writeINI(AppPath() & ConfPatch, "StartUP", "CreateBackup", "1", False)
        Else
            Settingapp(27) = "0"
            writeINI(AppPath() & ConfPatch, "StartUP", "CreateBackup", "0", False)
        End If
    End Sub

    Private Sub CheckBox33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox33.CheckedChanged
        ' Saves the OneClick JRC option in Settingapp(28) as "1" or "0". Like the other check
        ' boxes here, it writes on every state change, including changes made from code.
        If CheckBox33.CheckState = CheckState.Checked Then
            Settingapp(28) = "1"
            writeINI(AppPath() & ConfPatch, "OneClick", "JRC", "1", False)
        Else
            Settingapp(28) = "0"
            writeINI(AppPath() & ConfPatch, "OneClick", "JRC", "0", False)
        End If
    End Sub

End Class
