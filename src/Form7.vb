''' <summary>
''' Lets the user view, add and remove entries of one ignore list, chosen by CurentIgnoreType: 0 for
''' the registry list (RegIgnore.joyo) and 1 for the file-system list (FSIgnore.joyo). Load records
''' the file name in FileNameIgn, localizes the captions and fills ListView1 through GetIgnore. The
''' add button checks for a duplicate and then hands the new entry to AddInIgnore. The delete button
''' removes the checked rows, then rewrites the whole file from the rows that remain, or deletes the
''' file once no rows are left. The explorer theme and extended list styles are re-applied after
''' each change so that they match whether the list has rows.
''' </summary>
Public Class Form7

    ''' <summary>
    ''' File name only, without the folder; every read and write joins it to AppPath() + "Data\", so
    ''' Load must set it before any button handler runs.
    ''' </summary>
    Private FileNameIgn As String

    Private Sub Form7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = LanguageBD(103)

        ListView1.Columns.Clear()

        ListView1.Columns.Add(New ColHeader("Name", 264, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("Type", 97, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))


        ' The file-system list has no value-name or data entries, so the second and third type
        ' radio buttons are hidden in that mode.
        Select Case CurentIgnoreType
            Case 0
                FileNameIgn = "RegIgnore.joyo"
                ListView1.Columns(1).Text = LanguageBD(92)
                ListView1.Columns(0).Text = LanguageBD(89)
            Case 1
                FileNameIgn = "FSIgnore.joyo"
                ListView1.Columns(0).Text = LanguageBD(297)
                ListView1.Columns(1).Text = LanguageBD(92)

                RadioButton2.Visible = False
                RadioButton3.Visible = False

        End Select

        ' Any control whose Tag holds a number gets its caption from LanguageBD at that index; a
        ' blank translation keeps the designer text, and a non-numeric Tag becomes index 0 through
        ' Val.
        For Each CTL As Control In EnumerateAllControlsOnAForm(Me)
            If CTL.Tag <> "" Then
                If Trim(LanguageBD([Val](CTL.Tag))) <> "" Then CTL.Text = LanguageBD([Val](CTL.Tag))
            End If
        Next
        ToolStripButton4.Text = LanguageBD(127)
        ToolStripButton2.Text = LanguageBD(101)
        ToolStripButton3.Text = LanguageBD(102)
        ToolStripButton1.Text = LanguageBD(121)

        ListView1.SmallImageList = Form1.ImageList2

        ListView1.Items.Clear()

        Select Case CurentIgnoreType
            Case 0
                GetIgnore(AppPath() + "Data\RegIgnore.joyo", IgnoredLoad.InListView, 0)
            Case 1
                GetIgnore(AppPath() + "Data\FSIgnore.joyo", IgnoredLoad.InListView, 1)
                RadioButton1.Text = LanguageBD(295)
        End Select

        ' When OStype is 5 the list is widened by XPsize before the name column is sized from its
        ' width.
        If OStype = 5 Then
            ListView1.Width = ListView1.Width + XPsize
        End If

        ' The name column fills the width left after the type column and a 30-pixel margin, e.g. a
        ' width of 400 with a type column of 97 gives 273; Resize repeats this.
        ListView1.Columns(0).Width = ListView1.Width - ListView1.Columns(1).Width - 30


        ' On OS version 6 or later, a non-empty list gets the explorer theme plus full-row select
        ' and double buffering, ORed into its existing extended styles.
        If ListView1.Items.Count > 0 Then
            If Convert.ToInt32([Val](GetOSv())) >= 6 Then
                Dim MyValue As Integer
                SetWindowTheme(ListView1.Handle, "explorer", Nothing)

                MyValue = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
                MyValue = MyValue Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, MyValue)
            End If
        End If
        TextBox1.TabIndex = 0


    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        Sorters.LVSorts(ListView1, ListView1.Columns(e.Column), e.Column)
    End Sub

    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles ListView1.ItemChecked
        ' Delete is enabled only while at least one row is checked.
        If ListView1.CheckedItems.Count > 0 Then ToolStripButton1.Enabled = True Else ToolStripButton1.Enabled = False
    End Sub

    Private Sub Form7_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' Only when OStype is above 5, a 2-pixel frame in LV_Border_Color is drawn around each
        ' borderless ListView that is a direct child of the form.
        If OStype > 5 Then
            Dim g As Graphics = e.Graphics
            Dim pen As Pen = New Pen(LV_Border_Color, 2)
            For Each ctrl As Control In Me.Controls
                If TypeOf ctrl Is ListView Then
                    Dim lv As ListView = ctrl
                    If lv.BorderStyle = Windows.Forms.BorderStyle.None Then
                        g.DrawRectangle(pen, New Rectangle(ctrl.Location, ctrl.Size))
                    End If
                End If
            Next
            pen.Dispose()
        End If


    End Sub

    Private Sub Form7_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ListView1.Columns(0).Width = ListView1.Width - ListView1.Columns(1).Width - 30
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Trim(TextBox1.Text) = "" Then ToolStripButton4.Enabled = False Else ToolStripButton4.Enabled = True
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim i As Integer
        ' Walks backwards so that removing a row never shifts the index of a row still to be
        ' checked.
        For i = ListView1.Items.Count - 1 To 0 Step -1
            If ListView1.Items.Item(i).Checked Then
                ListView1.Items.Item(i).Remove()
            End If
        Next

        ' With no rows left the file is deleted, provided InitFileEX returns true for its path,
        ' rather than being rewritten empty.
        If ListView1.Items.Count = 0 Then
            If InitFileEX(AppPath() + "Data\" & FileNameIgn) Then
                My.Computer.FileSystem.DeleteFile(AppPath() + "Data\" & FileNameIgn)
            End If
        Else
            Select Case CurentIgnoreType
                Case 0
                    For i = 0 To ListView1.Items.Count - 1
                        ' The rewrite passes True as the fourth argument only for the first row
                        ' and False for the rest, so the first call is marked apart from the later
                        ' ones; the tag stored on each row is written back unchanged.
                        If i = 0 Then
                            AddInIgnore(AppPath() + "Data\" & FileNameIgn, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).Tag, True, False, 0)

                        Else
                            AddInIgnore(AppPath() + "Data\" & FileNameIgn, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).Tag, False, False, 0)

                        End If
                    Next
                Case 1
                    For i = 0 To ListView1.Items.Count - 1
                        If i = 0 Then
                            AddInIgnore(AppPath() + "Data\" & FileNameIgn, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).Tag, True, False, 1)

                        Else
                            AddInIgnore(AppPath() + "Data\" & FileNameIgn, ListView1.Items.Item(i).Text, ListView1.Items.Item(i).Tag, False, False, 1)

                        End If
                    Next
            End Select

        End If
        ' An emptied list has its theme reset to the default while keeping the same extended
        ' styles.
        If ListView1.Items.Count = 0 Then
            If Convert.ToInt32([Val](GetOSv())) >= 6 Then
                Dim MyValue As Integer
                SetWindowTheme(ListView1.Handle, "", Nothing)

                MyValue = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
                MyValue = MyValue Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, MyValue)
            End If

        End If

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).Checked = True
        Next
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).Checked = False
        Next
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim i As Integer
        Dim TypeStr As String = ""
        ' These English words must match the type column text of loaded registry rows, because the
        ' duplicate test below compares against them.
        If RadioButton1.Checked Then TypeStr = "Key"
        If RadioButton2.Checked Then TypeStr = "Value name"
        If RadioButton3.Checked Then TypeStr = "Data"
        Select Case CurentIgnoreType
            Case 0
                For i = 0 To ListView1.Items.Count - 1
                    ' A registry entry counts as a duplicate only if both the name and the type
                    ' match exactly, so the same text may appear once per type.
                    If ListView1.Items.Item(i).Text = TextBox1.Text And ListView1.Items.Item(i).SubItems(1).Text = TypeStr Then
                        Exit Sub
                    End If
                Next
            Case 1
                For i = 0 To ListView1.Items.Count - 1
                    ' File-system entries are compared by name alone.
                    If ListView1.Items.Item(i).Text = TextBox1.Text Then
                        Exit Sub
                    End If
                Next
        End Select


        ' Registry entries are stored with type code 1, 2 or 3 for Key, Value name and Data, and
        ' file-system entries with "all"; here the fifth argument is True, whereas the rewrite
        ' passes False.
        Select Case CurentIgnoreType
            Case 0
                If RadioButton1.Checked Then
                    AddInIgnore(AppPath() + "Data\" & FileNameIgn, TextBox1.Text, "1", False, True, 0)
                End If
                If RadioButton2.Checked Then
                    AddInIgnore(AppPath() + "Data\" & FileNameIgn, TextBox1.Text, "2", False, True, 0)
                End If
                If RadioButton3.Checked Then
                    AddInIgnore(AppPath() + "Data\" & FileNameIgn, TextBox1.Text, "3", False, True, 0)
                End If
            Case 1
                AddInIgnore(AppPath() + "Data\" & FileNameIgn, TextBox1.Text, "all", False, True, 1)
        End Select


        ' The form adds no row itself here, so this count reflects whatever the list holds after
        ' AddInIgnore returns.
        If ListView1.Items.Count > 0 Then
            If Convert.ToInt32([Val](GetOSv())) >= 6 Then
                Dim MyValue As Integer
                SetWindowTheme(ListView1.Handle, "explorer", Nothing)

                MyValue = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0)
                MyValue = MyValue Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
                SendMessage(ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, 0, MyValue)
            End If
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

End Class
