' Saves this form's one-click and cleaner options to the settings file and mirrors each value into
' shared in-memory arrays (SettingAPP, ScanHistoryCheck, ScanFileTypeCheck, ScanDiskList). Every
' write goes through writeINI at AppPath() + ConfPatch, under the OneClick, History, DiskCleaner
' or DCUserFileType sections. The numeric-box, list-check and tree-check handlers do nothing until
' CydetraProgLoadComplete equals 7, but the checkbox handlers have no such guard. The context-menu
' handlers only change check states on TreeView1 and ListView8. Those changes fire the AfterCheck
' and ItemCheck handlers, which do the actual saving.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Win32

Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only CheckState.Checked stores "1"; Unchecked and Indeterminate both store "0". The same
    ''' value goes to SettingAPP(29) and the JDC key. With no load guard, setting this box's state
    ''' while the form fills also writes the file.
    ''' </summary>
    Private Sub CheckBox34_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox34.CheckedChanged
        If CheckBox34.CheckState = CheckState.Checked Then
            SettingAPP(29) = "1"
            writeINI(AppPath() + ConfPatch, "OneClick", "JDC", "1", False)
        Else
            SettingAPP(29) = "0"
            writeINI(AppPath() + ConfPatch, "OneClick", "JDC", "0", False)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as CheckBox34, using SettingAPP(30) and the JHC key.
    ''' </summary>
    Private Sub CheckBox35_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox35.CheckedChanged
        If CheckBox35.CheckState = CheckState.Checked Then
            SettingAPP(30) = "1"
            writeINI(AppPath() + ConfPatch, "OneClick", "JHC", "1", False)
        Else
            SettingAPP(30) = "0"
            writeINI(AppPath() + ConfPatch, "OneClick", "JHC", "0", False)
        End If
    End Sub
    ''' <summary>
    ''' Besides saving AutoDel to SettingAPP(31), this enables or disables NumericUpDown1 and
    ''' Label59, so the delay can only be edited while auto delete is on.
    ''' </summary>
    Private Sub CheckBox32_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox32.CheckedChanged
        If CheckBox32.CheckState = CheckState.Checked Then
            SettingAPP(31) = "1"
            writeINI(AppPath() + ConfPatch, "OneClick", "AutoDel", "1", False)
            NumericUpDown1.Enabled = True
            Label59.Enabled = True
        Else
            SettingAPP(31) = "0"
            writeINI(AppPath() + ConfPatch, "OneClick", "AutoDel", "0", False)
            NumericUpDown1.Enabled = False
            Label59.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The Decimal value is stored as its string form, so a value of 30 is written as "30" to both
    ''' SettingAPP(33) and SecToADel.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If CydetraProgLoadComplete <> 7 Then Exit Sub
        SettingAPP(33) = NumericUpDown1.Value.ToString
        writeINI(AppPath() + ConfPatch, "OneClick", "SecToADel", NumericUpDown1.Value.ToString, False)
    End Sub
    ''' <summary>
    ''' Same as CheckBox32, with SettingAPP(32), the AutoReScan key, and NumericUpDown2 with Label62
    ''' as the dependent controls.
    ''' </summary>
    Private Sub CheckBox36_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox36.CheckedChanged
        If CheckBox36.CheckState = CheckState.Checked Then
            SettingAPP(32) = "1"
            writeINI(AppPath() + ConfPatch, "OneClick", "AutoReScan", "1", False)
            NumericUpDown2.Enabled = True
            Label62.Enabled = True
        Else
            SettingAPP(32) = "0"
            writeINI(AppPath() + ConfPatch, "OneClick", "AutoReScan", "0", False)
            NumericUpDown2.Enabled = False
            Label62.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Stores the rescan limit as text in SettingAPP(34) and the MaxReScan key, once loading has
    ''' finished.
    ''' </summary>
    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown2.ValueChanged
        If CydetraProgLoadComplete <> 7 Then Exit Sub
        SettingAPP(34) = NumericUpDown2.Value.ToString

        writeINI(AppPath() + ConfPatch, "OneClick", "MaxReScan", NumericUpDown2.Value.ToString, False)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub
    Private Sub ListView8_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListView8.ItemCheck
        ' Nothing is saved until CydetraProgLoadComplete reaches 7, so filling the list while loading
        ' does not write back to the settings file.
        If CydetraProgLoadComplete <> 7 Then Exit Sub
        ' ItemCheck fires before the item's Checked property changes, so e.NewValue is the only
        ' reliable new state. The key is the item's position, so checking item 3 writes key "3"
        ' with the numeric CheckState value.
        writeINI(AppPath() + ConfPatch, "History", CStr(e.Index), CStr(e.NewValue), False)
        ' ScanHistoryCheck is indexed by list position, so it stays in step with the History keys
        ' only while the item order is fixed.
        ScanHistoryCheck(e.Index) = e.NewValue

    End Sub
    Private Sub ListView8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView8.SelectedIndexChanged

    End Sub
    Private Sub GroupBox7_Enter(sender As Object, e As EventArgs) Handles GroupBox7.Enter

    End Sub
    Private Sub GroupBox7_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles GroupBox7.Paint
        ' Borders are drawn only when OStype is above 5. Each borderless ListView in GroupBox7
        ' gets a 2-pixel rectangle at its Location and Size, in the group box's own coordinates.
        ' The pen is disposed once after the loop.
        If OStype > 5 Then
            Dim g As Graphics = e.Graphics
            Dim p As Pen = New Pen(LV_Border_Color, 2)
            For Each ct As Control In GroupBox7.Controls
                If TypeOf ct Is ListView Then
                    Dim lv As ListView = CType(ct, ListView)
                    If lv.BorderStyle = BorderStyle.None Then
                        g.DrawRectangle(p, New Rectangle(lv.Location, lv.Size))
                    End If
                End If
            Next
            p.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' "Select all" walks three tree levels and reads the first "|"-separated field of each Tag as
    ''' an id. A node without a Tag splits to a single empty field, which equals Nothing, so it is
    ''' skipped. Each check change fires TreeView1_AfterCheck1, which saves it.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Dim rInfo() As String
        For Each ChildNode As TreeNode In TreeView1.Nodes
            If Not ChildNode.Tag = Nothing Then ChildNode.Checked = True
            For Each SubChildNode As TreeNode In ChildNode.Nodes
                rInfo = Strings.Split(SubChildNode.Tag, "|")
                If rInfo(0) <> Nothing Then
                    ' Val parses the leading number, so an id of "12" is checked and "1500" is
                    ' left unchanged.
                    If Val(rInfo(0)) < 1000 Then SubChildNode.Checked = True
                End If
                For Each SubSubChildNode As TreeNode In SubChildNode.Nodes
                    rInfo = Strings.Split(SubSubChildNode.Tag, "|")
                    Select Case rInfo(0)
                        ' The empty Case leaves these third-level ids in whatever state they
                        ' already had; they are neither checked nor unchecked.
                        Case "57", "58", "67", "68", "69", "70", "77", "78", "79", "94", "95", "96"

                        Case Else
                            If rInfo(0) <> Nothing Then SubSubChildNode.Checked = True
                    End Select

                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every tagged node on all three levels; each change is saved through AfterCheck.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        For Each ChildNode As TreeNode In TreeView1.Nodes
            If Not ChildNode.Tag = Nothing Then ChildNode.Checked = False
            For Each SubChildNode As TreeNode In ChildNode.Nodes
                If Not SubChildNode.Tag = Nothing Then SubChildNode.Checked = False
                For Each SubSubChildNode As TreeNode In SubChildNode.Nodes
                    If Not SubSubChildNode.Tag = Nothing Then SubSubChildNode.Checked = False
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Unlike "select all", this preset sets every tagged node explicitly. Listed ids are checked
    ''' and all others are unchecked, so the result does not depend on the previous state.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Dim rInfo() As String
        For Each ChildNode As TreeNode In TreeView1.Nodes  '遍历主节点
            rInfo = Strings.Split(ChildNode.Tag, "|")
            Select Case rInfo(0)
                Case "1", "3"
                    If Not ChildNode.Tag = Nothing Then ChildNode.Checked = True
                Case Else
                    If Not ChildNode.Tag = Nothing Then ChildNode.Checked = False
            End Select

            For Each SubChildNode As TreeNode In ChildNode.Nodes '遍历子节点
                rInfo = Strings.Split(SubChildNode.Tag, "|")
                Select Case rInfo(0)
                    Case "5", "6", "7", "8", "11", "12", "13", "14"
                        If Not SubChildNode.Tag = Nothing Then SubChildNode.Checked = True
                    Case Else
                        If Not SubChildNode.Tag = Nothing Then SubChildNode.Checked = False
                End Select
                For Each SubSubChildNode As TreeNode In SubChildNode.Nodes
                    rInfo = Strings.Split(SubSubChildNode.Tag, "|")
                    Select Case rInfo(0)
                        Case "51", "52", "53", "54", "55", "56", "61", "62", "63", "64", "65", "66", "73", "74", "75", "76", "81", "82", "83", "84", "91", "92", "93"
                            If Not SubSubChildNode.Tag = Nothing Then SubSubChildNode.Checked = True
                        Case Else
                            If Not SubSubChildNode.Tag = Nothing Then SubSubChildNode.Checked = False
                    End Select
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' A node's Tag holds the DiskCleaner key in field 0 and an index into ScanDiskList in field 1.
    ''' Convert.ToInt32 turns the Boolean into 1 or 0.
    ''' </summary>
    Private Sub TreeView1_AfterCheck1(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        If CydetraProgLoadComplete <> 7 Then Exit Sub
        Dim rInfo() As String
        rInfo = Strings.Split(e.Node.Tag, "|")

        ' Both replacements run, so whichever flag the entry holds ends up as the new state. For
        ' example, unchecking "x|1|y" leaves the first Replace with no effect, and the second
        ' turns it into "x|0|y". Every "|0|" or "|1|" in the entry is rewritten, not just the
        ' first.
        ScanDiskList(Val(rInfo(1))) = Strings.Replace(ScanDiskList(Val(rInfo(1))), "|0|", "|" + Convert.ToInt32(e.Node.Checked).ToString + "|")
        ScanDiskList(Val(rInfo(1))) = Strings.Replace(ScanDiskList(Val(rInfo(1))), "|1|", "|" + Convert.ToInt32(e.Node.Checked).ToString + "|")

        writeINI(AppPath() + ConfPatch, "DiskCleaner", rInfo(0), CStr(Convert.ToInt32(e.Node.Checked)), False)

    End Sub
    ''' <summary>
    ''' Items 0 to 17 are built-in file types. They are saved under DiskCleaner with key index +
    ''' 10000 (item 5 becomes "10005") and mirrored in ScanFileTypeCheck. Later items are user-added
    ''' and are keyed by their text under DCUserFileType, with no array update.
    ''' </summary>
    Private Sub ListView10_ItemCheck1(sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView10.ItemCheck
        If CydetraProgLoadComplete <> 7 Then Exit Sub
        If e.Index <= 17 Then
            writeINI(AppPath() + ConfPatch, "DiskCleaner", (e.Index + 10000).ToString, CStr(e.NewValue), False)
            ScanFileTypeCheck(e.Index) = e.NewValue
        Else
            ' "=" in the item text is replaced by ":" because "=" separates key from value in an
            ' INI line.
            writeINI(AppPath() + ConfPatch, "DCUserFileType", Replace(ListView10.Items(e.Index).Text, "=", ":"), CStr(e.NewValue), False)
        End If


    End Sub

    ''' <summary>
    ''' The whole Tag is compared as one string, so only nodes tagged exactly "1", "3" or "4" are
    ''' kept from collapsing. Tags with "|" fields never match.
    ''' </summary>
    Private Sub TreeView1_BeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        Select Case e.Node.Tag
            Case "1"
                e.Cancel = True
            Case "3"
                e.Cancel = True
            Case "4"
                e.Cancel = True
        End Select
    End Sub

    Private Sub ListView10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView10.SelectedIndexChanged
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    ''' <summary>
    ''' Checks every history item; each change fires ListView8_ItemCheck, which saves it.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim i As Integer
        For i = 0 To ListView8.Items.Count - 1
            ListView8.Items(i).Checked = True
        Next
    End Sub

    Private Sub ContextMenuStrip2_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip2.Opening

    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim i As Integer
        For i = 0 To ListView8.Items.Count - 1
            ListView8.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Checks every history item except index 2, which is explicitly unchecked.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        For i = 0 To ListView8.Items.Count - 1
            If i <> 2 Then
                ListView8.Items(i).Checked = True
            Else
                ListView8.Items(i).Checked = False
            End If

        Next
    End Sub

    Private Sub VTabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VTabControl1.SelectedIndexChanged
        ' OneReparentLV limits this to the first tab change. ListView10 is detached and reattached
        ' to the same parent, then SetWinStyle(1, True) is called.
        If OneReparentLV = 0 Then
            OneReparentLV = 1
            Dim p As Object = Nothing
            p = ListView10.Parent
            ListView10.Parent = Nothing
            ListView10.Parent = p
            SetWinStyle(1, True)
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

    End Sub

    ''' <summary>
    ''' Acts as a page switch. It shows GroupBox1, hides the other eight groups, highlights
    ''' LinkLabel3 and resets the other navigation links to black on white. A new page group must be
    ''' added to this list to stay hidden.
    ''' </summary>
    Private Sub LinkLabel3_Click(sender As Object, e As EventArgs) Handles LinkLabel3.Click
        GroupBox1.Visible = True
        GroupBox11.Visible = False
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox2.Visible = False
        GroupBox10.Visible = False
        LinkLabel3.BackColor = Color.Silver
        LinkLabel3.LinkColor = Color.White
        LinkLabel19.LinkColor = Color.Black
        LinkLabel20.LinkColor = Color.Black
        LinkLabel22.LinkColor = Color.Black
        LinkLabel24.LinkColor = Color.Black
        LinkLabel25.LinkColor = Color.Black
        LinkLabel26.LinkColor = Color.Black
        LinkLabel27.LinkColor = Color.Black
        LinkLabel40.LinkColor = Color.Black
        LinkLabel19.BackColor = Color.White
        LinkLabel20.BackColor = Color.White
        LinkLabel22.BackColor = Color.White
        LinkLabel24.BackColor = Color.White
        LinkLabel25.BackColor = Color.White
        LinkLabel26.BackColor = Color.White
        LinkLabel27.BackColor = Color.White
        LinkLabel40.BackColor = Color.White
    End Sub

    Private Sub LinkLabel45_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel45.LinkClicked

    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        ' ShowDialog blocks until Form18 closes. Disposing the default instance afterwards makes
        ' the next access create a fresh form.
        Form18.ShowDialog(Me)
        Form18.Dispose()
    End Sub
End Class
