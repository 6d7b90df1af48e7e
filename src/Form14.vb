' Declares the controls of a Windows form: list views, check boxes, combo boxes, context menus and
' a vertical tab control, plus a few form-level values. SetLanguage relabels the form from the
' LanguageBD string table. It first sets named controls and menu items from fixed indices, then
' sets any control whose Tag holds an index. A link-label click sets the shared CurentIgnoreType
' to 1, opens Form7 as a modal dialog owned by this form, and disposes it once it closes.
Partial Public Class Form14
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListView8 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VTabControl1 As VTabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ListView10 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The lists' default extended styles, read at load (slots 0-10) so the grid-line choice can be undone.
    ''' </summary>
    Dim ListLVDefStyle14 As New List(Of Integer)(New Integer(10) {})
    Dim LoadCopleteV As Integer = 0
    Dim OneReparentLV As Integer = 0

    Private Sub LinkLabel45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel45.Click
        ' This is assigned before ShowDialog, so the value is already set while Form7 is open;
        ' ShowDialog blocks until the dialog closes.
        CurentIgnoreType = 1
        Form7.ShowDialog(Me)
        ' Disposing the default instance means the next reference to Form7 creates a fresh form
        ' instead of reusing the closed one.
        Form7.Dispose()
    End Sub

    ''' <summary>
    ''' The error handler is commented out, so a missing list item or a bad index raises an
    ''' exception to the caller.
    ''' </summary>
    Sub SetLanguage()
        ' On Error Resume Next
        Dim st As String

        Me.Text = LanguageBD(230)
        Dim i As Integer
        ListView1.Columns(0).Text = LanguageBD(104)
        ListView10.Columns(0).Text = LanguageBD(390)
        ListView8.Columns(0).Text = LanguageBD(91)
        Label54.Text = LanguageBD(166) & ":"
        ToolStripMenuItem8.Text = LanguageBD(101)
        ToolStripMenuItem9.Text = LanguageBD(102)
        ToolStripMenuItem10.Text = LanguageBD(301)
        ToolStripMenuItem5.Text = LanguageBD(101)
        ToolStripMenuItem6.Text = LanguageBD(102)
        ToolStripMenuItem7.Text = LanguageBD(301)
        AddToolStripMenuItem.Text = LanguageBD(127)
        DeleteToolStripMenuItem.Text = LanguageBD(121)
        Label56.Text = LanguageBD(82) & ":"
        Label57.Text = LanguageBD(83) & ":"
        CheckBox13.Text = LanguageBD(119) & "*"
        ' Clearing first keeps repeated calls from adding duplicate entries to the seven-item
        ' list; it also leaves the combo box with no selection.
        ComboBox8.Items.Clear()
        ComboBox8.Items.Add(LanguageBD(202))
        ComboBox8.Items.Add(LanguageBD(203))
        ComboBox8.Items.Add(LanguageBD(204))
        ComboBox8.Items.Add(LanguageBD(82))
        ComboBox8.Items.Add(LanguageBD(207))
        ComboBox8.Items.Add(LanguageBD(208))
        ComboBox8.Items.Add(LanguageBD(293))
        VTabControl1.TabPages(0).Text = LanguageBD(389)
        VTabControl1.TabPages(1).Text = LanguageBD(296)

        ' Maps twelve consecutive string indices onto the first twelve rows: i = 105 labels item 0
        ' and i = 116 labels item 11, so ListView1 needs at least twelve items.
        For i = 105 To 116
            ListView1.Items(i - 105).Text = LanguageBD(i)
        Next

        ' This loop runs last, so a tagged control takes its Tag's string even if a fixed index
        ' above already set its text.
        For Each Ctrl As Control In EnumerateAllControlsOnAForm(Me)
            ' The Tag is compared as a string, so an unset (Nothing) Tag counts as empty and the
            ' control is skipped; otherwise the Tag is converted to the table index.
            If Ctrl.Tag <> "" Then
                st = LanguageBD(Ctrl.Tag)
                ' A blank or whitespace-only translation leaves the control's current text in
                ' place.
                If Trim(st) = "" Then

                Else
                    Ctrl.Text = st
                End If
            End If
        Next
    End Sub

End Class
