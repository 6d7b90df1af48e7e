' Sets up the main window, runs the automatic update check through two timers, draws borders
' around borderless list views on four tab pages, and drives the history scan button and its list.
' Timer7 ticks once: it clears ShowUPDwindow and either starts the update check or turns Timer8
' off. Timer8 then polls EndCheckUPD, and once it is 1 stops both timers and shows Form13 modally
' if an update is needed or available. The Button40 handler and the ListView7 column sort both set
' ListNotChangeIfLoad to 0 while they change the list and back to 1 afterwards.
Imports System.Drawing.Drawing2D
Imports System.Threading




Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim originalExStyle As Integer = -1
    Dim enableFormLevelDoubleBuffering As Boolean = True
    Dim NeedRecreateJ As Integer = 0
    Dim vcountUPD As Integer = 0
    Dim GetFirstIconUnin As Integer = 0
    Dim SetDefUnistIcon As Integer = 0
    ''' <summary>
    ''' Declared with upper bound 10, so it holds eleven entries, indices 0 to 10.
    ''' </summary>
    Dim SaveComboBoxIndrx(10) As Integer
    ''' <summary>
    ''' Of these, only stopwithoneclick2 is used here: Button40_Click reads it after the history
    ''' scan returns and then resets it to False.
    ''' </summary>
    Dim stopwithoneclick As Boolean = False
    Dim stopwithoneclick1 As Boolean = False
    Dim stopwithoneclick2 As Boolean = False
    Dim NowAutoScanRun As Boolean = False
    Dim NowAutoScanRun1 As Boolean = False
    Dim NowAutoScanRun2 As Boolean = False

    Dim NowIsFindFile As Integer = 0
    Dim NowIsDelFile As Integer = 0
    ''' <summary>
    ''' Set to 1 only while StartHistoryScans runs inside Button40_Click.
    ''' </summary>
    Dim NowIsFindHistory As Integer = 0
    ''' <summary>
    ''' Any nonzero value makes Button40_Click skip the history scan.
    ''' </summary>
    Dim NowIsDelHistory As Integer = 0
    Dim NowIsGetUnistal As Integer = 0
    Dim ItelectModeIsWork As Integer = 1
    Dim ItelectModeStop As Integer = 0
    Dim RefreshIsWork As Integer = 0
    Dim SelForFind(0) As String
    Dim SelForFindText(0) As String
    Dim FastGetItemSoftKey As Integer = 0
    Dim IsSoftSelAll As Integer = 0
    Dim IsManualSSelAll As Integer = 0
    Dim JButtState1 As Integer = 7
    Dim ManualSoftListLoadCoplete As Integer = 0
    Dim AutoScanErrListLoadCoplete As Integer = 0
    Dim ManualSearchListLoadCoplete As Integer = 0
    Dim LoadSoftKeyFirst As Integer = 0
    Dim RestoreFirst As Integer = 0
    Dim ProgressBSleep As Integer = 0
    Dim RegErrorScannStatus As Integer = 0
    Dim HistoryScannStatus As Integer = 0
    Dim DiskCleanScannStatus As Integer = 0
    Dim ManualFindScannStatus As Integer = 0
    Public CurrentTabView As Integer = 1000
    Dim currentstatepanel As Integer = 0

    Public Sub New()

        TabControl1 = New VTabControl

        ' From here on, errors are skipped, so failing to delete the leftover file does not stop
        ' InitializeComponent from running.
        On Error Resume Next

        ' A file ending in ".old" left next to the executable is deleted at startup.
        If InitFileEX(AppPath() & "DorreTro Cleaner.exe.old") Then

            My.Computer.FileSystem.DeleteFile(AppPath() & "DorreTro Cleaner.exe.old")

        End If

        InitializeComponent()

    End Sub

    '-------------------------------------------------
    'проверка на UPDATE
    '-------------------------------------------------
    Private Sub Timer7_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        On Error Resume Next

        ' The timer disables itself on its first tick, so the body runs only once.
        Timer7.Enabled = False

        ShowUPDwindow = 0

        If CheckAutoUPDLastVer = 1 Then

            StartCheckUpdate()

        Else

            ' With the automatic check off, Timer8 is stopped and never shows the update dialog.
            Timer8.Enabled = False

        End If


    End Sub

    Private Sub Timer8_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        On Error Resume Next

        If CheckAutoUPDLastVer = 1 Then

            ' Until the check sets EndCheckUPD to 1, Timer8 keeps ticking and does nothing else.
            If EndCheckUPD = 1 Then

                Timer7.Enabled = False
                Timer8.Enabled = False

                ' ShowUPDwindow was set to 0 by Timer7; any other value means the timer stops
                ' without showing the dialog.
                If ShowUPDwindow = 0 Then

                    FormUPDloadType = 0

                    If NeedUPD = 1 Or AvaliableUPD = 1 Then


                        Timer8.Enabled = False
                        ' ShowDialog runs its own message loop, which is why the timer is stopped
                        ' before it. The form is closed and disposed after the dialog returns.
                        Form13.ShowDialog(Me)
                        Form13.Close()
                        Form13.Dispose()

                    End If

                Else

                    Timer8.Enabled = False

                End If

            End If

        Else

            Timer8.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' On a system with OStype above 5, a 2-pixel frame is drawn on the tab page around each list
    ''' view whose own border is None. The pen is centred on the control's edge, so the list view
    ''' covers the inner pixel and the outer one shows as the border.
    ''' </summary>
    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint

        If OStype > 5 Then

            Dim g As Graphics = e.Graphics

            Dim borderPen As New Pen(LV_Border_Color, 2)

            For Each c As Control In Me.TabPage2.Controls
                If TypeOf c Is ListView AndAlso DirectCast(c, ListView).BorderStyle = BorderStyle.None Then
                    g.DrawRectangle(borderPen, New Rectangle(c.Location, c.Size))
                End If
            Next

            borderPen.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Same border drawing as TabPage2_Paint, for TabPage8.
    ''' </summary>
    Private Sub TabPage8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage8.Paint

        If OStype > 5 Then

            Dim g As Graphics = e.Graphics

            Dim borderPen As New Pen(LV_Border_Color, 2)

            For Each c As Control In Me.TabPage8.Controls
                If TypeOf c Is ListView AndAlso DirectCast(c, ListView).BorderStyle = BorderStyle.None Then
                    g.DrawRectangle(borderPen, New Rectangle(c.Location, c.Size))
                End If
            Next

            borderPen.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Same border drawing as TabPage2_Paint, for TabPage7.
    ''' </summary>
    Private Sub TabPage7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage7.Paint

        If OStype > 5 Then

            Dim g As Graphics = e.Graphics

            Dim borderPen As New Pen(LV_Border_Color, 2)

            For Each c As Control In Me.TabPage7.Controls
                If TypeOf c Is ListView AndAlso DirectCast(c, ListView).BorderStyle = BorderStyle.None Then
                    g.DrawRectangle(borderPen, New Rectangle(c.Location, c.Size))
                End If
            Next

            borderPen.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Same border drawing as TabPage2_Paint, for TabPage3.
    ''' </summary>
    Private Sub TabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint

        If OStype > 5 Then

            Dim g As Graphics = e.Graphics
            Dim borderPen As New Pen(LV_Border_Color, 2)

            For Each c As Control In Me.TabPage3.Controls
                If TypeOf c Is ListView AndAlso DirectCast(c, ListView).BorderStyle = BorderStyle.None Then
                    g.DrawRectangle(borderPen, New Rectangle(c.Location, c.Size))
                End If
            Next

            borderPen.Dispose()

        End If


    End Sub

    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click


        On Error Resume Next

        ' Focusing the button raises GotFocus, which hands focus on to TabPage3.
        Button40.Focus()

        ' Unless jb7(1) holds "171", only a message is shown and no scan runs.
        If jb7(1) <> "171" Then

            MessageBox.Show(LanguageBD(262) & "!", "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            If NowIsDelHistory = 0 Then

                ListNotChangeIfLoad = 0

                ' SetWinStyle(6, True) is called again only if the scan leaves items in ListView7.
                SetWinStyle(6, False)

                ProgressBar5.Step = 10

                NowIsFindHistory = 1

                ' The scan runs synchronously within this click, so NowIsFindHistory is 1 exactly
                ' for its duration.
                StartHistoryScans()

                NowIsFindHistory = 0

                If ListView7.Items.Count > 0 Then

                    SetWinStyle(6, True)

                End If

                ' If the flag is True when the scan returns, the search object is stopped and
                ' released, and the button text, progress bar, counter label and list are reset to
                ' their empty state.
                If stopwithoneclick2 = True Then

                    HistoryScannStatus = 0
                    VMRegHistoryFind.StopSearch()
                    VMRegHistoryFind = Nothing
                    Button40.Text = LanguageBD(147)
                    ProgressBar5.Visible = False
                    ProgressBar5.Value = 0
                    ToolStripLabel3.Text = LanguageBD(164) & " 0"
                    ListView7.Items.Clear()

                End If

                stopwithoneclick2 = False

                ListNotChangeIfLoad = 1

            End If

            ' Focus goes to ToolStrip1 on both branches.
            ToolStrip1.Focus()

        End If

    End Sub

    Private Sub Button40_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button40.GotFocus

        TabPage3.Focus()

    End Sub

    Private Sub Button40_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button40.MouseDown

        ' A press shows the normal image, and MouseMove only switches to BtnMove while no mouse
        ' button is down, so the pressed look lasts until release.
        Button40.BackgroundImage = BtnNormal

    End Sub

    Private Sub Button40_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button40.MouseHover

        Button40.BackgroundImage = BtnMove

    End Sub

    Private Sub Button40_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button40.MouseLeave

        Button40.BackgroundImage = BtnNormal

    End Sub

    Private Sub Button40_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button40.MouseMove

        If Control.MouseButtons = MouseButtons.None Then

            Button40.BackgroundImage = BtnMove

        End If

    End Sub

    Private Sub ListView7_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView7.ColumnClick

        ' The list is sorted by the clicked column.
        ListNotChangeIfLoad = 0
        LVSorts(ListView7, ListView7.Columns(e.Column), e.Column)
        ListNotChangeIfLoad = 1

    End Sub

End Class
