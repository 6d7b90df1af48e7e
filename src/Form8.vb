''' <summary>
''' Hosts Form1's tool strip, tab control and, when SettingAPP(48) is "1", its status strip by
''' reparenting them into this window on load, then sizes the tabs to fit and hands the controls
''' back on closing. Four tab pages are taken out of the tab control while it is here and appended
''' again on close, so load and close work as a pair.
''' </summary>
Public Class Form8

    Private Sub Form8_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Runs even when the status strip was never moved; the four pages come back appended to
        ' the end of the tab collection in this order, not at their former positions.
        Form1.StatusStrip1.Parent = Form1
        Form1.ToolStrip1.Parent = Form1
        Form1.TabControl1.Parent = Form1
        Form1.TabControl1.TabPages.Add(Form1.TabPage12)
        Form1.TabControl1.TabPages.Add(Form1.TabPage7)
        Form1.TabControl1.TabPages.Add(Form1.TabPage8)
        Form1.TabControl1.TabPages.Add(Form1.TabPage10)
    End Sub

    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Controls with a numeric Tag take their caption from LanguageBD at that index; a blank
        ' entry keeps the designer text, and Val reads a non-numeric Tag as 0.
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)
            If ctl.Tag <> "" Then
                If Trim$(LanguageBD(Val(ctl.Tag))) <> "" Then
                    ctl.Text = LanguageBD(Val(ctl.Tag)) 'Меняем надписи согласно языку
                End If
            End If
        Next

        With Form1
            ' RemoveByKey matches the page Name, and a missing key removes nothing; FormClosing
            ' re-adds these same four pages.
            .TabControl1.TabPages.RemoveByKey("TabPage12")
            .TabControl1.TabPages.RemoveByKey("TabPage7")
            .TabControl1.TabPages.RemoveByKey("TabPage8")
            .TabControl1.TabPages.RemoveByKey("TabPage10")

            If SettingAPP(48) = "1" Then .StatusStrip1.Parent = Me
            .ToolStrip1.Parent = Me
            .TabControl1.Parent = Me
            .TabControl1.Visible = True
            ' Height taken by the tool strip at the top, subtracted from the tab height below.
            Dim SdvigVverhVsego As Integer = 0
            ' Example: with a 25 px tool strip the tabs start at 9+8+25 = 42 and the shift is 33;
            ' with Me.Height 600 and a 22 px status strip the height becomes 600-34-8-22-33 = 503
            ' plus XPsizeH.
            If SettingAPP(49) = "1" Then
                .ToolStrip1.Top = 8
                .TabControl1.Top = 9 + 8 + .ToolStrip1.Height
                SdvigVverhVsego = 8 + .ToolStrip1.Height
            Else
                .TabControl1.Top = 8
            End If

            .TabControl1.Width = Me.Width - 11 + XPsize
            If SettingAPP(48) = "1" Then
                .TabControl1.Height = Me.Height - 34 - 8 - .StatusStrip1.Height - SdvigVverhVsego + XPsizeH
            Else
                .TabControl1.Height = Me.Height - 34 - 10 - SdvigVverhVsego + XPsizeH
            End If
            .SetCTRL(.TabControl1.SelectedIndex)
        End With


        ' Applies Form1.ResizedForm to the new layout right away instead of waiting for the first
        ' Resize.
        Call Form8_Resize(sender, e)

        ' Each list view gets the explorer theme only when it has items and GetOSv reads as 6 or
        ' higher; the Or keeps its existing extended style bits while adding full-row select and
        ' double buffering.
        If Form1.ListView7.Items.Count > 0 Then 'Если в листе есть элементы
            If Convert.ToInt32(Val(GetOSv)) >= 6 Then 'Если ОС начиная с висты
                SetWindowTheme(Form1.ListView7.Handle, "explorer", Nothing)
                Dim dwStyle As Integer = CInt(SendMessage(Form1.ListView7.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0))
                dwStyle = dwStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(Form1.ListView7.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, dwStyle)
            End If
        End If

        If Form1.ListView1.Items.Count > 0 Then 'Если в листе есть элементы
            If Convert.ToInt32(Val(GetOSv)) >= 6 Then 'Если ОС начиная с висты
                SetWindowTheme(Form1.ListView1.Handle, "explorer", Nothing)
                Dim dwStyle As Integer = CInt(SendMessage(Form1.ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0))
                dwStyle = dwStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(Form1.ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, dwStyle)
            End If
        End If


        If Form1.ListView9.Items.Count > 0 Then 'Если в листе есть элементы
            If Convert.ToInt32(Val(GetOSv)) >= 6 Then 'Если ОС начиная с висты
                SetWindowTheme(Form1.ListView9.Handle, "explorer", Nothing)
                Dim dwStyle As Integer = CInt(SendMessage(Form1.ListView9.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0))
                dwStyle = dwStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(Form1.ListView9.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, dwStyle)
            End If
        End If

        Visible = True
        Update()
        ' Set last, after the layout and list styles are in place.
        ListNotChangeIfLoad = 1
    End Sub

    Private Sub Form8_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Layout work goes to Form1, which owns the controls being sized.
        Call Form1.ResizedForm()
    End Sub


End Class
