' Event handlers for the main form's menus, view drop-down, layout options and the startup list
' (ListView4). Mouse-down and mouse-up pairs keep ToolStripDropDownButton1's drop-down open while
' a view item is clicked. The layout options change control visibility and positions, store "1" or
' "0" in SettingAPP entries and write them to the INI through writeINI, several only once
' CydetraProgLoadComplete equals 7. SetBtnPos recomputes the tab control, toolbar and list-view
' positions from the menu, status bar and title state. The Disable and Enable items remove or
' restore the selected startup entry, record its state in SubItems(1).Tag and replace its icon.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mouse-up sets AutoClose back to True so the drop-down closes normally again. Each MouseDown
    ''' handler below sets it to False, so the drop-down stays open while the click is handled.
    ''' </summary>
    Private Sub SystemComponentsToolStripMenuItem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SystemComponentsToolStripMenuItem.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
    End Sub
    ''' <summary>
    ''' The same pairing is repeated for each view item below: MouseDown turns AutoClose off and
    ''' MouseUp turns it back on.
    ''' </summary>
    Private Sub MicrosoftSoftwareToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MicrosoftSoftwareToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub

    Private Sub MicrosoftSoftwareToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MicrosoftSoftwareToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
    End Sub
    Private Sub TitleToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitleToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub
    ''' <summary>
    ''' The view items also call Refresh after re-enabling AutoClose, so the drop-down is redrawn
    ''' while it is still open.
    ''' </summary>
    Private Sub TitleToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitleToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
        Me.ToolStripDropDownButton1.DropDown.Refresh()
    End Sub
    Private Sub DetailsToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DetailsToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub
    Private Sub DetailsToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DetailsToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
        Me.ToolStripDropDownButton1.DropDown.Refresh()
    End Sub
    Private Sub ListToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub

    Private Sub ListToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
        Me.ToolStripDropDownButton1.DropDown.Refresh()
    End Sub
    Private Sub SmalIconToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SmalIconToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub

    Private Sub SmalIconToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SmalIconToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
        Me.ToolStripDropDownButton1.DropDown.Refresh()
    End Sub
    Private Sub LargeIconToolStripMenuItem1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LargeIconToolStripMenuItem1.MouseDown
        Me.ToolStripDropDownButton1.DropDown.AutoClose = False
    End Sub

    Private Sub LargeIconToolStripMenuItem1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LargeIconToolStripMenuItem1.MouseUp
        Me.ToolStripDropDownButton1.DropDown.AutoClose = True
        Me.ToolStripDropDownButton1.DropDown.Refresh()
    End Sub

    ''' <summary>
    ''' AllPaintingInWmPaint is turned off for the whole drag and turned back on in Form1_ResizeEnd.
    ''' </summary>
    Private Sub Form1_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        SetStyle(ControlStyles.AllPaintingInWmPaint, False)
    End Sub

    ''' <summary>
    ''' After a resize, records the size of the list view on the selected tab in LVsizeDef_W and
    ''' LVsizeDef_H. Tabs 0 to 5 map to ListView1, ListView9, ListView7, ListView3, ListView4 and
    ''' ListView5. For tab 6 or any other index, both fields keep their previous values.
    ''' </summary>
    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Select Case TabControl1.SelectedIndex
            Case 0
                LVsizeDef_W = ListView1.Width
                LVsizeDef_H = ListView1.Height

            Case 1
                LVsizeDef_W = ListView9.Width
                LVsizeDef_H = ListView9.Height

            Case 2

                LVsizeDef_W = ListView7.Width
                LVsizeDef_H = ListView7.Height


            Case 3

                LVsizeDef_W = ListView3.Width
                LVsizeDef_H = ListView3.Height

            Case 4


                LVsizeDef_W = ListView4.Width
                LVsizeDef_H = ListView4.Height

            Case 5


                LVsizeDef_W = ListView5.Width
                LVsizeDef_H = ListView5.Height

            Case 6

        End Select
    End Sub

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    ''' <summary>
    ''' The status label is rebuilt only while ListNotChangeIfLoad equals 1. Other check changes
    ''' leave the label text as it was. For example, with 12 items and 5 checked, it shows
    ''' LanguageBD(164), " 12 | ", LanguageBD(162) and " 5".
    ''' </summary>
    Private Sub ListView4_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView4.ItemChecked

        If ListNotChangeIfLoad = 1 Then
            Me.ToolStripLabel5.Text = LanguageBD(164) + " " + ListView4.Items.Count.ToString + " | " + LanguageBD(162) + " " + (ListView4.CheckedItems.Count).ToString

        End If

    End Sub

    ''' <summary>
    ''' Runs only when exactly one row is selected. Tag "7" on SubItems(1) is the value
    ''' DisableToolStripMenuItem_Click writes, so a disabled row offers Enable and any other row
    ''' offers Disable. Visibility is updated on every button, but the context menu opens only on a
    ''' right click, at the click point in ListView4's coordinates.
    ''' </summary>
    Private Sub ListView4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView4.MouseUp
        If ListView4.SelectedItems.Count = 1 Then
            If ListView4.Items(ListView4.SelectedItems(0).Index).SubItems(1).Tag = "7" Then
                Me.EnableToolStripMenuItem.Visible = True
                Me.DisableToolStripMenuItem.Visible = False
            Else
                Me.EnableToolStripMenuItem.Visible = False
                Me.DisableToolStripMenuItem.Visible = True
            End If

            If e.Button = MouseButtons.Right Then
                Me.ContextMenuStrip2.Show(ListView4, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub ListView4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView4.SelectedIndexChanged

    End Sub

    Private Sub DisableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableToolStripMenuItem.Click
        ' Each failing line is skipped and the following lines still run, except that a failed
        ' backup ends the handler before anything is deleted.
        On Error Resume Next
        Dim TmpLine As String

        If ListView4.SelectedItems.Count = 1 Then
            ' vBackUPpath is assigned before the backup call, which receives no path argument.
            vBackUPpath = AppPath() + "Backup\Cydetra StartUP Manager.Backup"
            Err.Clear()
            CreateBackupStartUP(1)
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical) : Exit Sub
            ' DeleteStartUPS runs only after CreateBackupStartUP has finished without setting Err.
            DeleteStartUPS(1)
            ' Tag "7" is the marker that ListView4_MouseUp reads to offer Enable for this row.
            ListView4.Items(ListView4.SelectedItems(0).Index).SubItems(1).Tag = "7"
            ListView4.Items(ListView4.SelectedItems(0).Index).ForeColor = Color.DimGray
            Dim FileIcon As Icon = Nothing
            ' When InitFileEX accepts the cleaned command path, that file's associated icon is
            ' used. Otherwise the first image of ImageList2 is used. Either image is passed
            ' through Tint with DimGray and 0.3 before it is stored.
            If InitFileEX(CorectStr(ListView4.Items(ListView4.SelectedItems(0).Index).SubItems(1).Text)) = True Then
                FileIcon = Icon.ExtractAssociatedIcon(CorectStr(ListView4.Items(ListView4.SelectedItems(0).Index).SubItems(1).Text))
                ImageList5ForSrartUp.Images.Add(Tint(FileIcon.ToBitmap(), Color.DimGray, 0.3F))
            Else
                ImageList5ForSrartUp.Images.Add(Tint(CType(ImageList2.Images(0), Bitmap), Color.DimGray, 0.3F))
            End If
            ' The new image is appended to ImageList5ForSrartUp, so the row points at the last
            ' index, Count - 1. Earlier images stay in the list.
            ListView4.Items(ListView4.SelectedItems(0).Index).ImageIndex = ImageList5ForSrartUp.Images.Count - 1
            ' Recomputes the total and checked counts, as ListView4_ItemChecked does, but without
            ' its ListNotChangeIfLoad condition.
            ToolStripLabel5.Text = LanguageBD(164) + " " + ListView4.Items.Count.ToString + " | " + LanguageBD(162) + " " + (ListView4.CheckedItems.Count).ToString


        End If
    End Sub

    ''' <summary>
    ''' Restores the selected entry to the location named in its third column. Registry locations
    ''' are rewritten with SetRegValue. Folder locations get a shortcut from CreateLink. The row is
    ''' then unmarked and its icon is replaced. On Error Resume Next lets each failing line be
    ''' skipped, so the Err.Number check after the write decides whether the row is updated.
    ''' </summary>
    Private Sub EnableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableToolStripMenuItem.Click
        On Error Resume Next

        If ListView4.SelectedItems.Count = 1 Then
            Dim Line As String
            Dim TmpLine As String
            Dim tmpCom As String
            Dim tmpCom2 As String
            Dim RegHive As RegistryHive
            Dim sel As String
            Dim FileIcon As Icon = Nothing
            tmpCom = ""
            tmpCom2 = ""
            vBackUPpath = AppPath() + "Backup\Cydetra StartUP Manager.Backup"
            ' The location text is trimmed and lower-cased, so the Case labels are lower-cased
            ' with LCase to match.
            Line = Trim(LCase(ListView4.SelectedItems(0).SubItems(2).Text))
            ' Removes one leading character with code 10 and then one with code 63, then any
            ' remaining code-10 characters. If the cell is empty, AscW raises an error that On
            ' Error Resume Next skips, and Line stays empty.
            If AscW(Mid(Line, 1, 1)) = 10 Then Line = Microsoft.VisualBasic.Right(Line, Len(Line) - 1)
            If AscW(Mid(Line, 1, 1)) = 63 Then Line = Microsoft.VisualBasic.Right(Line, Len(Line) - 1)
            Line = Replace(Line, Chr(10), "")

            ' Each registry case sets the full key in tmpCom and the hive-relative subkey in
            ' tmpCom2. The "*32 Bit" variants use the Wow6432Node subkeys. The two folder cases
            ' set only tmpCom, from GetSpecialFolderPath, so RegHive and tmpCom2 stay unset for
            ' them.
            Select Case Line
                Case LCase("HKLM\Run")

                    tmpCom = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
                    tmpCom2 = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
                    RegHive = RegistryHive.LocalMachine

                Case LCase("HKLM\Run*32 Bit")
                    tmpCom = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
                    tmpCom2 = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Run"
                    RegHive = RegistryHive.LocalMachine

                Case LCase("HKLM\RunOnce")

                    tmpCom = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
                    tmpCom2 = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
                    RegHive = RegistryHive.LocalMachine

                Case LCase("HKLM\RunOnce*32 Bit")
                    tmpCom = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce"
                    tmpCom2 = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\RunOnce"
                    RegHive = RegistryHive.LocalMachine

                Case LCase("HKCU\Run")

                    tmpCom = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
                    tmpCom2 = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
                    RegHive = RegistryHive.CurrentUser

                Case LCase("HKCU\RunOnce")

                    tmpCom = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
                    tmpCom2 = "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce"
                    RegHive = RegistryHive.CurrentUser

                Case LCase("StartUP Folder\All User")
                    tmpCom = GetSpecialFolderPath(Folder.CSIDL_COMMON_STARTUP)

                Case LCase("StartUP Folder\Current User")
                    tmpCom = GetSpecialFolderPath(Folder.CSIDL_STARTUP)


                Case Else
                    If InStr(Line, ":\") Then
                        tmpCom = My.Computer.FileSystem.GetParentPath(Replace(Line, Chr(10), ""))
                    End If

            End Select
            Err.Clear()
            ' Folder targets contain ":\" while registry keys begin with "HKEY_", so this test
            ' picks between a shortcut and a registry value. The shortcut is named after the row's
            ' text plus ".lnk" and points at the command in SubItems(1).
            If InStr(tmpCom, ":\") Then
                CreateLink(tmpCom, ListView4.SelectedItems(0).Text + ".lnk", _
                           ListView4.SelectedItems(0).SubItems(1).Text, "", 1)
            Else
                ' The value name is the row's text and the data is the command string. A False
                ' return from SetRegValue ends the handler before the row is changed. An empty
                ' tmpCom skips the write.
                If tmpCom <> "" AndAlso Not SetRegValue(RegHive, tmpCom2, _
                                                 ListView4.SelectedItems(0).Text, ListView4.SelectedItems(0).SubItems(1).Text, RegistryValueKind.String) Then Exit Sub
            End If
            ' Catches errors raised by CreateLink or SetRegValue, which On Error Resume Next would
            ' otherwise pass over.
            If Err.Number <> 0 Then Exit Sub
            ' Clearing the Tag removes the "7" marker, so ListView4_MouseUp offers Disable for
            ' this row again.
            ListView4.Items(ListView4.SelectedItems(0).Index).SubItems(1).Tag = ""
            ListView4.Items(ListView4.SelectedItems(0).Index).ForeColor = ListView4.ForeColor
            ' The icon is rebuilt as in the Disable handler, but without the grey tint. It is
            ' again appended, and the row takes the last index.
            If InitFileEX(CorectStr(ListView4.SelectedItems(0).SubItems(1).Text)) = True Then
                FileIcon = Icon.ExtractAssociatedIcon(CorectStr(ListView4.SelectedItems(0).SubItems(1).Text))
                ImageList5ForSrartUp.Images.Add(FileIcon.ToBitmap())
            Else
                ImageList5ForSrartUp.Images.Add(ImageList2.Images(0))
            End If

            ListView4.Items(ListView4.SelectedItems(0).Index).ImageIndex = ImageList5ForSrartUp.Images.Count - 1
            ReCreateStartUpBackUp()
        End If


    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' Form9 is shown modally and disposed once it closes. The next reference to the default
        ' instance Form9 creates a new form.
        Form9.ShowDialog(Me)
        Form9.Dispose()
    End Sub

    Private Sub ListView9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView9.SelectedIndexChanged

    End Sub



    ''' <summary>
    ''' When checked, LinkLabel5 is shown and SettingAPP(45) becomes "1". When unchecked, it is
    ''' hidden and the setting becomes "0".
    ''' </summary>
    Private Sub HideUserNameToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HideUserNameToolStripMenuItem.CheckedChanged
        If Me.HideUserNameToolStripMenuItem.Checked = True Then
            LinkLabel5.Visible = True
            SettingAPP(45) = "1"
        Else
            LinkLabel5.Visible = False
            SettingAPP(45) = "0"
        End If
        ' Unlike the other options, ShowUname is written to the INI even before
        ' CydetraProgLoadComplete is 7.
        writeINI(AppPath() + ConfPatch, "UI", "ShowUname", SettingAPP(45), False)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Form9.ShowDialog(Me)
        Form9.Dispose()

    End Sub

    Private Sub SaveWindowSizeToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveWindowSizeToolStripMenuItem.CheckedChanged
        If Me.SaveWindowSizeToolStripMenuItem.Checked = True Then
            SettingAPP(46) = "1"
        Else
            SettingAPP(46) = "0"
        End If
        ' The INI is written only once CydetraProgLoadComplete is 7. Before that, only
        ' SettingAPP(46) changes.
        If CydetraProgLoadComplete = 7 Then writeINI(AppPath() + ConfPatch, "UI", "SaveWinS", SettingAPP(46), False)
    End Sub

    Private Sub HideUserNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideUserNameToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Checking shows both picture boxes, hides MenuStrip1, and moves TabControl1 down 35 pixels
    ''' while shrinking it by 35. Unchecking reverses both by the same amount, so repeated toggles
    ''' return to the starting Top and Height. MinimumSize is set only in the checked branch. In the
    ''' unchecked branch it is changed only if SetBtnPos runs.
    ''' </summary>
    Private Sub ShowTitleImageToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowTitleImageToolStripMenuItem.CheckedChanged
        If Me.ShowTitleImageToolStripMenuItem.Checked = True Then
            Me.PictureBox1.Visible = True
            Me.PictureBox3.Visible = True
            TabControl1.Top += 35
            TabControl1.Height -= 35
            MenuStrip1.Visible = False
            SettingAPP(47) = "1"
            Me.AboutToolStripMenuItem.Visible = True
            Me.ToolStripSeparator9.Visible = True
            Me.HideUserNameToolStripMenuItem.Visible = True
            Me.MinimumSize = New System.Drawing.Size(948, 542)
        Else
            MenuStrip1.Visible = True
            Me.PictureBox1.Visible = False
            Me.PictureBox3.Visible = False
            TabControl1.Top -= 35
            TabControl1.Height += 35
            SettingAPP(47) = "0"
            Me.AboutToolStripMenuItem.Visible = False
            Me.ToolStripSeparator9.Visible = False
            Me.HideUserNameToolStripMenuItem.Visible = False
        End If
        ' Before CydetraProgLoadComplete reaches 7, only the relative shift applies. After that,
        ' SetBtnPos recomputes absolute positions and the INI is updated.
        If CydetraProgLoadComplete = 7 Then SetBtnPos()
        If CydetraProgLoadComplete = 7 Then writeINI(AppPath() + ConfPatch, "UI", "ShowTitle", SettingAPP(47), False)
        ' SetCTRL and ResizedForm run on every toggle, including during loading, unlike SetBtnPos
        ' and the INI write above.
        SetCTRL(TabControl1.SelectedIndex)
        ResizedForm()
    End Sub

    Private Sub ShowTitleImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTitleImageToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' TabControl1 gives up or takes back exactly StatusStrip1.Height, so showing and hiding the
    ''' bar leaves the combined height unchanged.
    ''' </summary>
    Private Sub ShowStatusBarToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowStatusBarToolStripMenuItem.CheckedChanged
        If Me.ShowStatusBarToolStripMenuItem.Checked = True Then
            StatusStrip1.Visible = True

            TabControl1.Height -= StatusStrip1.Height
            SettingAPP(48) = "1"
        Else
            StatusStrip1.Visible = False

            TabControl1.Height += StatusStrip1.Height
            SettingAPP(48) = "0"
        End If
        SetCTRL(TabControl1.SelectedIndex)
        If CydetraProgLoadComplete = 7 Then writeINI(AppPath() + ConfPatch, "UI", "ShowStatusB", SettingAPP(48), False)
    End Sub

    Private Sub ShowStatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowStatusBarToolStripMenuItem.Click

    End Sub

    Private Sub ShowButtonAboveTabpageToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowButtonAboveTabpageToolStripMenuItem.CheckedChanged
        SetBtnPos()

    End Sub

    ''' <summary>
    ''' Lays out TabControl1, ToolStrip1, the six tab list views and the progress labels for one of
    ''' two layouts. TopTmp is the height above the tab control: MenuStrip1.Height - 1 when the menu
    ''' is visible, otherwise PictureBox1.Height. The value of
    ''' ShowButtonAboveTabpageToolStripMenuItem.Checked is stored in SettingAPP(49).
    ''' </summary>
    Function SetBtnPos() As Boolean
        Dim TopTmp As Integer = 0
        If MenuStrip1.Visible = True Then
            TopTmp += MenuStrip1.Height - 1
        Else
            TopTmp += PictureBox1.Height
        End If
        ' Toolbar-above layout. For example, if MenuStrip1.Height is 24, TopTmp is 23. With a
        ' ToolStrip1 height of 25, TabControl1.Top is 23 + 25 + 22 = 70 and ToolStrip1.Top is 70 -
        ' 25 - 10 = 35. With Me.Height 600, no status bar and XPsizeH 0, the tab height is 600 -
        ' 23 - 25 - 57 = 495.
        If ShowButtonAboveTabpageToolStripMenuItem.Checked = True Then
            TabControl1.Top = TopTmp + ToolStrip1.Height + 22
            If StatusStrip1.Visible = True Then
                TabControl1.Height = (Me.Height) - TopTmp - ToolStrip1.Height - 57 - StatusStrip1.Height + XPsizeH
            Else
                TabControl1.Height = (Me.Height) - TopTmp - ToolStrip1.Height - 57 + XPsizeH
            End If

            ToolStrip1.Top = TabControl1.Top - ToolStrip1.Height - 10
            ' TabControl1 is sized before these lines, and each list view's height is taken from
            ' its tab page. Each list view fills its page from the top, leaving 2 pixels.
            ListView1.Top = 0
            ListView1.Height = TabPage1.Height - 2
            ListView9.Top = 0
            ListView9.Height = TabPage2.Height - 2
            ListView7.Top = 0
            ListView7.Height = TabPage3.Height - 2
            ListView3.Top = 0
            ListView3.Height = TabPage12.Height - 2
            ListView4.Top = 0
            ListView4.Height = TabPage7.Height - 2
            ListView5.Top = 0
            ListView5.Height = TabPage8.Height - 2

            ' In this layout the labels and progress bar belong to the form itself, so their Top
            ' values are measured from the form's top using TopTmp.
            Label36.Parent = Me
            Label3.Parent = Me
            Label1.Parent = Me
            ProgressBar2.Parent = Me
            Label36.Top = TopTmp + 14
            Label1.Top = TopTmp + 13
            Label3.Top = TopTmp + 37 - 5
            ProgressBar2.Top = TopTmp + 40 - 5
            ' With the title image off, the minimum height drops to 532. A window that is exactly
            ' 542 tall is shrunk to 532, and other heights are kept.
            If SettingAPP(47) = "0" Then
                If Me.Height = 542 Then
                    Me.MinimumSize = New System.Drawing.Size(948, 532)
                    Me.Height = 532
                Else
                    Me.MinimumSize = New System.Drawing.Size(948, 532)
                End If
            End If
            SettingAPP(49) = "1"
        Else
            ' Toolbar-inside layout. The toolbar is placed below the tab headers at
            ' TabControl1.Top + ItemSize.Height + 17. The list views start LVstep pixels down each
            ' page to leave room for it: 61, or 69 when SettingAPP(47) is "1". For example, a
            ' 400-pixel TabPage1 gives ListView1 a height of 400 - 2 - 61 = 337.
            TabControl1.Top = TopTmp + 12
            If StatusStrip1.Visible = True Then
                TabControl1.Height = (Me.Height) - TopTmp - ToolStrip1.Height - 7 - StatusStrip1.Height + XPsizeH
            Else
                TabControl1.Height = (Me.Height) - TopTmp - ToolStrip1.Height - 7 + XPsizeH
            End If
            ToolStrip1.Top = TabControl1.Top + TabControl1.ItemSize.Height + 17
            Dim LVstep As Integer = 61
            If SettingAPP(47) = "1" Then LVstep = 69
            ListView1.Top = LVstep
            ListView1.Height = TabPage1.Height - 2 - LVstep
            ListView9.Top = LVstep
            ListView9.Height = TabPage2.Height - 2 - LVstep
            ListView7.Top = LVstep
            ListView7.Height = TabPage3.Height - 2 - LVstep
            ListView3.Top = LVstep
            ListView3.Height = TabPage12.Height - 2 - LVstep
            ListView4.Top = LVstep
            ListView4.Height = TabPage7.Height - 2 - LVstep
            ListView5.Top = LVstep
            ListView5.Height = TabPage8.Height - 2 - LVstep
            ' The labels move into Panel1 and are made visible, so their Top values are fixed
            ' offsets inside the panel rather than offsets from TopTmp.
            Label36.Parent = Panel1
            Label3.Parent = Panel1
            Label1.Parent = Panel1
            ProgressBar2.Parent = Panel1
            Label36.Visible = True
            Label3.Visible = True
            Label1.Visible = True
            ProgressBar2.Visible = True
            Label36.Top = 14
            Label1.Top = 13
            Label3.Top = 37
            ProgressBar2.Top = 40
            Me.MinimumSize = New System.Drawing.Size(948, 542)
            SettingAPP(49) = "0"

        End If
        ' SetCTRL and the INI write run only after loading has set CydetraProgLoadComplete to 7.
        If CydetraProgLoadComplete = 7 Then
            SetCTRL(TabControl1.SelectedIndex)
            writeINI(AppPath() + ConfPatch, "UI", "ShowBtnTop", SettingAPP(49), False)
        End If
    End Function

    Private Sub ShowButtonAboveTabpageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButtonAboveTabpageToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Both ClickModeToolStripMenuItem and ToolStripMenuItem13 run Start1Click, and any error from
    ''' it is ignored.
    ''' </summary>
    Private Sub ClickModeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClickModeToolStripMenuItem.Click, ToolStripMenuItem13.Click
        On Error Resume Next
        Start1Click()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click, ToolStripMenuItem14.Click
        Form16.ShowDialog(Me)
        Form16.Dispose()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click, ToolStripMenuItem15.Click
        On Error Resume Next
        ' The current CurrentTabView is kept in PreTabView before CurrentTabView is set to 100 and
        ' Form14 opens.
        PreTabView = CurrentTabView
        CurrentTabView = 100
        Form14.ShowDialog(Me)
        Form14.Dispose()
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Form9.ShowDialog(Me)
        Form9.Dispose()
    End Sub

    Private Sub CheckUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdateToolStripMenuItem.Click
        ' Both flags are set before ShowDialog, because Form13's loading code runs inside that
        ' call.
        ShowUPDwindow = 1
        FormUPDloadType = 1
        Form13.ShowDialog(Me)
        Form13.Dispose()

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        On Error Resume Next
        ' Focus moves to Button2 and then to the form before Form11 opens, and errors from these
        ' calls are ignored. ToolStripMenuItem8 does the same with Button1 and Form12.
        Button2.Focus()
        Me.Focus()
        Form11.ShowDialog(Me)
        Form11.Dispose()
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        On Error Resume Next
        Button1.Focus()
        Me.Focus()
        Form12.ShowDialog(Me)
        Form12.Dispose()
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        On Error Resume Next
        ' Unlike the other dialogs here, Form15 opens modeless and is not disposed, so later
        ' clicks reuse the same default instance.
        Form15.Show()
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Only when OStype is greater than 5, draws a 2-pixel LV_Border_Color rectangle on the page
    ''' around each borderless ListView child of TabPage1. List views with a border are skipped. The
    ''' pen is created for each paint and disposed at the end.
    ''' </summary>
    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        If OStype > 5 Then
            Dim g As Graphics = e.Graphics
            Dim myPen = New Pen(LV_Border_Color, 2)
            Dim ctrl As Control
            For Each ctrl In TabPage1.Controls
                If TypeOf ctrl Is ListView AndAlso CType(ctrl, ListView).BorderStyle = BorderStyle.None Then
                    g.DrawRectangle(myPen, New Rectangle(ctrl.Location, ctrl.Size))
                End If
            Next
            myPen.Dispose()

        End If
    End Sub

    Private Sub TabPage10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage10.Paint
        If OStype > 5 Then
            Dim g As Graphics = e.Graphics
            Dim myPen = New Pen(Color.White, 0.1F)
            ' Draws a 1-by-1 white rectangle with its corner at (-1, -1), at the page's top-left
            ' edge.
            g.DrawRectangle(myPen, New Rectangle(New Point(-1, -1), New Size(1, 1)))
            myPen.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a double-click of either picture box, and only when SettingAPP(52) is "1".
    ''' SettingAPP(50) cycles from 0 to 10 and then wraps to 0. A blank or non-numeric value counts
    ''' as 0, so it becomes 1. For example, "10" becomes 11, which is reset to 0, and "12" also
    ''' becomes 0.
    ''' </summary>
    Sub ChangeHPIC() Handles PictureBox1.DoubleClick, PictureBox3.DoubleClick
        On Error Resume Next
        If SettingAPP(52) = "1" Then
            Dim TmpIntVal As Integer
            If Trim(SettingAPP(50)) = "" Then
                TmpIntVal = 0
            Else
                TmpIntVal = CInt(Val(SettingAPP(50)))
            End If
            TmpIntVal += 1
            If TmpIntVal > 10 Then TmpIntVal = 0
            SettingAPP(50) = TmpIntVal.ToString
            ' The new index is written to the INI straight away, with no CydetraProgLoadComplete
            ' check, and is then passed as text to SetHeaders.
            writeINI(AppPath() + ConfPatch, "UI", "ImageH", TmpIntVal.ToString, False)
            SetHeaders(TmpIntVal.ToString)
        End If
    End Sub
End Class
