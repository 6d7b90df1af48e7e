' Runs or stops a sequence of registry scans from one entry point, StartRegScans, which acts as a
' toggle on RegErrorScannStatus. When a scan is running (status 1), a call stops every VMReg*
' scanner object and puts the controls back in the idle state. Otherwise it clears the results
' list, resets the progress indicators and loads the ignore list. It then runs up to twelve
' category routines in a fixed order, each gated by its own SettingAPP flag and by the status
' still being 1. Timer3 is switched on around each category call, and CurrentSearchCategory tells
' other code which category is active; LinkLabel4 separately opens Form16 as a modal dialog.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Start and stop share this one method, so the same button can call it both ways; which branch
    ''' runs depends only on RegErrorScannStatus at entry.
    ''' </summary>
    Public Sub StartRegScans()

        ' Any runtime error in this method, including an exception that escapes one of the
        ' category routines, is skipped and execution resumes at the next statement, so one
        ' failing category does not stop the rest of the sequence.
        On Error Resume Next

        Me.Focus()
        ' Status 1 means a scan is in progress, so this call is treated as a stop request rather
        ' than a new start.
        If RegErrorScannStatus = 1 Then

            Timer3.Enabled = False
            ' Every category block below checks this flag before it starts, so clearing it here
            ' makes any later check see the scan as stopped.
            RegErrorScannStatus = 0

            ' Each scanner field follows the same pattern: the single-line If runs both statements
            ' after Then only when the object exists, so fields never created are skipped and the
            ' others are stopped and released.
            If VMRegCount Is Nothing = False Then VMRegCount.StopSearch() : VMRegCount = Nothing
            If VMRegExt Is Nothing = False Then VMRegExt.StopSearch() : VMRegExt = Nothing
            If VMRegShellEX_COM Is Nothing = False Then VMRegShellEX_COM.StopSearch() : VMRegShellEX_COM = Nothing
            If VMRegShellEX_COM2 Is Nothing = False Then VMRegShellEX_COM2.StopSearch() : VMRegShellEX_COM2 = Nothing
            If VMRegShell_COM Is Nothing = False Then VMRegShell_COM.StopSearch() : VMRegShell_COM = Nothing
            If VMRegShellEX_FTYPE Is Nothing = False Then VMRegShellEX_FTYPE.StopSearch() : VMRegShellEX_FTYPE = Nothing
            If VMRegShellEX_FTYPE2 Is Nothing = False Then VMRegShellEX_FTYPE2.StopSearch() : VMRegShellEX_FTYPE2 = Nothing
            If VMRegOpenWithList_FTYPEd Is Nothing = False Then VMRegOpenWithList_FTYPEd.StopSearch() : VMRegOpenWithList_FTYPEd = Nothing
            If VMRegShellNew_FTYPEd Is Nothing = False Then VMRegShellNew_FTYPEd.StopSearch() : VMRegShellNew_FTYPEd = Nothing
            If VMRegShell_FTYPE Is Nothing = False Then VMRegShell_FTYPE.StopSearch() : VMRegShell_FTYPE = Nothing
            If VMRegTypeLib_COM2 Is Nothing = False Then VMRegTypeLib_COM2.StopSearch() : VMRegTypeLib_COM2 = Nothing
            If VMRegAppPath Is Nothing = False Then VMRegAppPath.StopSearch() : VMRegAppPath = Nothing
            If VMRegStartUP Is Nothing = False Then VMRegStartUP.StopSearch() : VMRegStartUP = Nothing
            If VMRegSharedDll Is Nothing = False Then VMRegSharedDll.StopSearch() : VMRegSharedDll = Nothing
            If VMRegUninstall Is Nothing = False Then VMRegUninstall.StopSearch() : VMRegUninstall = Nothing
            If VMRegUninstall2 Is Nothing = False Then VMRegUninstall2.StopSearch() : VMRegUninstall2 = Nothing
            If VMRegMSI Is Nothing = False Then VMRegMSI.StopSearch() : VMRegMSI = Nothing
            If VMRegHistory Is Nothing = False Then VMRegHistory.StopSearch() : VMRegHistory = Nothing
            If VMRegHistoryWithList Is Nothing = False Then VMRegHistoryWithList.StopSearch() : VMRegHistoryWithList = Nothing
            If VMRegHistoryWithProgID Is Nothing = False Then VMRegHistoryWithProgID.StopSearch() : VMRegHistoryWithProgID = Nothing
            If VMRegHistoryUserChoice Is Nothing = False Then VMRegHistoryUserChoice.StopSearch() : VMRegHistoryUserChoice = Nothing
            If VMRegHistoryRunMRU Is Nothing = False Then VMRegHistoryRunMRU.StopSearch() : VMRegHistoryRunMRU = Nothing
            If VMRegStartMenu Is Nothing = False Then VMRegStartMenu.StopSearch() : VMRegStartMenu = Nothing
            If VMRegFont Is Nothing = False Then VMRegFont.StopSearch() : VMRegFont = Nothing
            If VMRegHelp Is Nothing = False Then VMRegHelp.StopSearch() : VMRegHelp = Nothing
            If VMRegMedia Is Nothing = False Then VMRegMedia.StopSearch() : VMRegMedia = Nothing
            If VMRegMedia1 Is Nothing = False Then VMRegMedia1.StopSearch() : VMRegMedia1 = Nothing
            If VMRegMedia2 Is Nothing = False Then VMRegMedia2.StopSearch() : VMRegMedia2 = Nothing
            If VMRegDeepScan Is Nothing = False Then VMRegDeepScan.StopSearch() : VMRegDeepScan = Nothing
            If VMRegDeepScan1 Is Nothing = False Then VMRegDeepScan1.StopSearch() : VMRegDeepScan1 = Nothing
            If VMReg Is Nothing = False Then VMReg.StopSearch() : VMReg = Nothing
            If VMReg1 Is Nothing = False Then VMReg1.StopSearch() : VMReg1 = Nothing

            ' These are the same idle values the normal end of a run sets (button caption 147,
            ' JButtState1 1, NowAutoScanRun False), except that Label36 gets text 187 here instead
            ' of 186.
            Label1.Text = ""
            Label1.Visible = False
            Label36.Text = LanguageBD(187)
            ScanButton.Text = LanguageBD(147)
            JButtState1 = 1
            NowAutoScanRun = False
            Exit Sub
        End If

        ' Start path: the flags and button caption are switched to their running values before any
        ' work begins.
        NowAutoScanRun = True
        JButtState1 = 77
        Label1.Visible = True
        ScanButton.Text = LanguageBD(185)

        ' The status must be 1 before the category blocks, because each block runs only while it
        ' is still 1.
        RegErrorScannStatus = 1
        ListView1.Visible = False

        SetCTRL(0)

        ProgressBar2.Value = 0
        ListView1.Items.Clear()
        ' LabelsNameCountErr is pointed at Label16 before AddTextErrCount is called, and the list
        ' was just cleared, so the count passed is "0".
        LabelsNameCountErr = Label16
        AddTextErrCount(ListView1.Items.Count.ToString)
        Panel1.Visible = True
        Panel1.Refresh()

        ' A new checkbox ListView with five untitled columns replaces any previous one, so nothing
        ' from an earlier run remains in it.
        AutoScanErrInitCheck = Nothing
        AutoScanErrInitCheck = New ListView
        AutoScanErrInitCheck.CheckBoxes = True
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Items.Clear()

        ComboBox10.SelectedIndex = 0

        ' The status strip shows both counters reset to zero at the start of every run.
        ToolStripLabel1.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"

        ' All twelve category indicators go back to checkbox1a. Each block later shows arrow1
        ' while its category runs and checkbox1 when it finishes, so a category turned off in the
        ' settings keeps checkbox1a.
        PictureBox19.Image = My.Resources.checkbox1a
        PictureBox20.Image = My.Resources.checkbox1a
        PictureBox21.Image = My.Resources.checkbox1a
        PictureBox22.Image = My.Resources.checkbox1a
        PictureBox23.Image = My.Resources.checkbox1a
        PictureBox24.Image = My.Resources.checkbox1a
        PictureBox25.Image = My.Resources.checkbox1a
        PictureBox26.Image = My.Resources.checkbox1a
        PictureBox27.Image = My.Resources.checkbox1a
        PictureBox28.Image = My.Resources.checkbox1a
        PictureBox29.Image = My.Resources.checkbox1a
        PictureBox30.Image = My.Resources.checkbox1a

        ' The ignore list is read from Data\RegIgnore.joyo under AppPath() into memory before any
        ' category scans.
        GetIgnore(AppPath() & "Data\RegIgnore.joyo", IgnoredLoad.InMemory, 0)

        ' Every block follows the same pattern: SettingAPP index = CurrentSearchCategory + 4 (here
        ' 4 and 0, the last block 15 and 11), and PictureBox19 to PictureBox30 and Label4 to
        ' Label15 follow the same order.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(4) = "1" Then
                ' Timer3 is on only while a category routine runs and is turned off right after it
                ' returns.
                Timer3.Enabled = True
                CurrentSearchCategory = 0
                PictureBox19.Image = My.Resources.arrow1

                Label36.Text = Label4.Text & ":"
                ' Label1 starts 2 pixels inside the right edge of Label36 and stretches to near
                ' the form's edge. For example, with Label36 at Left 10 and Width 100, Label1.Left
                ' is 108. With Me.Width 800 and TabControl1.Left 12, Label1.Width is 800 - 12 -
                ' 108 - 30 = 650.
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                ' Form6 is updated only when it is visible; templbl keeps a copy of the text it
                ' was given.
                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label4.Text
                    templbl = Form6.Label2.Text
                End If

                ActiveXCOM()
                Timer3.Enabled = False
                PictureBox19.Visible = True
                PictureBox19.Image = My.Resources.checkbox1
            End If
        End If
        ' Re-checking the status before each category means a stop that clears it skips every
        ' category not yet started.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(5) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 1

                PictureBox20.Image = My.Resources.arrow1
                Label36.Text = Label5.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label5.Text
                    templbl = Form6.Label2.Text
                End If

                FileTyped()
                Timer3.Enabled = False
                PictureBox20.Visible = True
                PictureBox20.Image = My.Resources.checkbox1
            End If
        End If
        ' Category 2, flag SettingAPP(6), indicator PictureBox21.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(6) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 2

                PictureBox21.Image = My.Resources.arrow1
                Label36.Text = Label6.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label6.Text
                    templbl = Form6.Label2.Text
                End If

                AppPathes()
                Timer3.Enabled = False
                PictureBox21.Visible = True
                PictureBox21.Image = My.Resources.checkbox1
            End If
        End If
        If RegErrorScannStatus = 1 Then
            If SettingAPP(7) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 3

                PictureBox22.Image = My.Resources.arrow1
                Label36.Text = Label7.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label7.Text
                    templbl = Form6.Label2.Text
                End If

                StartUP()
                Timer3.Enabled = False
                PictureBox22.Visible = True
                PictureBox22.Image = My.Resources.checkbox1
            End If
        End If
        ' Category 4, flag SettingAPP(8), indicator PictureBox23.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(8) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 4

                PictureBox23.Image = My.Resources.arrow1
                Label36.Text = Label8.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label8.Text
                    templbl = Form6.Label2.Text
                End If

                SharedDLL()
                Timer3.Enabled = False
                PictureBox23.Visible = True
                PictureBox23.Image = My.Resources.checkbox1
            End If
        End If
        If RegErrorScannStatus = 1 Then
            If SettingAPP(9) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 5

                PictureBox24.Image = My.Resources.arrow1
                Label36.Text = Label9.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label9.Text
                    templbl = Form6.Label2.Text
                End If

                Uninstall()
                Timer3.Enabled = False
                PictureBox24.Visible = True
                PictureBox24.Image = My.Resources.checkbox1
            End If
        End If
        ' Category 6, flag SettingAPP(10), indicator PictureBox25.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(10) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 6

                PictureBox25.Image = My.Resources.arrow1
                Label36.Text = Label10.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label10.Text
                    templbl = Form6.Label2.Text
                End If

                History()
                Timer3.Enabled = False
                PictureBox25.Visible = True
                PictureBox25.Image = My.Resources.checkbox1
            End If
        End If
        If RegErrorScannStatus = 1 Then
            If SettingAPP(11) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 7

                PictureBox26.Image = My.Resources.arrow1
                Label36.Text = Label11.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label11.Text
                    templbl = Form6.Label2.Text
                End If

                StartMenu()
                Timer3.Enabled = False
                PictureBox26.Visible = True
                PictureBox26.Image = My.Resources.checkbox1
            End If
        End If
        ' Category 8, flag SettingAPP(12), indicator PictureBox27.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(12) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 8

                PictureBox27.Image = My.Resources.arrow1
                Label36.Text = Label12.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label12.Text
                    templbl = Form6.Label2.Text
                End If

                FontsV()
                Timer3.Enabled = False
                PictureBox27.Visible = True
                PictureBox27.Image = My.Resources.checkbox1
            End If
        End If
        If RegErrorScannStatus = 1 Then
            If SettingAPP(13) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 9

                PictureBox28.Image = My.Resources.arrow1
                Label36.Text = Label13.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label13.Text
                    templbl = Form6.Label2.Text
                End If

                Helps()
                Timer3.Enabled = False
                PictureBox28.Visible = True
                PictureBox28.Image = My.Resources.checkbox1
            End If
        End If
        ' Category 10 is the last block that runs regardless of jb7.
        If RegErrorScannStatus = 1 Then
            If SettingAPP(14) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 10

                PictureBox29.Image = My.Resources.arrow1
                Label36.Text = Label14.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label14.Text
                    templbl = Form6.Label2.Text
                End If

                MediaV()
                Timer3.Enabled = False
                PictureBox29.Visible = True
                PictureBox29.Image = My.Resources.checkbox1
            End If
        End If
        ' When jb7(2) is not "195", the method returns here. DeepScan is then skipped and none of
        ' the closing steps below run, so RegErrorScannStatus stays 1, NowAutoScanRun stays True
        ' and the results are not checked.
        If jb7(2) <> "195" Then Exit Sub
        If RegErrorScannStatus = 1 Then
            ' Category 11, flag SettingAPP(15), indicator PictureBox30; it is reached only after
            ' the jb7 check above.
            If SettingAPP(15) = "1" Then
                Timer3.Enabled = True
                CurrentSearchCategory = 11


                PictureBox30.Image = My.Resources.arrow1
                Label36.Text = Label15.Text & ":"
                Label1.Left = Label36.Left + Label36.Width - 2
                Label1.Width = Me.Width - TabControl1.Left - Label1.Left - 30

                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Label15.Text
                    templbl = Form6.Label2.Text
                End If

                DeepScan()
                Timer3.Enabled = False
                PictureBox30.Visible = True
                PictureBox30.Image = My.Resources.checkbox1
            End If
        End If

        ' Label36 shows the completion text 186 only if the run was not stopped during the
        ' sequence.
        If RegErrorScannStatus = 1 Then
            Label1.Visible = False
            Label36.Text = LanguageBD(186)

        End If
        ' Clearing the status here means the next call starts a new scan instead of acting as a
        ' stop.
        RegErrorScannStatus = 0

        Dim i As Integer
        ' Every result found is checked by default; with an empty list the loop runs from 0 to -1
        ' and does nothing.
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = True
        Next

        ScanButton.Text = LanguageBD(147)
        JButtState1 = 1
        NowAutoScanRun = False
    End Sub

    Private Sub LinkLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel4.Click
        ' The dialog is shown modally with this form as owner and disposed after it closes. The
        ' next click goes through the default instance Form16, which Visual Basic creates again
        ' once the old one is disposed.
        Form16.ShowDialog(Me)
        Form16.Dispose()
    End Sub
End Class
