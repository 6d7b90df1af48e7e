' Rebuilds the shared toolbar ToolStrip1 for whichever page is current and, depending on
' SettingAPP flags, also adjusts StatusStrip1 and a few labels; it also paints borders on one tab
' page. SetCTRL takes a page number, hides every toolbar item, then inserts and shows only the
' items that page uses, in a fixed left-to-right order, and sizes that page's list columns and
' centres its progress bar. Every page draws on the same item objects, so each case hides
' everything first and then re-shows what it needs, and the Form8 check at the end runs after
' every case and overrides it. SettingAPP(47), (48) and (49) are compared with the string "1", and
' when SettingAPP(48) is "1" the page's ToolStripLabel is moved into StatusStrip1. The other
' handlers draw ListView borders on TabPage12, open Form15 and hand Button4's focus to TabPage10.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Function SetCTRL(ByVal curPage As Integer) As Integer
        ' Layout is suspended so that the many inserts and visibility changes below trigger a
        ' single layout pass at ResumeLayout near the end. Every path through the Select reaches
        ' that call, because none of the cases returns early.
        ToolStrip1.SuspendLayout()
        Select Case curPage
            ' Only page 1 reads NowIsDelFile. A nonzero value swaps ToolStripButton1 to the _stop
            ' image. Every other page, and page 1 when the flag is 0, gets del1.
            Case 1
                If NowIsDelFile = 0 Then
                    ToolStripButton1.Image = My.Resources.del1
                Else
                    ToolStripButton1.Image = My.Resources._stop
                End If
            Case Else
                ToolStripButton1.Image = My.Resources.del1
        End Select

        ' When SettingAPP(49) is "1", ToolStrip1.Top is left where it is. Otherwise it sits just
        ' below the tab headers. For example, with TabControl1.Top = 10 and ItemSize.Height = 24,
        ' it goes to 51 when SettingAPP(47) is "1" and to 48 when it is not.
        If SettingAPP(49) = "1" Then
            '不加
        Else

            If SettingAPP(47) = "1" Then
                ToolStrip1.Top = TabControl1.Top + TabControl1.ItemSize.Height + 17
            Else
                ToolStrip1.Top = TabControl1.Top + TabControl1.ItemSize.Height + 14
            End If

        End If

        Select Case curPage
            Case 0
                ' Page 0 has two layouts. When ListView1 is visible, it gets the full toolbar.
                ' When it is hidden, the toolbar shrinks to just CTRLname1.
                If ListView1.Visible = True Then
                    ' The toolbar takes Form8's width while Form8 is shown, and the form's own
                    ' width otherwise. With the right anchor added next, it then stretches as the
                    ' form resizes.
                    If Form8.Visible = True Then
                        ToolStrip1.Width = Form8.Width
                    Else
                        ToolStrip1.Width = Me.Width
                    End If
                    ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                    ' Hiding every item first clears whatever the previous page showed. The
                    ' inserts below then give the order; an item already on the strip ends up at
                    ' the stated index.
                    For Each t As ToolStripItem In ToolStrip1.Items
                        t.Visible = False
                    Next
                    ' The right margin of 15 here, against 1 in the narrow layout below, keeps a
                    ' gap between CTRLname1 and the separator that follows it.
                    CTRLname1.Margin = New Padding(0, 1, 15, 2)
                    ToolStrip1.Items.Insert(0, CTRLname1)
                    ToolStrip1.Items.Insert(1, ToolStripSeparator1)
                    ToolStrip1.Items.Insert(2, ToolStripButton5)
                    ToolStrip1.Items.Insert(3, ToolStripButton6)
                    ToolStrip1.Items.Insert(4, ToolStripSeparator2)
                    ToolStrip1.Items.Insert(5, ToolStripButton1)
                    ToolStrip1.Items.Insert(6, ToolStripSeparator3)
                    ToolStrip1.Items.Insert(7, CTRLname4)
                    ToolStrip1.Items.Insert(8, CTRLname3)
                    ToolStrip1.Items.Insert(9, ToolStripSeparator4)
                    ToolStrip1.Items.Insert(10, CTRLname6)
                    ToolStrip1.Items.Insert(11, ToolStripLabel1)
                    CTRLname1.Visible = True
                    CTRLname3.Visible = True
                    CTRLname4.Visible = True
                    CTRLname6.Visible = True
                    ToolStripButton1.Visible = True
                    ToolStripButton5.Visible = True
                    ToolStripButton6.Visible = True
                    ToolStripSeparator1.Visible = True
                    ToolStripSeparator2.Visible = True
                    ToolStripSeparator3.Visible = True
                    ToolStripSeparator4.Visible = True
                    ToolStripLabel1.Visible = True
                    ToolStrip1.Visible = True
                    ' When SettingAPP(49) is "1", Label36, Label3, Label1 and ProgressBar2 are
                    ' visible only in page 0's narrow layout. Every other page and layout hides
                    ' them here.
                    If SettingAPP(49) = "1" Then
                        Me.Label36.Visible = False
                        Me.Label3.Visible = False
                        Me.Label1.Visible = False
                        Me.ProgressBar2.Visible = False
                    End If
                    ' A ToolStripItem can belong to only one strip at a time, so inserting
                    ' ToolStripLabel1 into StatusStrip1 takes it off ToolStrip1. The status
                    ' strip's other items are hidden first, so the label shows alone, and its
                    ' BackColor is matched to blend in. CTRLname6 and ToolStripSeparator4, which
                    ' sat beside the label on the toolbar, are hidden because the label is no
                    ' longer there.
                    If SettingAPP(48) = "1" Then
                        For Each t As ToolStripItem In StatusStrip1.Items
                            t.Visible = False
                        Next
                        StatusStrip1.Items.Insert(0, ToolStripLabel1)
                        ToolStripLabel1.BackColor = StatusStrip1.BackColor
                        CTRLname6.Visible = False
                        ToolStripSeparator4.Visible = False
                    End If
                Else
                    ' Narrow layout: every item is hidden and only CTRLname1 is put back. The
                    ' strip is sized to ScanButton.Width + 20 and anchored left only, so it does
                    ' not stretch with the form.
                    For Each t As ToolStripItem In ToolStrip1.Items
                        t.Visible = False
                    Next
                    CTRLname3.Visible = False
                    CTRLname4.Visible = False
                    CTRLname1.Margin = New Padding(0, 1, 1, 2)
                    ToolStrip1.Width = ScanButton.Width + 20
                    ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left)
                    ToolStrip1.Items.Insert(0, CTRLname1)
                    CTRLname1.Visible = True
                    ToolStrip1.Visible = True
                    If SettingAPP(49) = "1" Then
                        Me.Label36.Visible = True
                        Me.Label3.Visible = True
                        ' Label1 is shown only when RegErrorScannStatus is 1. Otherwise it keeps
                        ' whatever visibility it already had.
                        If RegErrorScannStatus = 1 Then
                            Me.Label1.Visible = True
                        End If
                        Me.ProgressBar2.Visible = True
                    End If
                    ' Here StatusStrip1 is emptied and ToolStripLabel1 is hidden without being
                    ' moved. It stays in whichever strip last received it, and a later call to
                    ' page 0's wide layout re-inserts it into ToolStrip1.
                    If SettingAPP(48) = "1" Then
                        For Each t As ToolStripItem In StatusStrip1.Items
                            t.Visible = False
                        Next
                        ToolStripLabel1.Visible = False
                    End If
                End If
                ' Page 0's layout code below runs for both of its layouts.
                ToolStripButton1.Enabled = True
                ' ProgressBar2 starts 3 px right of Label3 and stretches to near the form's right
                ' edge. For example, with Me.Width = 900, TabLeftJ = 150, ProgressBar2.Left = 300
                ' and XPsize = 0, the width is 900 - 150 - 300 - 33 = 417.
                ProgressBar2.Left = Label3.Left + Label3.Width + 3
                ProgressBar2.Width = Me.Width - TabLeftJ - ProgressBar2.Left - 33 + XPsize
                ' Label1 is placed 1 px (plus XPsize) right of Label36 and given the remaining
                ' width up to 30 px short of the same right limit used for ProgressBar2.
                Label1.Left = Label36.Left + Label36.Width + 1 + XPsize
                Label1.Width = Me.Width - TabLeftJ - Label1.Left - 30
                ' Panel2 is centred using integer division. It is raised 95 px from the centre
                ' when SettingAPP(49) is "1" and 32 px otherwise. For example, with Height = 600
                ' and Panel2.Height = 200, Top is 300 - 100 - 95 = 105, or 168. Left uses the same
                ' formula in both branches.
                If SettingAPP(49) = "1" Then
                    Me.Panel2.Top = Me.Height \ 2 - Me.Panel2.Height \ 2 - 95
                    Me.Panel2.Left = Me.Width \ 2 - Me.Panel2.Width \ 2 + 35 + XPsize
                Else
                    Me.Panel2.Top = Me.Height \ 2 - Me.Panel2.Height \ 2 - 32
                    Me.Panel2.Left = Me.Width \ 2 - Me.Panel2.Width \ 2 + 35 + XPsize
                End If
                ' Column 2 takes the list width minus a fixed 460. For example, an 800 px
                ' ListView1 gives 340. A list 460 px wide or narrower gives a zero or negative
                ' width.
                Me.ListView1.Columns(2).Width = Me.ListView1.Width - 460
            Case 1
                ' Pages 1 to 5 follow one pattern: full width, anchored on both sides, all items
                ' hidden and then re-inserted, with one leading control and one trailing
                ' ToolStripLabel per page (ToolStripLabel2 for page 1, 3 for page 2, and so on).
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ToolStrip1.Items.Insert(0, CTRLname8)
                ToolStrip1.Items.Insert(1, ToolStripSeparator1)
                ToolStrip1.Items.Insert(2, ToolStripButton5)
                ToolStrip1.Items.Insert(3, ToolStripButton6)
                ToolStrip1.Items.Insert(4, ToolStripSeparator2)
                ToolStrip1.Items.Insert(5, ToolStripButton1)
                ToolStrip1.Items.Insert(6, ToolStripSeparator3)
                ToolStrip1.Items.Insert(7, CTRLname6)
                ToolStrip1.Items.Insert(8, ToolStripLabel2)
                CTRLname8.Visible = True
                CTRLname6.Visible = True
                ToolStripButton1.Visible = True
                ToolStripButton5.Visible = True
                ToolStripButton6.Visible = True
                ToolStripSeparator1.Visible = True
                ToolStripSeparator2.Visible = True
                ToolStripSeparator3.Visible = True
                ToolStripLabel2.Visible = True
                ToolStrip1.Visible = True
                ToolStripButton1.Enabled = True
                ' ProgressBar6's top edge sits at ListView9's vertical midpoint, and the bar is
                ' centred horizontally. For example, with Left = 10, Width = 600 and a 200 px bar,
                ' Left becomes 10 + 300 - 100 = 210. Label26 sits 22 px above the bar.
                ProgressBar6.Top = (ListView9.Top + ListView9.Height \ 2)
                ProgressBar6.Left = (ListView9.Left + ListView9.Width \ 2 - ProgressBar6.Width \ 2)
                Label26.Top = (ProgressBar6.Top - 22)
                Label26.Left = (ProgressBar6.Left)
                ' Column 1 absorbs the width that columns 0 and 2 leave, less 30.
                Me.ListView9.Columns(1).Width = Me.ListView9.Width - Me.ListView9.Columns(0).Width - Me.ListView9.Columns(2).Width - 30
                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If
                ' This is the same status-strip move as page 0, using ToolStripLabel2.
                ' ToolStripSeparator3 is the one hidden here because it precedes CTRLname6 in this
                ' page's order.
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                    StatusStrip1.Items.Insert(0, ToolStripLabel2)
                    ToolStripLabel2.BackColor = StatusStrip1.BackColor
                    CTRLname6.Visible = False
                    ToolStripSeparator3.Visible = False
                End If
            Case 2
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ToolStrip1.Items.Insert(0, CTRLname9)
                ToolStrip1.Items.Insert(1, ToolStripSeparator1)
                ToolStrip1.Items.Insert(2, ToolStripButton5)
                ToolStrip1.Items.Insert(3, ToolStripButton6)
                ToolStrip1.Items.Insert(4, ToolStripSeparator2)
                ToolStrip1.Items.Insert(5, ToolStripButton1)
                ToolStrip1.Items.Insert(6, ToolStripSeparator3)
                ToolStrip1.Items.Insert(7, CTRLname6)
                ToolStrip1.Items.Insert(8, ToolStripLabel3)
                CTRLname9.Visible = True
                CTRLname6.Visible = True
                ToolStripButton1.Visible = True
                ToolStripButton5.Visible = True
                ToolStripButton6.Visible = True
                ToolStripSeparator1.Visible = True
                ToolStripSeparator2.Visible = True
                ToolStripSeparator3.Visible = True
                ToolStripLabel3.Visible = True
                ToolStrip1.Visible = True
                ToolStripButton1.Enabled = True
                ProgressBar5.Top = (ListView7.Top + ListView7.Height \ 2)
                ProgressBar5.Left = (ListView7.Left + ListView7.Width \ 2 - ProgressBar5.Width \ 2)
                Label27.Top = (ProgressBar5.Top - 22)
                Label27.Left = (ProgressBar5.Left)
                ' Columns 2 and 3 split the width left after columns 0 and 1, each less 15. Both
                ' lines read only columns 0 and 1, so setting column 2 first does not change
                ' column 3. For example, with width 700, column 0 at 100 and column 1 at 150: (700
                ' - 250) \ 2 - 15 = 210 each.
                Me.ListView7.Columns(2).Width = (ListView7.Width - ListView7.Columns(0).Width - ListView7.Columns(1).Width) \ 2 - 15
                Me.ListView7.Columns(3).Width = (ListView7.Width - ListView7.Columns(0).Width - ListView7.Columns(1).Width) \ 2 - 15
                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                    StatusStrip1.Items.Insert(0, ToolStripLabel3)
                    ToolStripLabel3.BackColor = StatusStrip1.BackColor
                    CTRLname6.Visible = False
                    ToolStripSeparator3.Visible = False
                End If
            Case 3
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ' Inserts here start at index 1, not 0, so ToolStripButton5 goes after whatever
                ' item currently holds position 0 on the strip. That item stays hidden from the
                ' loop above.
                ToolStrip1.Items.Insert(1, ToolStripButton5)
                ToolStrip1.Items.Insert(2, ToolStripButton6)
                ToolStrip1.Items.Insert(3, ToolStripSeparator1)
                ToolStrip1.Items.Insert(4, ToolStripButton1)
                ToolStrip1.Items.Insert(5, ToolStripSeparator2)
                ToolStrip1.Items.Insert(6, ToolStripButton3)
                ToolStrip1.Items.Insert(7, ToolStripSeparator3)
                ToolStrip1.Items.Insert(8, CTRLname4)
                ToolStrip1.Items.Insert(9, CTRLname11)
                ToolStrip1.Items.Insert(10, ToolStripSeparator4)
                ToolStrip1.Items.Insert(11, CTRLname10)
                ToolStrip1.Items.Insert(12, CTRLname5)
                ToolStrip1.Items.Insert(13, ToolStripSeparator5)
                ToolStrip1.Items.Insert(14, CTRLname6)
                ToolStrip1.Items.Insert(15, ToolStripLabel4)
                CTRLname6.Visible = True
                ToolStripButton1.Visible = True
                ToolStripButton5.Visible = True
                ToolStripButton6.Visible = True
                ToolStripButton3.Visible = True
                CTRLname4.Visible = True
                CTRLname5.Visible = True
                CTRLname10.Visible = True
                CTRLname11.Visible = True
                ToolStripSeparator1.Visible = True
                ToolStripSeparator2.Visible = True
                ToolStripSeparator3.Visible = True
                ToolStripSeparator4.Visible = True
                ToolStripSeparator5.Visible = True
                ToolStripLabel4.Visible = True
                ToolStrip1.Visible = True
                ToolStripButton1.Enabled = True
                ProgressBar7.Top = (ListView3.Top + ListView3.Height \ 2)
                ProgressBar7.Left = (ListView3.Left + ListView3.Width \ 2 - ProgressBar7.Width \ 2)
                ' Column 1 fills the rest of ListView3 after columns 0 and 2, less 30. The bar's
                ' top edge is again the list's vertical midpoint.
                ListView3.Columns(1).Width = Me.ListView3.Width - Me.ListView3.Columns(0).Width - Me.ListView3.Columns(2).Width - 30
                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If
                ' ToolStripSeparator5 is the separator beside CTRLname6 on this page, so it is the
                ' one hidden when the label moves to the status strip.
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                    StatusStrip1.Items.Insert(0, ToolStripLabel4)
                    ToolStripLabel4.BackColor = StatusStrip1.BackColor
                    CTRLname6.Visible = False
                    ToolStripSeparator5.Visible = False
                End If
            Case 4
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ToolStrip1.Items.Insert(0, ToolStripButton4)
                ToolStrip1.Items.Insert(1, ToolStripSeparator1)
                ToolStrip1.Items.Insert(2, ToolStripButton5)
                ToolStrip1.Items.Insert(3, ToolStripButton6)
                ToolStrip1.Items.Insert(4, ToolStripSeparator2)
                ToolStrip1.Items.Insert(5, ToolStripButton1)
                ToolStrip1.Items.Insert(6, ToolStripSeparator3)
                ToolStrip1.Items.Insert(7, ToolStripButton3)
                ToolStrip1.Items.Insert(8, ToolStripSeparator4)
                ToolStrip1.Items.Insert(9, CTRLname6)
                ToolStrip1.Items.Insert(10, ToolStripLabel5)
                CTRLname6.Visible = True
                ToolStripButton1.Visible = True
                ToolStripButton5.Visible = True
                ToolStripButton6.Visible = True
                ToolStripButton3.Visible = True
                ToolStripButton4.Visible = True
                ToolStripSeparator1.Visible = True
                ToolStripSeparator2.Visible = True
                ToolStripSeparator3.Visible = True
                ToolStripSeparator4.Visible = True
                ToolStripLabel5.Visible = True
                ToolStrip1.Visible = True
                ToolStripButton1.Enabled = True
                ' Page 4 has no progress bar to place. Only ListView4's column 1 is sized, filling
                ' the space left by columns 0 and 2, less 30.
                Me.ListView4.Columns(1).Width = Me.ListView4.Width - Me.ListView4.Columns(0).Width - Me.ListView4.Columns(2).Width - 30
                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                    StatusStrip1.Items.Insert(0, ToolStripLabel5)
                    ToolStripLabel5.BackColor = StatusStrip1.BackColor
                    CTRLname6.Visible = False
                    ToolStripSeparator4.Visible = False
                End If
            Case 5
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ToolStrip1.Items.Insert(0, CTRLname14)
                ToolStrip1.Items.Insert(1, ToolStripSeparator1)
                ' Page 5 leaves out ToolStripButton5 and ToolStripButton6 and adds
                ' ToolStripDropDownButton1 instead. Those two buttons stay hidden from the loop
                ' above.
                ToolStrip1.Items.Insert(2, ToolStripButton1)
                ToolStrip1.Items.Insert(3, ToolStripSeparator2)
                ToolStrip1.Items.Insert(4, ToolStripDropDownButton1)
                ToolStrip1.Items.Insert(5, ToolStripSeparator3)
                ToolStrip1.Items.Insert(6, ToolStripButton3)
                ToolStrip1.Items.Insert(7, ToolStripSeparator4)
                ToolStrip1.Items.Insert(8, CTRLname10)
                ToolStrip1.Items.Insert(9, CTRLname15)
                ToolStrip1.Items.Insert(10, ToolStripSeparator5)
                ToolStrip1.Items.Insert(11, CTRLname6)
                ToolStrip1.Items.Insert(12, ToolStripLabel6)
                CTRLname14.Visible = True
                CTRLname15.Visible = True
                CTRLname10.Visible = True
                CTRLname6.Visible = True
                ToolStripDropDownButton1.Visible = True
                ToolStripButton1.Visible = True
                ToolStripButton3.Visible = True
                ToolStripSeparator1.Visible = True
                ToolStripSeparator2.Visible = True
                ToolStripSeparator3.Visible = True
                ToolStripSeparator4.Visible = True
                ToolStripSeparator5.Visible = True
                ToolStripLabel6.Visible = True
                ToolStrip1.Visible = True
                ' TileSize is set only while ListView5 is wider than 28 px. The tile is 28 px
                ' narrower than the list and 33 px high.
                If Me.ListView5.Width > 28 Then
                    Me.ListView5.TileSize = New System.Drawing.Size(Me.ListView5.Width - 28, 33)
                End If
                ProgressBar3.Top = (ListView5.Top + ListView5.Height \ 2)
                ProgressBar3.Left = (ListView5.Left + ListView5.Width \ 2 - ProgressBar3.Width \ 2)
                ' Column 0 takes whatever width columns 1 to 4 leave, less 30. For example, with a
                ' 900 px list and 100 px for each other column, column 0 gets 900 - 400 - 30 =
                ' 470.
                Me.ListView5.Columns(0).Width = Me.ListView5.Width - Me.ListView5.Columns(1).Width - Me.ListView5.Columns(2).Width - Me.ListView5.Columns(3).Width - Me.ListView5.Columns(4).Width - 30
                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                    StatusStrip1.Items.Insert(0, ToolStripLabel6)
                    ToolStripLabel6.BackColor = StatusStrip1.BackColor
                    CTRLname6.Visible = False
                    ToolStripSeparator5.Visible = False
                End If
            Case Else
                ' Any page number outside 0 to 5 hides the toolbar buttons and two picture boxes.
                ' The toolbar is kept, showing only CTRLname6 and ToolStripLabel7, only when
                ' SettingAPP(49) is "1".
                ToolStrip1.Width = Me.Width
                ToolStrip1.Anchor = (AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                For Each t As ToolStripItem In ToolStrip1.Items
                    t.Visible = False
                Next
                ToolStripButton1.Visible = False
                ToolStripButton5.Visible = False
                ToolStripButton6.Visible = False
                Me.PictureBox37.Visible = False
                Me.PictureBox41.Visible = False
                If SettingAPP(49) = "1" Then
                    ToolStrip1.Items.Insert(0, CTRLname6)
                    ToolStrip1.Items.Insert(1, ToolStripLabel7)
                    CTRLname6.Visible = True
                    ToolStripLabel7.Visible = True
                    ToolStrip1.Visible = True
                Else
                    ToolStrip1.Visible = False
                End If

                If SettingAPP(49) = "1" Then
                    Me.Label36.Visible = False
                    Me.Label3.Visible = False
                    Me.Label1.Visible = False
                    Me.ProgressBar2.Visible = False
                End If

                ' On these pages StatusStrip1 is emptied, but no label is moved into it.
                If SettingAPP(48) = "1" Then
                    For Each t As ToolStripItem In StatusStrip1.Items
                        t.Visible = False
                    Next
                End If

        End Select
        ' This runs after every case. While Form8 is shown, the page's leading control and the
        ' first separator stay hidden even though the case above made them visible.
        If Form8.Visible = True Then
            CTRLname1.Visible = False
            CTRLname8.Visible = False
            CTRLname9.Visible = False
            ToolStripSeparator1.Visible = False
        End If
        ToolStrip1.ResumeLayout()
        ' The result is always 0, so callers cannot tell which layout was applied.
        Return 0
    End Function

    Private Sub TabPage12_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage12.Paint
        ' Borders are drawn only when OStype is above 5. Each ListView on TabPage12 that has
        ' BorderStyle.None gets a 2 px rectangle in LV_Border_Color over its own bounds. A 2 px
        ' pen is centred on the outline, so half the stroke falls inside the list's area, where
        ' the list can paint over it. The pen is disposed after the loop. The Graphics belongs to
        ' the paint event and is left alone.
        If OStype > 5 Then
            Dim g As Graphics = e.Graphics
            Dim p As New Pen(LV_Border_Color, 2)
            For Each c As Control In TabPage12.Controls
                If TypeOf c Is ListView Then
                    If DirectCast(c, ListView).BorderStyle = BorderStyle.None Then
                        g.DrawRectangle(p, New Rectangle(c.Location, c.Size))
                    End If
                End If
            Next
            p.Dispose()
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        ' With On Error Resume Next, any exception raised by Form15.Show is dropped, and the click
        ' simply does nothing visible.
        On Error Resume Next
        Form15.Show()

    End Sub

    Private Sub Button4_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.GotFocus
        ' When Button4 receives focus, focus is passed straight on to TabPage10, so the button
        ' never keeps it.
        Me.TabPage10.Focus()
    End Sub

    Private Sub LinkLabel5_Click(sender As Object, e As EventArgs) Handles LinkLabel5.Click

    End Sub

End Class
