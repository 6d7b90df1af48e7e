<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form14
    Inherits System.Windows.Forms.Form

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form14))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("ActiveX/COM")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("FileType")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("App Path")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("StartUp")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Shared DLL")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Uninstall")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("History List")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Start Menu")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Font")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Help")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Sound")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Deep Scan")
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel40 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel27 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel26 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel25 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel24 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel20 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel19 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel45 = New System.Windows.Forms.LinkLabel()
        Me.VTabControl1 = New VTabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ListView10 = New System.Windows.Forms.ListView()
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.LinkLabel21 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.PictureBox43 = New System.Windows.Forms.PictureBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ListView8 = New System.Windows.Forms.ListView()
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.VTabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkLabel3)
        Me.GroupBox4.Controls.Add(Me.LinkLabel40)
        Me.GroupBox4.Controls.Add(Me.LinkLabel27)
        Me.GroupBox4.Controls.Add(Me.LinkLabel26)
        Me.GroupBox4.Controls.Add(Me.LinkLabel25)
        Me.GroupBox4.Controls.Add(Me.LinkLabel24)
        Me.GroupBox4.Controls.Add(Me.LinkLabel22)
        Me.GroupBox4.Controls.Add(Me.LinkLabel20)
        Me.GroupBox4.Controls.Add(Me.LinkLabel19)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(164, 378)
        Me.GroupBox4.TabIndex = 62
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "221"
        Me.GroupBox4.Text = "Menu"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel3.BackColor = System.Drawing.Color.White
        Me.LinkLabel3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel3.Image = CType(resources.GetObject("LinkLabel3.Image"), System.Drawing.Image)
        Me.LinkLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel3.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel3.Location = New System.Drawing.Point(6, 213)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel3.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel3.TabIndex = 53
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = "427"
        Me.LinkLabel3.Text = "UI"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel3.UseCompatibleTextRendering = True
        Me.LinkLabel3.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel40
        '
        Me.LinkLabel40.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel40.BackColor = System.Drawing.Color.White
        Me.LinkLabel40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel40.Image = CType(resources.GetObject("LinkLabel40.Image"), System.Drawing.Image)
        Me.LinkLabel40.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel40.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel40.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel40.Location = New System.Drawing.Point(6, 188)
        Me.LinkLabel40.Name = "LinkLabel40"
        Me.LinkLabel40.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel40.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel40.TabIndex = 52
        Me.LinkLabel40.TabStop = True
        Me.LinkLabel40.Tag = "228"
        Me.LinkLabel40.Text = "Cydetra One Click Scan"
        Me.LinkLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel40.UseCompatibleTextRendering = True
        Me.LinkLabel40.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel27
        '
        Me.LinkLabel27.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel27.BackColor = System.Drawing.Color.White
        Me.LinkLabel27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel27.Image = CType(resources.GetObject("LinkLabel27.Image"), System.Drawing.Image)
        Me.LinkLabel27.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel27.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel27.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel27.Location = New System.Drawing.Point(6, 164)
        Me.LinkLabel27.Name = "LinkLabel27"
        Me.LinkLabel27.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel27.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel27.TabIndex = 51
        Me.LinkLabel27.TabStop = True
        Me.LinkLabel27.Tag = "208"
        Me.LinkLabel27.Text = "Cydetra Uninstall Manager"
        Me.LinkLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel27.UseCompatibleTextRendering = True
        Me.LinkLabel27.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel26
        '
        Me.LinkLabel26.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel26.BackColor = System.Drawing.Color.White
        Me.LinkLabel26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel26.Image = CType(resources.GetObject("LinkLabel26.Image"), System.Drawing.Image)
        Me.LinkLabel26.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel26.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel26.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel26.Location = New System.Drawing.Point(6, 140)
        Me.LinkLabel26.Name = "LinkLabel26"
        Me.LinkLabel26.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel26.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel26.TabIndex = 50
        Me.LinkLabel26.TabStop = True
        Me.LinkLabel26.Tag = "207"
        Me.LinkLabel26.Text = "Cydetra StartUP Manager"
        Me.LinkLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel26.UseCompatibleTextRendering = True
        Me.LinkLabel26.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel25
        '
        Me.LinkLabel25.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel25.BackColor = System.Drawing.Color.White
        Me.LinkLabel25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel25.Image = CType(resources.GetObject("LinkLabel25.Image"), System.Drawing.Image)
        Me.LinkLabel25.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel25.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel25.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel25.Location = New System.Drawing.Point(6, 114)
        Me.LinkLabel25.Name = "LinkLabel25"
        Me.LinkLabel25.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel25.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel25.TabIndex = 49
        Me.LinkLabel25.TabStop = True
        Me.LinkLabel25.Tag = "206"
        Me.LinkLabel25.Text = "Cydetra Manual Cleaner"
        Me.LinkLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel25.UseCompatibleTextRendering = True
        Me.LinkLabel25.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel24
        '
        Me.LinkLabel24.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel24.BackColor = System.Drawing.Color.White
        Me.LinkLabel24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel24.Image = CType(resources.GetObject("LinkLabel24.Image"), System.Drawing.Image)
        Me.LinkLabel24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel24.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel24.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel24.Location = New System.Drawing.Point(6, 91)
        Me.LinkLabel24.Name = "LinkLabel24"
        Me.LinkLabel24.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel24.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel24.TabIndex = 48
        Me.LinkLabel24.TabStop = True
        Me.LinkLabel24.Tag = "204"
        Me.LinkLabel24.Text = "Cydetra History Cleaner"
        Me.LinkLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel24.UseCompatibleTextRendering = True
        Me.LinkLabel24.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel22
        '
        Me.LinkLabel22.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel22.BackColor = System.Drawing.Color.White
        Me.LinkLabel22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel22.Image = CType(resources.GetObject("LinkLabel22.Image"), System.Drawing.Image)
        Me.LinkLabel22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel22.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel22.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel22.Location = New System.Drawing.Point(6, 68)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel22.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel22.TabIndex = 46
        Me.LinkLabel22.TabStop = True
        Me.LinkLabel22.Tag = "203"
        Me.LinkLabel22.Text = "Cydetra Disk Cleaner"
        Me.LinkLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel22.UseCompatibleTextRendering = True
        Me.LinkLabel22.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel20
        '
        Me.LinkLabel20.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel20.BackColor = System.Drawing.Color.White
        Me.LinkLabel20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel20.Image = CType(resources.GetObject("LinkLabel20.Image"), System.Drawing.Image)
        Me.LinkLabel20.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel20.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel20.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel20.Location = New System.Drawing.Point(7, 47)
        Me.LinkLabel20.Name = "LinkLabel20"
        Me.LinkLabel20.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel20.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel20.TabIndex = 44
        Me.LinkLabel20.TabStop = True
        Me.LinkLabel20.Tag = "202"
        Me.LinkLabel20.Text = "Cydetra Registry Cleaner"
        Me.LinkLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel20.UseCompatibleTextRendering = True
        Me.LinkLabel20.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel19
        '
        Me.LinkLabel19.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel19.BackColor = System.Drawing.Color.Silver
        Me.LinkLabel19.ForeColor = System.Drawing.Color.White
        Me.LinkLabel19.Image = CType(resources.GetObject("LinkLabel19.Image"), System.Drawing.Image)
        Me.LinkLabel19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel19.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel19.LinkColor = System.Drawing.Color.White
        Me.LinkLabel19.Location = New System.Drawing.Point(7, 23)
        Me.LinkLabel19.Name = "LinkLabel19"
        Me.LinkLabel19.Padding = New System.Windows.Forms.Padding(25, 0, 0, 0)
        Me.LinkLabel19.Size = New System.Drawing.Size(150, 24)
        Me.LinkLabel19.TabIndex = 43
        Me.LinkLabel19.TabStop = True
        Me.LinkLabel19.Tag = "100"
        Me.LinkLabel19.Text = "General"
        Me.LinkLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel19.UseCompatibleTextRendering = True
        Me.LinkLabel19.VisitedLinkColor = System.Drawing.Color.White
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.LinkLabel45)
        Me.GroupBox6.Controls.Add(Me.VTabControl1)
        Me.GroupBox6.Controls.Add(Me.CheckBox24)
        Me.GroupBox6.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox6.TabIndex = 64
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Tag = "203"
        Me.GroupBox6.Text = "Cydetra Disk Cleaner"
        Me.GroupBox6.UseCompatibleTextRendering = True
        Me.GroupBox6.Visible = False
        '
        'LinkLabel45
        '
        Me.LinkLabel45.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel45.AutoSize = True
        Me.LinkLabel45.BackColor = System.Drawing.Color.White
        Me.LinkLabel45.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel45.Image = CType(resources.GetObject("LinkLabel45.Image"), System.Drawing.Image)
        Me.LinkLabel45.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel45.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel45.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel45.Location = New System.Drawing.Point(456, 71)
        Me.LinkLabel45.Name = "LinkLabel45"
        Me.LinkLabel45.Padding = New System.Windows.Forms.Padding(21, 0, 0, 0)
        Me.LinkLabel45.Size = New System.Drawing.Size(81, 17)
        Me.LinkLabel45.TabIndex = 50
        Me.LinkLabel45.TabStop = True
        Me.LinkLabel45.Tag = "103"
        Me.LinkLabel45.Text = "Ignored list"
        Me.LinkLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel45.UseCompatibleTextRendering = True
        Me.LinkLabel45.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'VTabControl1
        '
        Me.VTabControl1.Controls.Add(Me.TabPage3)
        Me.VTabControl1.Controls.Add(Me.TabPage4)
        Me.VTabControl1.Location = New System.Drawing.Point(13, 68)
        Me.VTabControl1.Name = "VTabControl1"
        Me.VTabControl1.Padding = New System.Drawing.Point(6, 6)
        Me.VTabControl1.SelectedIndex = 0
        Me.VTabControl1.Size = New System.Drawing.Size(551, 298)
        Me.VTabControl1.TabIndex = 87
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TreeView1)
        Me.TabPage3.Location = New System.Drawing.Point(1, 27)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(547, 269)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.White
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Indent = 19
        Me.TreeView1.ItemHeight = 18
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowLines = False
        Me.TreeView1.Size = New System.Drawing.Size(547, 269)
        Me.TreeView1.TabIndex = 87
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator1, Me.ToolStripMenuItem7})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(136, 76)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem5.Text = "Select All"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem6.Text = "Deselect All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(132, 6)
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem7.Text = "Default"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ListView10)
        Me.TabPage4.Location = New System.Drawing.Point(1, 27)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(547, 269)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ListView10
        '
        Me.ListView10.BackColor = System.Drawing.Color.White
        Me.ListView10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView10.CheckBoxes = True
        Me.ListView10.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader26})
        Me.ListView10.ContextMenuStrip = Me.ContextMenuStrip3
        Me.ListView10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView10.FullRowSelect = True
        Me.ListView10.Location = New System.Drawing.Point(0, 0)
        Me.ListView10.MultiSelect = False
        Me.ListView10.Name = "ListView10"
        Me.ListView10.Size = New System.Drawing.Size(547, 269)
        Me.ListView10.TabIndex = 54
        Me.ListView10.UseCompatibleStateImageBehavior = False
        Me.ListView10.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Width = 528
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripSeparator2, Me.ToolStripMenuItem10, Me.ToolStripSeparator4, Me.AddToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(136, 126)
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem8.Text = "Select All"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem9.Text = "Deselect All"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(132, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem10.Text = "Default"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(132, 6)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(15, 33)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox24.TabIndex = 0
        Me.CheckBox24.Tag = "167"
        Me.CheckBox24.Text = "CheckBox24"
        Me.CheckBox24.UseCompatibleTextRendering = True
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LinkLabel4)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.CheckBox16)
        Me.GroupBox2.Controls.Add(Me.CheckBox29)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.Label54)
        Me.GroupBox2.Controls.Add(Me.ComboBox8)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox2.TabIndex = 61
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "100"
        Me.GroupBox2.Text = "General"
        Me.GroupBox2.UseCompatibleTextRendering = True
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel4.BackColor = System.Drawing.Color.White
        Me.LinkLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel4.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel4.Location = New System.Drawing.Point(19, 349)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(155, 17)
        Me.LinkLabel4.TabIndex = 49
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Tag = "436"
        Me.LinkLabel4.Text = "Activation Center"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel4.UseCompatibleTextRendering = True
        Me.LinkLabel4.Visible = False
        Me.LinkLabel4.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 168)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 17)
        Me.Label28.TabIndex = 6
        Me.Label28.Tag = "384"
        Me.Label28.Text = "Check for updates:"
        Me.Label28.UseCompatibleTextRendering = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Enabled = False
        Me.CheckBox16.Location = New System.Drawing.Point(19, 224)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(285, 18)
        Me.CheckBox16.TabIndex = 5
        Me.CheckBox16.Tag = "386"
        Me.CheckBox16.Text = "Disable caheck new content if instaled latest version"
        Me.CheckBox16.UseCompatibleTextRendering = True
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Location = New System.Drawing.Point(19, 197)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(121, 18)
        Me.CheckBox29.TabIndex = 4
        Me.CheckBox29.Tag = "385"
        Me.CheckBox29.Text = "Auto Check Update"
        Me.CheckBox29.UseCompatibleTextRendering = True
        Me.CheckBox29.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 25)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(58, 17)
        Me.Label55.TabIndex = 3
        Me.Label55.Text = "Language:"
        Me.Label55.UseCompatibleTextRendering = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(6, 99)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 17)
        Me.Label54.TabIndex = 2
        Me.Label54.Text = "Start Page:"
        Me.Label54.UseCompatibleTextRendering = True
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.Color.White
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(19, 121)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(248, 21)
        Me.ComboBox8.TabIndex = 1
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.Color.White
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(19, 45)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(248, 21)
        Me.ComboBox6.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox3)
        Me.GroupBox5.Controls.Add(Me.ListView1)
        Me.GroupBox5.Controls.Add(Me.Label52)
        Me.GroupBox5.Controls.Add(Me.ComboBox7)
        Me.GroupBox5.Controls.Add(Me.CheckBox31)
        Me.GroupBox5.Controls.Add(Me.Label53)
        Me.GroupBox5.Controls.Add(Me.LinkLabel21)
        Me.GroupBox5.Controls.Add(Me.LinkLabel2)
        Me.GroupBox5.Controls.Add(Me.LinkLabel1)
        Me.GroupBox5.Controls.Add(Me.CheckBox13)
        Me.GroupBox5.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox5.TabIndex = 63
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Tag = "202"
        Me.GroupBox5.Text = "Cydetra Registry Cleaner"
        Me.GroupBox5.UseCompatibleTextRendering = True
        Me.GroupBox5.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(25, 266)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(138, 18)
        Me.CheckBox3.TabIndex = 55
        Me.CheckBox3.Tag = "440"
        Me.CheckBox3.Text = "Ignore path for log files"
        Me.CheckBox3.UseCompatibleTextRendering = True
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        ListViewItem1.IndentCount = 1
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.IndentCount = 1
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.IndentCount = 1
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.IndentCount = 1
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.IndentCount = 1
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.IndentCount = 1
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.IndentCount = 1
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.IndentCount = 1
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.IndentCount = 1
        ListViewItem9.StateImageIndex = 0
        ListViewItem10.IndentCount = 1
        ListViewItem10.StateImageIndex = 0
        ListViewItem11.IndentCount = 1
        ListViewItem11.StateImageIndex = 0
        ListViewItem12.IndentCount = 1
        ListViewItem12.StateImageIndex = 0
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12})
        Me.ListView1.Location = New System.Drawing.Point(1, 54)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(576, 173)
        Me.ListView1.TabIndex = 54
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 557
        '
        'Label52
        '
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(400, 350)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(172, 17)
        Me.Label52.TabIndex = 53
        Me.Label52.Tag = "171"
        Me.Label52.Text = "Label52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label52.UseCompatibleTextRendering = True
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.Color.White
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(26, 345)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(97, 21)
        Me.ComboBox7.TabIndex = 50
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Location = New System.Drawing.Point(25, 243)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(145, 18)
        Me.CheckBox31.TabIndex = 52
        Me.CheckBox31.Tag = "169"
        Me.CheckBox31.Text = "Ignore removable drives"
        Me.CheckBox31.UseCompatibleTextRendering = True
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(14, 324)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(74, 17)
        Me.Label53.TabIndex = 51
        Me.Label53.Tag = "117"
        Me.Label53.Text = "Thread count:"
        Me.Label53.UseCompatibleTextRendering = True
        '
        'LinkLabel21
        '
        Me.LinkLabel21.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel21.AutoSize = True
        Me.LinkLabel21.BackColor = System.Drawing.Color.White
        Me.LinkLabel21.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel21.Image = CType(resources.GetObject("LinkLabel21.Image"), System.Drawing.Image)
        Me.LinkLabel21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel21.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel21.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel21.Location = New System.Drawing.Point(464, 28)
        Me.LinkLabel21.Name = "LinkLabel21"
        Me.LinkLabel21.Padding = New System.Windows.Forms.Padding(21, 0, 0, 0)
        Me.LinkLabel21.Size = New System.Drawing.Size(81, 17)
        Me.LinkLabel21.TabIndex = 49
        Me.LinkLabel21.TabStop = True
        Me.LinkLabel21.Tag = "103"
        Me.LinkLabel21.Text = "Ignored list"
        Me.LinkLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel21.UseCompatibleTextRendering = True
        Me.LinkLabel21.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.White
        Me.LinkLabel2.DisabledLinkColor = System.Drawing.Color.DeepSkyBlue
        Me.LinkLabel2.Image = CType(resources.GetObject("LinkLabel2.Image"), System.Drawing.Image)
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(109, 29)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Padding = New System.Windows.Forms.Padding(21, 0, 0, 0)
        Me.LinkLabel2.Size = New System.Drawing.Size(84, 17)
        Me.LinkLabel2.TabIndex = 43
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "201"
        Me.LinkLabel2.Text = "Deselect all"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel2.UseCompatibleTextRendering = True
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel1.Image = CType(resources.GetObject("LinkLabel1.Image"), System.Drawing.Image)
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(13, 28)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Padding = New System.Windows.Forms.Padding(21, 0, 0, 0)
        Me.LinkLabel1.Size = New System.Drawing.Size(71, 17)
        Me.LinkLabel1.TabIndex = 42
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "101"
        Me.LinkLabel1.Text = "Select all"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel1.UseCompatibleTextRendering = True
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(25, 288)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(98, 18)
        Me.CheckBox13.TabIndex = 46
        Me.CheckBox13.Tag = ""
        Me.CheckBox13.Text = "Create Backup"
        Me.CheckBox13.UseCompatibleTextRendering = True
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.PictureBox43)
        Me.GroupBox11.Controls.Add(Me.Label63)
        Me.GroupBox11.Controls.Add(Me.Label62)
        Me.GroupBox11.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox11.Controls.Add(Me.CheckBox36)
        Me.GroupBox11.Controls.Add(Me.CheckBox35)
        Me.GroupBox11.Controls.Add(Me.CheckBox34)
        Me.GroupBox11.Controls.Add(Me.CheckBox33)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox11.Controls.Add(Me.CheckBox32)
        Me.GroupBox11.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox11.TabIndex = 71
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Tag = "228"
        Me.GroupBox11.Text = "Cydetra One Click Scan"
        Me.GroupBox11.UseCompatibleTextRendering = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(16, 142)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(92, 17)
        Me.Label64.TabIndex = 63
        Me.Label64.Tag = "214"
        Me.Label64.Text = "Automatic delete:"
        Me.Label64.UseCompatibleTextRendering = True
        '
        'PictureBox43
        '
        Me.PictureBox43.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox43.BackColor = System.Drawing.Color.Gainsboro
        Me.PictureBox43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox43.Location = New System.Drawing.Point(9, 130)
        Me.PictureBox43.Name = "PictureBox43"
        Me.PictureBox43.Size = New System.Drawing.Size(555, 1)
        Me.PictureBox43.TabIndex = 62
        Me.PictureBox43.TabStop = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label63.Location = New System.Drawing.Point(16, 31)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(85, 17)
        Me.Label63.TabIndex = 61
        Me.Label63.Tag = "210"
        Me.Label63.Text = "Automatic scan:"
        Me.Label63.UseCompatibleTextRendering = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Enabled = False
        Me.Label62.Location = New System.Drawing.Point(103, 260)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(93, 17)
        Me.Label62.TabIndex = 60
        Me.Label62.Tag = "218"
        Me.Label62.Text = "Max count rescan"
        Me.Label62.UseCompatibleTextRendering = True
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Enabled = False
        Me.NumericUpDown2.Location = New System.Drawing.Point(48, 256)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(49, 20)
        Me.NumericUpDown2.TabIndex = 59
        Me.NumericUpDown2.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Location = New System.Drawing.Point(27, 228)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(314, 18)
        Me.CheckBox36.TabIndex = 58
        Me.CheckBox36.Tag = "217"
        Me.CheckBox36.Text = "Rescan some cegegories if need in Cydetra Registry Cleaner"
        Me.CheckBox36.UseCompatibleTextRendering = True
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Location = New System.Drawing.Point(27, 100)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(128, 18)
        Me.CheckBox35.TabIndex = 5
        Me.CheckBox35.Tag = "213"
        Me.CheckBox35.Text = "Cydetra History Cleaner"
        Me.CheckBox35.UseCompatibleTextRendering = True
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Location = New System.Drawing.Point(27, 76)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(115, 18)
        Me.CheckBox34.TabIndex = 4
        Me.CheckBox34.Tag = "212"
        Me.CheckBox34.Text = "Cydetra Disk Cleaner"
        Me.CheckBox34.UseCompatibleTextRendering = True
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(27, 53)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(134, 18)
        Me.CheckBox33.TabIndex = 3
        Me.CheckBox33.Tag = "211"
        Me.CheckBox33.Text = "Cydetra Registry Cleaner"
        Me.CheckBox33.UseCompatibleTextRendering = True
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Enabled = False
        Me.Label59.Location = New System.Drawing.Point(102, 195)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(182, 17)
        Me.Label59.TabIndex = 2
        Me.Label59.Tag = "216"
        Me.Label59.Text = "Delay in Seconds to start the delete"
        Me.Label59.UseCompatibleTextRendering = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Enabled = False
        Me.NumericUpDown1.Location = New System.Drawing.Point(48, 191)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDown1.TabIndex = 1
        Me.NumericUpDown1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Location = New System.Drawing.Point(27, 164)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(160, 18)
        Me.CheckBox32.TabIndex = 0
        Me.CheckBox32.Tag = "215"
        Me.CheckBox32.Text = "Automatik delete after scan"
        Me.CheckBox32.UseCompatibleTextRendering = True
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ListView8)
        Me.GroupBox7.Controls.Add(Me.CheckBox25)
        Me.GroupBox7.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox7.Size = New System.Drawing.Size(578, 377)
        Me.GroupBox7.TabIndex = 65
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Tag = "204"
        Me.GroupBox7.Text = "Cydetra History Cleaner"
        Me.GroupBox7.UseCompatibleTextRendering = True
        Me.GroupBox7.Visible = False
        '
        'ListView8
        '
        Me.ListView8.BackColor = System.Drawing.Color.White
        Me.ListView8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView8.CheckBoxes = True
        Me.ListView8.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader25})
        Me.ListView8.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView8.FullRowSelect = True
        Me.ListView8.Location = New System.Drawing.Point(1, 81)
        Me.ListView8.Name = "ListView8"
        Me.ListView8.Size = New System.Drawing.Size(576, 295)
        Me.ListView8.TabIndex = 87
        Me.ListView8.UseCompatibleStateImageBehavior = False
        Me.ListView8.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Search history:"
        Me.ColumnHeader25.Width = 557
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator3, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(136, 76)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem1.Text = "Select All"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem2.Text = "Deselect All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(132, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem3.Text = "Default"
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Location = New System.Drawing.Point(15, 30)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox25.TabIndex = 0
        Me.CheckBox25.Tag = "119"
        Me.CheckBox25.Text = "CheckBox25"
        Me.CheckBox25.UseCompatibleTextRendering = True
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label57)
        Me.GroupBox8.Controls.Add(Me.Label56)
        Me.GroupBox8.Controls.Add(Me.CheckBox30)
        Me.GroupBox8.Controls.Add(Me.CheckBox26)
        Me.GroupBox8.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox8.TabIndex = 66
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Tag = "206"
        Me.GroupBox8.Text = "Cydetra Manual Cleaner"
        Me.GroupBox8.UseCompatibleTextRendering = True
        Me.GroupBox8.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(16, 95)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(95, 17)
        Me.Label57.TabIndex = 3
        Me.Label57.Text = "Search in registry:"
        Me.Label57.UseCompatibleTextRendering = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(15, 31)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(88, 17)
        Me.Label56.TabIndex = 2
        Me.Label56.Text = "Software setting:"
        Me.Label56.UseCompatibleTextRendering = True
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Location = New System.Drawing.Point(34, 122)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox30.TabIndex = 1
        Me.CheckBox30.Tag = "119"
        Me.CheckBox30.Text = "CheckBox30"
        Me.CheckBox30.UseCompatibleTextRendering = True
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Location = New System.Drawing.Point(34, 57)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox26.TabIndex = 0
        Me.CheckBox26.Tag = "119"
        Me.CheckBox26.Text = "CheckBox26"
        Me.CheckBox26.UseCompatibleTextRendering = True
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CheckBox28)
        Me.GroupBox10.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox10.TabIndex = 68
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Tag = "208"
        Me.GroupBox10.Text = "Cydetra Uninstall Manager"
        Me.GroupBox10.UseCompatibleTextRendering = True
        Me.GroupBox10.Visible = False
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.Location = New System.Drawing.Point(18, 33)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox28.TabIndex = 0
        Me.CheckBox28.Tag = "119"
        Me.CheckBox28.Text = "CheckBox28"
        Me.CheckBox28.UseCompatibleTextRendering = True
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CheckBox27)
        Me.GroupBox9.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox9.TabIndex = 67
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Tag = "207"
        Me.GroupBox9.Text = "Cydetra StartUP Manager"
        Me.GroupBox9.UseCompatibleTextRendering = True
        Me.GroupBox9.Visible = False
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Location = New System.Drawing.Point(18, 33)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox27.TabIndex = 0
        Me.CheckBox27.Tag = "119"
        Me.CheckBox27.Text = "CheckBox27"
        Me.CheckBox27.UseCompatibleTextRendering = True
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(184, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 378)
        Me.GroupBox1.TabIndex = 72
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "427"
        Me.GroupBox1.Text = "UI"
        Me.GroupBox1.UseCompatibleTextRendering = True
        Me.GroupBox1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 163)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 17)
        Me.Label2.TabIndex = 23
        Me.Label2.Tag = "439"
        Me.Label2.Text = "Button style:"
        Me.Label2.UseCompatibleTextRendering = True
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Default", "Light Grey 1", "Light Grey 2", "Light Grey 3", "Electric Green", "Photon Blue", "Dark Grey 1", "White-Grey", "LightGrey-Grey"})
        Me.ComboBox2.Location = New System.Drawing.Point(30, 190)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(163, 21)
        Me.ComboBox2.TabIndex = 22
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Default", "Modern Blue", "Matte Blue", "Matte DarkBlue", "Matte Green", "Matte DarkGreen", "Flat Green 1", "Flat Green 2", "Waikawa Grey", "Matte Grey", "Matte DarkGrey"})
        Me.ComboBox1.Location = New System.Drawing.Point(30, 57)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(163, 21)
        Me.ComboBox1.TabIndex = 21
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(33, 91)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(144, 17)
        Me.CheckBox2.TabIndex = 20
        Me.CheckBox2.Tag = "437"
        Me.CheckBox2.Text = "Show one icon in header"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(33, 119)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(292, 17)
        Me.CheckBox1.TabIndex = 19
        Me.CheckBox1.Tag = "438"
        Me.CheckBox1.Text = "Change the header picture by double-clicking the mouse"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Tag = "428"
        Me.Label1.Text = "Header picture:"
        Me.Label1.UseCompatibleTextRendering = True
        '
        'Form14
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(774, 401)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form14"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form14"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.VTabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.PictureBox43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
