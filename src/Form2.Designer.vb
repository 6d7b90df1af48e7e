<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GoButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel42 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 149)
        Me.ProgressBar1.Maximum = 0
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(495, 14)
        Me.ProgressBar1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(415, 26)
        Me.Label1.TabIndex = 39
        Me.Label1.Tag = ""
        Me.Label1.Text = "For deleted selected <?> error in registry"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(12, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(490, 21)
        Me.Label2.TabIndex = 40
        Me.Label2.Tag = "149"
        Me.Label2.Text = "Press button ""Go"" for start delete errors"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(205, 84)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox1.TabIndex = 42
        Me.CheckBox1.Tag = "119"
        Me.CheckBox1.Text = "Create Backup"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'GoButton
        '
        Me.GoButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GoButton.BackgroundImage = My.Resources.Resources.bt1a
        Me.GoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GoButton.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.GoButton.FlatAppearance.BorderSize = 0
        Me.GoButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.WhiteSmoke
        Me.GoButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.GoButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GoButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GoButton.ForeColor = System.Drawing.Color.White
        Me.GoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GoButton.Location = New System.Drawing.Point(161, 193)
        Me.GoButton.Name = "GoButton"
        Me.GoButton.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.GoButton.Size = New System.Drawing.Size(174, 40)
        Me.GoButton.TabIndex = 41
        Me.GoButton.Tag = "150"
        Me.GoButton.Text = "Go"
        Me.GoButton.UseCompatibleTextRendering = True
        Me.GoButton.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(489, 29)
        Me.Label3.TabIndex = 71
        Me.Label3.Tag = "263"
        Me.Label3.Text = "Возможно, остались ссылки на удаленные ключи. Для полной зачистки, возможно, пот" & _
            "ребуется новый поиск по некоторым ключам реестра."
        '
        'LinkLabel42
        '
        Me.LinkLabel42.ActiveLinkColor = System.Drawing.Color.DeepSkyBlue
        Me.LinkLabel42.AutoSize = True
        Me.LinkLabel42.BackColor = System.Drawing.Color.White
        Me.LinkLabel42.DisabledLinkColor = System.Drawing.Color.DeepSkyBlue
        Me.LinkLabel42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LinkLabel42.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.LinkLabel42.Image = My.Resources.Resources.search4
        Me.LinkLabel42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel42.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel42.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel42.Location = New System.Drawing.Point(201, 57)
        Me.LinkLabel42.Name = "LinkLabel42"
        Me.LinkLabel42.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.LinkLabel42.Size = New System.Drawing.Size(131, 17)
        Me.LinkLabel42.TabIndex = 72
        Me.LinkLabel42.TabStop = True
        Me.LinkLabel42.Tag = "264"
        Me.LinkLabel42.Text = "Начать новый поиск"
        Me.LinkLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel42.UseCompatibleTextRendering = True
        Me.LinkLabel42.VisitedLinkColor = System.Drawing.Color.DeepSkyBlue
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PictureBox2.Location = New System.Drawing.Point(0, 177)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(516, 68)
        Me.PictureBox2.TabIndex = 73
        Me.PictureBox2.TabStop = False
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(516, 245)
        Me.Controls.Add(Me.LinkLabel42)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.GoButton)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = ""
        Me.Text = "Clear Registry Errors"
        Me.TopMost = True
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GoButton As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel42 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
