Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LINE1 As System.Windows.Forms.Panel
    Friend WithEvents LINE2 As System.Windows.Forms.Panel

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the main window. TabControl1 is not created here: Sub New (Form1.ConstructorTimersAndPaint.vb) creates it
    ''' before this call. The texts are the English captions; SetLanguage replaces every text whose
    ''' control carries a LanguageBD index in its Tag. The buttons, boxes and pictures that
    ''' Form1_Load hosts in ToolStrip1 (ScanButton, Button39, Button40, Button31, Button25,
    ''' ComboBox10, ComboBox4, TextBox3, TextBox2, PictureBox41, PictureBox37) get no container
    ''' here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClickModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HideUserNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowTitleImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowButtonAboveTabpageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveWindowSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip5 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.GhjToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemComponentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MicrosoftSoftwareToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.HjkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TitleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmalIconToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeIconToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList5IconFile = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList5IconFile2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList5ForSrartUp = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox5 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.LINE1 = New System.Windows.Forms.Panel()
        Me.LINE2 = New System.Windows.Forms.Panel()
        Me.ScanButton = New System.Windows.Forms.Button()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.PictureBox41 = New System.Windows.Forms.PictureBox()
        Me.PictureBox37 = New System.Windows.Forms.PictureBox()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox27 = New System.Windows.Forms.PictureBox()
        Me.PictureBox28 = New System.Windows.Forms.PictureBox()
        Me.PictureBox29 = New System.Windows.Forms.PictureBox()
        Me.PictureBox30 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ProgressBar6 = New System.Windows.Forms.ProgressBar()
        Me.ListView9 = New System.Windows.Forms.ListView()
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar()
        Me.ListView7 = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.ListView4 = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.PictureBox56 = New System.Windows.Forms.PictureBox()
        Me.ListView5 = New System.Windows.Forms.ListView()
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.ContextMenuStrip5.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.SettingToolStripMenuItem, Me.HelpToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(932, 24)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDown = Me.ContextMenuStrip3
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'SettingToolStripMenuItem
        '
        Me.SettingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClickModeToolStripMenuItem, Me.ToolStripSeparator13, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator11, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.SettingToolStripMenuItem.Name = "SettingToolStripMenuItem"
        Me.SettingToolStripMenuItem.Text = "Tools"
        Me.ClickModeToolStripMenuItem.Name = "ClickModeToolStripMenuItem"
        Me.ClickModeToolStripMenuItem.Text = "1-Click Mode"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Text = "Rescue Center"
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Text = "Settings"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Text = "Registry optimizer"
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Text = "Registry Backup"
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Text = "Search in Registry"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckUpdateToolStripMenuItem, Me.ToolStripSeparator12, Me.ToolStripMenuItem10})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Text = "Help"
        Me.CheckUpdateToolStripMenuItem.Name = "CheckUpdateToolStripMenuItem"
        Me.CheckUpdateToolStripMenuItem.Text = "Check for updates"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Text = "About"
        '
        'ContextMenuStrip1 (ListView1: add the selected entry to the ignore list)
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "Ignored List:"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "Add Key"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "Add Value name"
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Text = "Add Value data"
        '
        'ContextMenuStrip2 (ListView4: enable or disable a start-up entry)
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.DisableToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Text = "Enable"
        Me.DisableToolStripMenuItem.Name = "DisableToolStripMenuItem"
        Me.DisableToolStripMenuItem.Text = "Disable"
        '
        'ContextMenuStrip3 (the View menu, also on the title picture)
        '
        ' The option items start unchecked, so GetSettings' Checked = True raises CheckedChanged.
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideUserNameToolStripMenuItem, Me.ShowStatusBarToolStripMenuItem, Me.ShowTitleImageToolStripMenuItem, Me.ShowButtonAboveTabpageToolStripMenuItem, Me.ToolStripSeparator10, Me.SaveWindowSizeToolStripMenuItem, Me.ToolStripSeparator9, Me.AboutToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.HideUserNameToolStripMenuItem.CheckOnClick = True
        Me.HideUserNameToolStripMenuItem.Name = "HideUserNameToolStripMenuItem"
        Me.HideUserNameToolStripMenuItem.Text = "Show user name"
        Me.ShowStatusBarToolStripMenuItem.CheckOnClick = True
        Me.ShowStatusBarToolStripMenuItem.Name = "ShowStatusBarToolStripMenuItem"
        Me.ShowStatusBarToolStripMenuItem.Text = "Show the status bar"
        Me.ShowTitleImageToolStripMenuItem.CheckOnClick = True
        Me.ShowTitleImageToolStripMenuItem.Name = "ShowTitleImageToolStripMenuItem"
        Me.ShowTitleImageToolStripMenuItem.Text = "Show title picture"
        Me.ShowButtonAboveTabpageToolStripMenuItem.CheckOnClick = True
        Me.ShowButtonAboveTabpageToolStripMenuItem.Name = "ShowButtonAboveTabpageToolStripMenuItem"
        Me.ShowButtonAboveTabpageToolStripMenuItem.Text = "Show button above the tabs"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.SaveWindowSizeToolStripMenuItem.CheckOnClick = True
        Me.SaveWindowSizeToolStripMenuItem.Name = "SaveWindowSizeToolStripMenuItem"
        Me.SaveWindowSizeToolStripMenuItem.Text = "Remember window size"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ContextMenuStrip4 (ListView3: entries of one publisher)
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripMenuItem12})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Text = "Select all the applications of this Publisher"
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Text = "Deselect all the applications of this Publisher"
        '
        'ContextMenuStrip5 (the single header button)
        '
        Me.ContextMenuStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15})
        Me.ContextMenuStrip5.Name = "ContextMenuStrip5"
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Text = "1-Click Mode"
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Text = "Rescue Center"
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Text = "Settings"
        '
        'ToolStrip1
        '
        ' Form1_Load hides every item and SetCTRL inserts each page's items; the Tag is the
        ' LanguageBD index of the item's text.
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.ToolStripSeparator3, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator4, Me.ToolStripDropDownButton1, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.ToolStripButton2, Me.ToolStripLabel1, Me.ToolStripLabel2, Me.ToolStripLabel3, Me.ToolStripLabel4, Me.ToolStripLabel5, Me.ToolStripLabel6, Me.ToolStripLabel7})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 72)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(932, 39)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripButton5.Image = My.Resources.Resources.sellall
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Tag = "101"
        Me.ToolStripButton5.Text = "Select all"
        Me.ToolStripButton6.Image = My.Resources.Resources.deselect
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Tag = "201"
        Me.ToolStripButton6.Text = "Deselect all"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        ' Tag 121 (Delete) or 193 (Stop): ToolStripButton1_Click keeps it with the text.
        Me.ToolStripButton1.Image = My.Resources.Resources.del1
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Tag = "121"
        Me.ToolStripButton1.Text = "Delete"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripButton3.Image = My.Resources.Resources.refresh
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Tag = "125"
        Me.ToolStripButton3.Text = "Refresh"
        Me.ToolStripButton4.Image = My.Resources.Resources.add
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Tag = "127"
        Me.ToolStripButton4.Text = "Add"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStripDropDownButton1 (ListView5: which entries and which view)
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GhjToolStripMenuItem, Me.SystemComponentsToolStripMenuItem, Me.MicrosoftSoftwareToolStripMenuItem1, Me.ToolStripSeparator7, Me.HjkToolStripMenuItem, Me.TitleToolStripMenuItem1, Me.DetailsToolStripMenuItem1, Me.ListToolStripMenuItem1, Me.SmalIconToolStripMenuItem1, Me.LargeIconToolStripMenuItem1, Me.ToolStripSeparator8})
        Me.ToolStripDropDownButton1.Image = My.Resources.Resources.Menu
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Tag = "123"
        Me.ToolStripDropDownButton1.Text = "View"
        Me.GhjToolStripMenuItem.Enabled = False
        Me.GhjToolStripMenuItem.Name = "GhjToolStripMenuItem"
        Me.GhjToolStripMenuItem.Text = "Show items"
        Me.SystemComponentsToolStripMenuItem.CheckOnClick = True
        Me.SystemComponentsToolStripMenuItem.Name = "SystemComponentsToolStripMenuItem"
        Me.SystemComponentsToolStripMenuItem.Text = "System components"
        Me.MicrosoftSoftwareToolStripMenuItem1.CheckOnClick = True
        Me.MicrosoftSoftwareToolStripMenuItem1.Name = "MicrosoftSoftwareToolStripMenuItem1"
        Me.MicrosoftSoftwareToolStripMenuItem1.Text = "Microsoft software"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.HjkToolStripMenuItem.Enabled = False
        Me.HjkToolStripMenuItem.Name = "HjkToolStripMenuItem"
        Me.HjkToolStripMenuItem.Text = "View"
        Me.TitleToolStripMenuItem1.Name = "TitleToolStripMenuItem1"
        Me.TitleToolStripMenuItem1.Text = "Large Icon"
        Me.DetailsToolStripMenuItem1.Name = "DetailsToolStripMenuItem1"
        Me.DetailsToolStripMenuItem1.Text = "Details"
        Me.ListToolStripMenuItem1.Name = "ListToolStripMenuItem1"
        Me.ListToolStripMenuItem1.Text = "List"
        Me.SmalIconToolStripMenuItem1.Name = "SmalIconToolStripMenuItem1"
        Me.SmalIconToolStripMenuItem1.Text = "Small Title"
        Me.LargeIconToolStripMenuItem1.Name = "LargeIconToolStripMenuItem1"
        Me.LargeIconToolStripMenuItem1.Text = "Large Title"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripButton2.Name = "ToolStripButton2"
        ' The count labels; SetCTRL moves one into StatusStrip1 when the status bar is shown.
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Text = "Tab with a set of additional tools"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 481)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(932, 22)
        '
        'ImageList2 .. ImageList5ForSrartUp
        '
        ' ImageList2 is the shared icon list of the lists (also Form7, Form12, Form14). Its icons are
        ' not in the project; image 0, the start-up list's default icon, is a blank placeholder.
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.ImageList5IconFile.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList5IconFile.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList5IconFile2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList5IconFile2.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList5ForSrartUp.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList5ForSrartUp.ImageSize = New System.Drawing.Size(16, 16)
        '
        'Timer2 .. Timer8, ComboBox5
        '
        ' Timer7 (one-shot, starts the update check) and Timer8 (polls for its end) run from the
        ' start; the others are switched on by their code.
        Me.Timer2.Interval = 1000
        Me.Timer3.Interval = 500
        Me.Timer7.Enabled = True
        Me.Timer7.Interval = 3000
        Me.Timer8.Enabled = True
        Me.Timer8.Interval = 1000
        '
        'PictureBox1, PictureBox3 (title picture) and its links and buttons
        '
        ' GetSettings puts the links on the pictures; the header buttons sit on PictureBox3's right,
        ' so they hide with it.
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(260, 60)
        Me.PictureBox1.TabStop = False
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.SteelBlue
        Me.PictureBox3.ContextMenuStrip = Me.ContextMenuStrip3
        Me.PictureBox3.Controls.Add(Me.Button5)
        Me.PictureBox3.Controls.Add(Me.Button6)
        Me.PictureBox3.Controls.Add(Me.Button7)
        Me.PictureBox3.Controls.Add(Me.Button8)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(932, 60)
        Me.PictureBox3.TabStop = False
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.White
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 17)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Text = "DorreTro Cleaner"
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.LinkColor = System.Drawing.Color.White
        Me.LinkLabel3.Location = New System.Drawing.Point(870, 8)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Tag = "230"
        Me.LinkLabel3.Text = "Settings"
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.LinkColor = System.Drawing.Color.White
        Me.LinkLabel4.Location = New System.Drawing.Point(770, 8)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Tag = "229"
        Me.LinkLabel4.Text = "Rescue Center"
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.LinkColor = System.Drawing.Color.White
        Me.LinkLabel5.Location = New System.Drawing.Point(700, 36)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel6.LinkColor = System.Drawing.Color.White
        Me.LinkLabel6.Location = New System.Drawing.Point(670, 8)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Tag = "228"
        Me.LinkLabel6.Text = "1-Click Mode"
        ' From the left Button8, Button7, Button6, Button5; SetHeaders keeps only Button5 for one icon.
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.ContextMenuStrip = Me.ContextMenuStrip5
        Me.Button5.Location = New System.Drawing.Point(896, 30)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(26, 26)
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Location = New System.Drawing.Point(866, 30)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(26, 26)
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.Location = New System.Drawing.Point(836, 30)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(26, 26)
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button8.Location = New System.Drawing.Point(806, 30)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(26, 26)
        Me.LINE1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LINE1.BackColor = System.Drawing.Color.Silver
        Me.LINE1.Location = New System.Drawing.Point(0, 60)
        Me.LINE1.Name = "LINE1"
        Me.LINE1.Size = New System.Drawing.Size(932, 1)
        Me.LINE2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LINE2.BackColor = System.Drawing.Color.White
        Me.LINE2.Location = New System.Drawing.Point(0, 61)
        Me.LINE2.Name = "LINE2"
        Me.LINE2.Size = New System.Drawing.Size(932, 1)
        '
        'The controls Form1_Load hosts in ToolStrip1
        '
        Me.ScanButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ScanButton.Name = "ScanButton"
        Me.ScanButton.Size = New System.Drawing.Size(130, 32)
        Me.ScanButton.Tag = "147"
        Me.ScanButton.Text = "Start Scan"
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(180, 21)
        Me.PictureBox41.Image = My.Resources.Resources.search4
        Me.PictureBox41.Name = "PictureBox41"
        Me.PictureBox41.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox37.Image = My.Resources.Resources.preview
        Me.PictureBox37.Name = "PictureBox37"
        Me.PictureBox37.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox37.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Button39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(130, 32)
        Me.Button39.Tag = "147"
        Me.Button39.Text = "Start Scan"
        Me.Button40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(130, 32)
        Me.Button40.Tag = "147"
        Me.Button40.Text = "Start Scan"
        Me.Button31.Image = My.Resources.Resources.Search
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(32, 32)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(148, 20)
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(100, 21)
        Me.Button25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(130, 32)
        Me.Button25.Tag = "124"
        Me.Button25.Text = "Uninstall"
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(148, 20)
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.ItemSize = New System.Drawing.Size(125, 24)
        Me.TabControl1.Location = New System.Drawing.Point(0, 121)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(932, 382)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1 (Registry Cleaner): Panel1 shows the scan, ListView1 its results
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(924, 350)
        Me.TabPage1.Text = "Registry Cleaner"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ProgressBar2)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(924, 350)
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(160, 14)
        Me.Label36.Name = "Label36"
        Me.Label36.Tag = "188"
        Me.Label36.Text = "Press Start Buton for search errors in registry"
        Me.Label1.AutoEllipsis = True
        Me.Label1.Location = New System.Drawing.Point(400, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(490, 15)
        Me.Label1.Visible = False
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(160, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Tag = "198"
        Me.Label3.Text = "Scan progress:"
        Me.ProgressBar2.Location = New System.Drawing.Point(250, 40)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(640, 12)
        '
        'Panel2: one picture and one label per scan category, the error count and Button15
        '
        Me.Panel2.Controls.Add(Me.PictureBox19)
        Me.Panel2.Controls.Add(Me.PictureBox20)
        Me.Panel2.Controls.Add(Me.PictureBox21)
        Me.Panel2.Controls.Add(Me.PictureBox22)
        Me.Panel2.Controls.Add(Me.PictureBox23)
        Me.Panel2.Controls.Add(Me.PictureBox24)
        Me.Panel2.Controls.Add(Me.PictureBox25)
        Me.Panel2.Controls.Add(Me.PictureBox26)
        Me.Panel2.Controls.Add(Me.PictureBox27)
        Me.Panel2.Controls.Add(Me.PictureBox28)
        Me.Panel2.Controls.Add(Me.PictureBox29)
        Me.Panel2.Controls.Add(Me.PictureBox30)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Button15)
        Me.Panel2.Location = New System.Drawing.Point(232, 90)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(460, 210)
        Me.PictureBox19.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox19.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox19.TabStop = False
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Tag = "105"
        Me.Label4.Text = "ActiveX/COM"
        Me.PictureBox20.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox20.Location = New System.Drawing.Point(10, 36)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox20.TabStop = False
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Tag = "106"
        Me.Label5.Text = "FileType"
        Me.PictureBox21.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox21.Location = New System.Drawing.Point(10, 62)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox21.TabStop = False
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Tag = "107"
        Me.Label6.Text = "App Path"
        Me.PictureBox22.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox22.Location = New System.Drawing.Point(10, 88)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox22.TabStop = False
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(34, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Tag = "108"
        Me.Label7.Text = "StartUP"
        Me.PictureBox23.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox23.Location = New System.Drawing.Point(10, 114)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox23.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox23.TabStop = False
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(34, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Tag = "109"
        Me.Label8.Text = "Shared DLL"
        Me.PictureBox24.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox24.Location = New System.Drawing.Point(10, 140)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox24.TabStop = False
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(34, 141)
        Me.Label9.Name = "Label9"
        Me.Label9.Tag = "110"
        Me.Label9.Text = "Uninstall"
        Me.PictureBox25.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox25.Location = New System.Drawing.Point(240, 10)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox25.TabStop = False
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(264, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Tag = "111"
        Me.Label10.Text = "History List"
        Me.PictureBox26.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox26.Location = New System.Drawing.Point(240, 36)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox26.TabStop = False
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(264, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Tag = "112"
        Me.Label11.Text = "Start Menu"
        Me.PictureBox27.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox27.Location = New System.Drawing.Point(240, 62)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox27.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox27.TabStop = False
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(264, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Tag = "113"
        Me.Label12.Text = "Font"
        Me.PictureBox28.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox28.Location = New System.Drawing.Point(240, 88)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox28.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox28.TabStop = False
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(264, 89)
        Me.Label13.Name = "Label13"
        Me.Label13.Tag = "114"
        Me.Label13.Text = "Help"
        Me.PictureBox29.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox29.Location = New System.Drawing.Point(240, 114)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox29.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox29.TabStop = False
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(264, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Tag = "115"
        Me.Label14.Text = "Sound"
        Me.PictureBox30.Image = My.Resources.Resources.checkbox1a
        Me.PictureBox30.Location = New System.Drawing.Point(240, 140)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox30.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox30.TabStop = False
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(264, 141)
        Me.Label15.Name = "Label15"
        Me.Label15.Tag = "116"
        Me.Label15.Text = "Deep Scan"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Tag = "146"
        Me.Label2.Text = "Total Errors:"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(110, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "0"
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button15.Location = New System.Drawing.Point(320, 168)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(130, 30)
        Me.Button15.Tag = "143"
        Me.Button15.Text = "Show Results"
        '
        'ListView1 (registry errors; shown by Button15)
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(924, 348)
        Me.ListView1.SmallImageList = Me.ImageList2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.Visible = False
        '
        'TabPage2 (Disk Cleaner)
        '
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.ProgressBar6)
        Me.TabPage2.Controls.Add(Me.ListView9)
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(924, 350)
        Me.TabPage2.Text = "Disk Cleaner"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(312, 152)
        Me.Label26.Name = "Label26"
        Me.Label26.Visible = False
        Me.ProgressBar6.Location = New System.Drawing.Point(312, 174)
        Me.ProgressBar6.Name = "ProgressBar6"
        Me.ProgressBar6.Size = New System.Drawing.Size(300, 14)
        Me.ProgressBar6.Visible = False
        Me.ListView9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView9.CheckBoxes = True
        Me.ListView9.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.ListView9.FullRowSelect = True
        Me.ListView9.Location = New System.Drawing.Point(0, 0)
        Me.ListView9.Name = "ListView9"
        Me.ListView9.Size = New System.Drawing.Size(924, 348)
        Me.ListView9.SmallImageList = Me.ImageList2
        Me.ListView9.UseCompatibleStateImageBehavior = False
        Me.ListView9.View = System.Windows.Forms.View.Details
        '
        'TabPage3 (History)
        '
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.ProgressBar5)
        Me.TabPage3.Controls.Add(Me.ListView7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 28)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(924, 350)
        Me.TabPage3.Text = "History Cleaning"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(312, 152)
        Me.Label27.Name = "Label27"
        Me.Label27.Visible = False
        Me.ProgressBar5.Location = New System.Drawing.Point(312, 174)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(300, 14)
        Me.ProgressBar5.Visible = False
        Me.ListView7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView7.CheckBoxes = True
        Me.ListView7.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24})
        Me.ListView7.FullRowSelect = True
        Me.ListView7.Location = New System.Drawing.Point(0, 0)
        Me.ListView7.Name = "ListView7"
        Me.ListView7.Size = New System.Drawing.Size(924, 348)
        Me.ListView7.SmallImageList = Me.ImageList2
        Me.ListView7.UseCompatibleStateImageBehavior = False
        Me.ListView7.View = System.Windows.Forms.View.Details
        '
        'TabPage12 (Software keys)
        '
        Me.TabPage12.Controls.Add(Me.ProgressBar7)
        Me.TabPage12.Controls.Add(Me.ProgressBar4)
        Me.TabPage12.Controls.Add(Me.ListView3)
        Me.TabPage12.Location = New System.Drawing.Point(4, 28)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(924, 350)
        Me.TabPage12.Text = "Manual Cleaning"
        Me.TabPage12.UseVisualStyleBackColor = True
        Me.ProgressBar7.Location = New System.Drawing.Point(312, 174)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(300, 14)
        Me.ProgressBar7.Visible = False
        Me.ProgressBar4.Location = New System.Drawing.Point(312, 174)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(300, 14)
        Me.ProgressBar4.Visible = False
        Me.ListView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView3.CheckBoxes = True
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.ListView3.ContextMenuStrip = Me.ContextMenuStrip4
        Me.ListView3.FullRowSelect = True
        Me.ListView3.Location = New System.Drawing.Point(0, 0)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(924, 348)
        Me.ListView3.SmallImageList = Me.ImageList2
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'TabPage7 (Start-up)
        '
        Me.TabPage7.Controls.Add(Me.ListView4)
        Me.TabPage7.Location = New System.Drawing.Point(4, 28)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(924, 350)
        Me.TabPage7.Text = "StartUp Manager"
        Me.TabPage7.UseVisualStyleBackColor = True
        Me.ListView4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView4.CheckBoxes = True
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13})
        Me.ListView4.FullRowSelect = True
        Me.ListView4.Location = New System.Drawing.Point(0, 0)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(924, 348)
        Me.ListView4.SmallImageList = Me.ImageList5ForSrartUp
        Me.ListView4.UseCompatibleStateImageBehavior = False
        Me.ListView4.View = System.Windows.Forms.View.Details
        '
        'TabPage8 (Uninstall)
        '
        Me.TabPage8.Controls.Add(Me.Label31)
        Me.TabPage8.Controls.Add(Me.ProgressBar3)
        Me.TabPage8.Controls.Add(Me.ListView5)
        Me.TabPage8.Location = New System.Drawing.Point(4, 28)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(924, 350)
        Me.TabPage8.Text = "Uninstall Manager"
        Me.TabPage8.UseVisualStyleBackColor = True
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(880, 4)
        Me.Label31.Name = "Label31"
        Me.ProgressBar3.Location = New System.Drawing.Point(312, 174)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(300, 14)
        Me.ProgressBar3.Visible = False
        ' PictureBox56 holds the default icon of the uninstall list (image 0 of both icon lists).
        Me.PictureBox56.Image = My.Resources.Resources.unintall2
        Me.PictureBox56.Name = "PictureBox56"
        Me.PictureBox56.Size = New System.Drawing.Size(32, 32)
        Me.ListView5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListView5.FullRowSelect = True
        Me.ListView5.LargeImageList = Me.ImageList5IconFile2
        Me.ListView5.Location = New System.Drawing.Point(0, 0)
        Me.ListView5.MultiSelect = False
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(924, 348)
        Me.ListView5.SmallImageList = Me.ImageList5IconFile
        Me.ListView5.UseCompatibleStateImageBehavior = False
        Me.ListView5.View = System.Windows.Forms.View.Details
        '
        'TabPage10 (Tools)
        '
        Me.TabPage10.Controls.Add(Me.Button4)
        Me.TabPage10.Controls.Add(Me.Button2)
        Me.TabPage10.Controls.Add(Me.Button1)
        Me.TabPage10.Location = New System.Drawing.Point(4, 28)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(924, 350)
        Me.TabPage10.Text = "Tools"
        Me.TabPage10.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(20, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(220, 30)
        Me.Button4.Tag = "407"
        Me.Button4.Text = "Search in Registry"
        Me.Button2.Location = New System.Drawing.Point(20, 60)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(220, 30)
        Me.Button2.Tag = "405"
        Me.Button2.Text = "Registry optimizer"
        Me.Button1.Location = New System.Drawing.Point(20, 100)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(220, 30)
        Me.Button1.Tag = "406"
        Me.Button1.Text = "Registry Backup"
        '
        'Form1
        '
        ' Controls added first lie on top: the strip and links over the title pictures, and
        ' ToolStrip1 over TabControl1.
        Me.ClientSize = New System.Drawing.Size(932, 503)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.LINE1)
        Me.Controls.Add(Me.LINE2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DorreTro Cleaner"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.ContextMenuStrip5.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
