' Builds and fills the settings window. On load it stacks the navigation link labels, saves values
' read through SendMessage from the list views and the tree view, and assigns the shared image
' list. It then calls GetSetting, which copies the SettingAPP array and the scan lists into the
' check boxes, combo boxes, list views and a three-level scan tree. Control runs Form14_Load, then
' REparentLV, SetLanguage and GetSetting, after which Form14_Load expands and relabels the tree
' roots that GetSetting created. The link label Click handlers act as page tabs: each shows one
' group box, hides the rest and highlights only the clicked label.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

   Private Sub Form14_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        ' LoadCopleteV stays 0 during every setup step below and becomes 1 only after all of them
        ' have run, including GetSetting and SetWinStyle.
        LoadCopleteV = 0
        ' Together these two styles paint the form through a back buffer during WM_PAINT only,
        ' which reduces flicker while many controls are filled.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)


        ' Each label sits 28 pixels below the one before it. For example, if LinkLabel19.Top is
        ' 10, LinkLabel20 lands at 38 and LinkLabel22 at 66, and LinkLabel3, eight steps down,
        ' lands at 10 + 8 × 28 = 234.
        LinkLabel20.Top = LinkLabel19.Top + 28
        LinkLabel22.Top = LinkLabel20.Top + 28
        LinkLabel24.Top = LinkLabel22.Top + 28
        LinkLabel25.Top = LinkLabel24.Top + 28
        LinkLabel26.Top = LinkLabel25.Top + 28
        LinkLabel27.Top = LinkLabel26.Top + 28
        LinkLabel40.Top = LinkLabel27.Top + 28
        LinkLabel3.Top = LinkLabel40.Top + 28

        ' The styles are read before any SetWinStyle call below, so each slot holds the control's
        ' style as it was at load. Slots 0, 1 and 8 use the same numbers later passed to
        ' SetWinStyle.
        ListLVDefStyle14(0) = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
        ListLVDefStyle14(1) = SendMessage(ListView10.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
        ListLVDefStyle14(8) = SendMessage(ListView8.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
        ' Slot 10 takes whatever TreeView1 returns for message 4397. Like the list view slots, it
        ' is read before any style change on this form.
        ListLVDefStyle14(10) = SendMessage(TreeView1.Handle, 4397, 0, 0)

        ' All three list views and, inside GetSetting, TreeView1 index into the same
        ' Form1.ImageList2. Every ImageIndex number in this file therefore refers to that one
        ' list.
        ListView1.SmallImageList = Form1.ImageList2
        ListView10.SmallImageList = Form1.ImageList2
        ListView8.SmallImageList = Form1.ImageList2


        ' Item k receives image k + 2, so items 0 to 11 get images 2 to 13. ListView1 must already
        ' contain at least twelve items here.
        For i = 2 To 13
            ListView1.Items(i - 2).ImageIndex = i
        Next

        ' GetSetting is what creates TreeView1's three root nodes. It must run before the lines
        ' below that index Nodes(0) to Nodes(2).
        REparentLV()
        SetLanguage()
        GetSetting()

        TreeView1.Nodes(0).Expand()
        TreeView1.Nodes(1).Expand()
        TreeView1.Nodes(2).Expand()

        TreeView1.Nodes(0).EnsureVisible()
        ' These replace the root captions that GetSetting took from ScanDiskList with entries 298
        ' to 300 of LanguageBD.
        TreeView1.Nodes(0).Text = LanguageBD(298)
        TreeView1.Nodes(1).Text = LanguageBD(299)
        TreeView1.Nodes(2).Text = LanguageBD(300)
        ' This runs after GetSetting added the file-type items, so it reaches every item
        ' ListView10 holds at this point.
        For i = 0 To ListView10.Items.Count - 1
            ListView10.Items(i).ImageIndex = 3
        Next

        For i = 0 To 33
            ListView8.Items(i).ImageIndex = 85
        Next

        ' This runs after GetSetting filled ListView8 from ScanHistoryList, so it covers each
        ' history item present now.
        For i = 0 To ListView8.Items.Count - 1
            ListView8.Items(i).ImageIndex = 14
        Next

        ' SetWindowTheme applies the Explorer visual theme to TreeView1's native window.
        Call SetWindowTheme(TreeView1.Handle, "explorer", Nothing)


        Call SetWinStyle(0, True)
        Call SetWinStyle(1, True)
        Call SetWinStyle(8, True)

        LoadCopleteV = 1

        ' Only the value 7 leads to an extra call here; any other value ends the load with no
        ' further action.
        Select Case SelSettingMenu
            Case 7
                ShowOneClickMenu()
        End Select

    End Sub

    ''' <summary>
    ''' Copies the stored settings into the controls and builds the list view items and the scan
    ''' tree. With On Error Resume Next, any statement that fails, such as a missing array entry or
    ''' an out-of-range index, is skipped and the method goes on with the next statement.
    ''' </summary>
    Sub GetSetting()
        On Error Resume Next

        For i = 0 To UBound(LanguageList)
            ComboBox6.Items.Add(LanguageList(i))
        Next


        ' The match ignores case. If no entry equals SettingAPP(0), the loop leaves the selection
        ' as it was.
        If ComboBox6.Items.Count > 0 Then
            For i = 0 To ComboBox6.Items.Count - 1
                If LCase(ComboBox6.Items(i).ToString) = LCase(SettingAPP(0)) Then
                    ComboBox6.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            ComboBox6.SelectedIndex = 0
        End If

        ' ComboBox8 takes the numeric value of SettingAPP(1) as its index directly, with no range
        ' check of its own.
        ComboBox8.SelectedIndex = Val(SettingAPP(1))
        ' Only the exact string "1" turns a box on. Any other value leaves the control in its
        ' designed state.
        If SettingAPP(2) = "1" Then CheckBox29.CheckState = CheckState.Checked
        If SettingAPP(3) = "1" Then CheckBox16.CheckState = CheckState.Checked
        ' LinkLabel4 is shown only when BackupTyped lies strictly between these two bounds.
        ' Otherwise its visibility is not changed here.
        If BackupTyped > 96.847 And BackupTyped < 96.8507 Then
            LinkLabel4.Visible = True
        End If

        ' Only 1 to 10 are used as given; anything else selects index 0. For example, "12" gives
        ' index 0 and "3" gives index 3.
        If Val(SettingAPP(50)) > 0 And Val(SettingAPP(50)) < 11 Then
            ComboBox1.SelectedIndex = Val(SettingAPP(50))
        Else
            ComboBox1.SelectedIndex = 0
        End If

        If SettingAPP(52) = "1" Then CheckBox1.CheckState = CheckState.Checked
        If SettingAPP(53) = "1" Then CheckBox2.CheckState = CheckState.Checked

        ' The same rule with a narrower range: values 1 to 8 are kept and all others fall back to
        ' index 0.
        If Val(SettingAPP(54)) > 0 And Val(SettingAPP(54)) < 9 Then
            ComboBox2.SelectedIndex = Val(SettingAPP(54))
        Else
            ComboBox2.SelectedIndex = 0
        End If



        ' SettingAPP(4) to SettingAPP(15) map in order onto ListView1 items 0 to 11, an offset of
        ' 4.
        If SettingAPP(4) = "1" Then ListView1.Items(0).Checked = True
        If SettingAPP(5) = "1" Then ListView1.Items(1).Checked = True
        If SettingAPP(6) = "1" Then ListView1.Items(2).Checked = True
        If SettingAPP(7) = "1" Then ListView1.Items(3).Checked = True
        If SettingAPP(8) = "1" Then ListView1.Items(4).Checked = True
        If SettingAPP(9) = "1" Then ListView1.Items(5).Checked = True
        If SettingAPP(10) = "1" Then ListView1.Items(6).Checked = True
        If SettingAPP(11) = "1" Then ListView1.Items(7).Checked = True
        If SettingAPP(12) = "1" Then ListView1.Items(8).Checked = True
        If SettingAPP(13) = "1" Then ListView1.Items(9).Checked = True
        If SettingAPP(14) = "1" Then ListView1.Items(10).Checked = True
        If SettingAPP(15) = "1" Then ListView1.Items(11).Checked = True

        If SettingAPP(18) = "1" Then CheckBox31.CheckState = CheckState.Checked

        If SettingAPP(55) = "1" Then CheckBox3.CheckState = CheckState.Checked

        If SettingAPP(19) = "1" Then CheckBox13.CheckState = CheckState.Checked

        ' SettingAPP(21) sets how many entries are added, capped at four by the Exit For. For
        ' example, "6" yields four entries, each starting with Str(i), which puts a leading space
        ' before positive numbers (" 1", " 2", and so on).
        For i = 1 To CInt(Val(SettingAPP(21)))
            ComboBox7.Items.Add(Str(i) & " " & LanguageBD(165))
            If i >= 4 Then Exit For
        Next

        ' If SettingAPP(21) is 0, empty or not numeric, the loop adds nothing, and this fallback
        ' ensures at least one entry exists.
        If ComboBox7.Items.Count <= 0 Then ComboBox7.Items.Add("1 " & LanguageBD(165))


        ' Only 1 to 3 are honoured. With fewer entries than the chosen index, the assignment fails
        ' and is skipped by On Error.
        If Val(SettingAPP(20)) > 0 And Val(SettingAPP(20)) < 4 Then
            ComboBox7.SelectedIndex = Val(SettingAPP(20))
        Else
            ComboBox7.SelectedIndex = 0
        End If


        If SettingAPP(22) = "1" Then CheckBox24.CheckState = CheckState.Checked

        ' Items are appended with one level of indent. Their positions match ScanFileTypeList only
        ' if ListView10 was empty before this loop.
        For i = 0 To UBound(ScanFileTypeList)
            ListView10.Items.Add(ScanFileTypeList(i))
            ListView10.Items(ListView10.Items.Count - 1).IndentCount = 1
        Next

        ' Flag i is applied to ListView10.Items(i). The flags therefore line up with
        ' ScanFileTypeList entries only by position.
        For i = 0 To UBound(ScanFileTypeCheck)
            If ScanFileTypeCheck(i) = "1" Then ListView10.Items(i).Checked = True
        Next

        GetUserFileType()

        For i = 0 To UBound(ScanHistoryList)
            ListView8.Items.Add(ScanHistoryList(i))
            ListView8.Items(ListView8.Items.Count - 1).IndentCount = 1
        Next

        ' ScanHistoryCheck pairs with ListView8 items by position, in the same way as the
        ' file-type flags above.
        For i = 0 To UBound(ScanHistoryCheck)
            If ScanHistoryCheck(i) = "1" Then ListView8.Items(i).Checked = True
        Next


        TreeView1.ImageList = Form1.ImageList2
        Dim TempList() As String

        ' Each ScanDiskList entry splits on "|" into three fields: field 0 goes into the Tag, a
        ' nonzero field 1 means checked, and field 2 is the caption. The Tag also ends with "|"
        ' and the entry's array index.
        TempList = Split(ScanDiskList(0), "|")
        TreeView1.Nodes.Add(TempList(2))
        TreeView1.Nodes(0).Tag = TempList(0) & "|0"
        TreeView1.Nodes(0).Checked = (Val(TempList(1)) <> 0)
        TreeView1.Nodes(0).ImageIndex = 24
        TreeView1.Nodes(0).SelectedImageIndex = 24


        ' Entry 11 becomes the second root, tagged with "|11". Its children come from entries 12
        ' to 59.
        TempList = Split(ScanDiskList(11), "|")
        TreeView1.Nodes.Add(TempList(2))
        TreeView1.Nodes(1).Tag = TempList(0) & "|11"
        TreeView1.Nodes(1).Checked = (Val(TempList(1)) <> 0)
        TreeView1.Nodes(1).ImageIndex = 25
        TreeView1.Nodes(1).SelectedImageIndex = 25



        ' Entry 60 becomes the third root. Its children come from every entry after 60.
        TempList = Split(ScanDiskList(60), "|")
        TreeView1.Nodes.Add(TempList(2))
        TreeView1.Nodes(2).Tag = TempList(0) & "|60"
        TreeView1.Nodes(2).Checked = (Val(TempList(1)) <> 0)
        TreeView1.Nodes(2).ImageIndex = 26
        TreeView1.Nodes(2).SelectedImageIndex = 26

        For i = 0 To UBound(ScanDiskList)
            Select Case i
                ' The three root entries were handled above and add nothing here.
                Case 0, 11, 60
                Case 1 To 10
                    TempList = Split(ScanDiskList(i), "|")
                    TreeView1.Nodes(0).Nodes.Add(TempList(2))
                    TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                    TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                    TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).ImageIndex = 3
                    TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).SelectedImageIndex = 3


                ' This nesting depends on i rising. Entries 12, 21, 32, 38 and 45 fall through to
                ' Case Else and become root 1's children 0 to 4 before their own members are
                ' reached. For example, 13 to 20 land under entry 12, and 22 to 31 land under
                ' entry 21.
                Case 12 To 59
                    TempList = Split(ScanDiskList(i), "|")
                    Select Case i
                        Case 13 To 20
                            TreeView1.Nodes(1).Nodes(0).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(0).Nodes(TreeView1.Nodes(1).Nodes(0).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(0).Nodes(TreeView1.Nodes(1).Nodes(0).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            TreeView1.Nodes(1).Nodes(0).Nodes(TreeView1.Nodes(1).Nodes(0).Nodes.Count - 1).ImageIndex = 18
                            TreeView1.Nodes(1).Nodes(0).Nodes(TreeView1.Nodes(1).Nodes(0).Nodes.Count - 1).SelectedImageIndex = 18

                        Case 22 To 31
                            TreeView1.Nodes(1).Nodes(1).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(1).Nodes(TreeView1.Nodes(1).Nodes(1).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(1).Nodes(TreeView1.Nodes(1).Nodes(1).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            TreeView1.Nodes(1).Nodes(1).Nodes(TreeView1.Nodes(1).Nodes(1).Nodes.Count - 1).ImageIndex = 22
                            TreeView1.Nodes(1).Nodes(1).Nodes(TreeView1.Nodes(1).Nodes(1).Nodes.Count - 1).SelectedImageIndex = 22


                        Case 33 To 37
                            TreeView1.Nodes(1).Nodes(2).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(2).Nodes(TreeView1.Nodes(1).Nodes(2).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(2).Nodes(TreeView1.Nodes(1).Nodes(2).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            TreeView1.Nodes(1).Nodes(2).Nodes(TreeView1.Nodes(1).Nodes(2).Nodes.Count - 1).ImageIndex = 20
                            TreeView1.Nodes(1).Nodes(2).Nodes(TreeView1.Nodes(1).Nodes(2).Nodes.Count - 1).SelectedImageIndex = 20


                        Case 39 To 44
                            TreeView1.Nodes(1).Nodes(3).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(3).Nodes(TreeView1.Nodes(1).Nodes(3).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(3).Nodes(TreeView1.Nodes(1).Nodes(3).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            TreeView1.Nodes(1).Nodes(3).Nodes(TreeView1.Nodes(1).Nodes(3).Nodes.Count - 1).ImageIndex = 21
                            TreeView1.Nodes(1).Nodes(3).Nodes(TreeView1.Nodes(1).Nodes(3).Nodes.Count - 1).SelectedImageIndex = 21

                        Case 46 To 52
                            TreeView1.Nodes(1).Nodes(4).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(4).Nodes(TreeView1.Nodes(1).Nodes(4).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(4).Nodes(TreeView1.Nodes(1).Nodes(4).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            TreeView1.Nodes(1).Nodes(4).Nodes(TreeView1.Nodes(1).Nodes(4).Nodes.Count - 1).ImageIndex = 19
                            TreeView1.Nodes(1).Nodes(4).Nodes(TreeView1.Nodes(1).Nodes(4).Nodes.Count - 1).SelectedImageIndex = 19

                        ' This branch takes 12, 21, 32, 38 and 45 as group headers that share
                        ' their members' images, plus 53 to 59 as plain children of root 1 with
                        ' image 23.
                        Case Else
                            TreeView1.Nodes(1).Nodes.Add(TempList(2))
                            TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                            TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                            Select Case i
                                Case 12
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 18
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 18

                                Case 21
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 22
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 22
                                Case 32
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 20
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 20
                                Case 38
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 21
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 21
                                Case 45
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 19
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 19
                                Case Else
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).ImageIndex = 23
                                    TreeView1.Nodes(1).Nodes(TreeView1.Nodes(1).Nodes.Count - 1).SelectedImageIndex = 23
                            End Select


                    End Select

                ' Entry 60 itself was consumed as a root, so only indexes above it are added under
                ' root 2.
                Case Is > 60
                    TempList = Split(ScanDiskList(i), "|")
                    TreeView1.Nodes(2).Nodes.Add(TempList(2))
                    TreeView1.Nodes(2).Nodes(TreeView1.Nodes(2).Nodes.Count - 1).Tag = TempList(0) & "|" & i.ToString
                    TreeView1.Nodes(2).Nodes(TreeView1.Nodes(2).Nodes.Count - 1).Checked = (Val(TempList(1)) <> 0)
                    TreeView1.Nodes(2).Nodes(TreeView1.Nodes(2).Nodes.Count - 1).ImageIndex = 3
                    TreeView1.Nodes(2).Nodes(TreeView1.Nodes(2).Nodes.Count - 1).SelectedImageIndex = 3
            End Select
        Next


        If SettingAPP(23) = "1" Then CheckBox25.CheckState = CheckState.Checked
        If SettingAPP(24) = "1" Then CheckBox26.CheckState = CheckState.Checked
        If SettingAPP(25) = "1" Then CheckBox30.CheckState = CheckState.Checked
        If SettingAPP(26) = "1" Then CheckBox28.CheckState = CheckState.Checked
        If SettingAPP(27) = "1" Then CheckBox27.CheckState = CheckState.Checked
        If SettingAPP(28) = "1" Then CheckBox33.CheckState = CheckState.Checked
        If SettingAPP(29) = "1" Then CheckBox34.CheckState = CheckState.Checked
        If SettingAPP(30) = "1" Then CheckBox35.CheckState = CheckState.Checked
        If SettingAPP(31) = "1" Then CheckBox32.CheckState = CheckState.Checked
        If SettingAPP(32) = "1" Then CheckBox36.CheckState = CheckState.Checked
        ' NumericUpDown raises an error for a value outside its Minimum to Maximum range. Such a
        ' value is skipped and the designed value stays.
        NumericUpDown1.Value = Val(SettingAPP(33))
        NumericUpDown2.Value = Val(SettingAPP(34))
    End Sub

    ''' <summary>
    ''' This checks all twelve ListView1 items, the same ones that SettingAPP(4) to SettingAPP(15)
    ''' control in GetSetting.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For i = 0 To 11
            ListView1.Items(i).Checked = True
        Next
    End Sub


    ''' <summary>
    ''' This label owns GroupBox2. The handler shows that page, hides the other eight group boxes,
    ''' draws itself white on silver and resets the other eight labels to black on white.
    ''' </summary>
    Private Sub LinkLabel19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel19.Click
        GroupBox2.Visible = True
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel19.BackColor = Color.Silver
        LinkLabel19.LinkColor = Color.White


        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel19_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel19.LinkClicked

    End Sub

    ''' <summary>
    ''' This follows the same tab pattern as LinkLabel19_Click, with GroupBox5 as this label's page.
    ''' Every other group box is hidden and every other label is reset to black on white.
    ''' </summary>
    Private Sub LinkLabel20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel20.Click
        GroupBox5.Visible = True
        GroupBox2.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox1.Visible = False
        LinkLabel20.BackColor = Color.Silver
        LinkLabel20.LinkColor = Color.White


        LinkLabel19.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel3.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
        LinkLabel3.BackColor = Color.White
    End Sub

    Private Sub LinkLabel20_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel20.LinkClicked

    End Sub
End Class
