' Initializes the main form at load and runs the registry scans for several cleaner categories.
' Form1_Load saves ListView default styles, wraps controls for ToolStrip1, builds list columns,
' detects the OS generation, loads settings and picks the start tab; for three command-line
' switches it shows a result dialog and ends the process. ActiveXCOM, FileTyped, AppPathes and
' StartMenu each recreate their VReg searchers, size ProgressBar2 from registry key counts, then
' run non-recursive key-name searches, adding Wow6432Node variants only when isWin64 is true.
' Before each search they check the shared RegErrorScannStatus and return when it is 0, while
' CurrentScan and CurrentSubScan record which phase is running.
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing line is skipped and loading continues, so later steps still run when, for
        ' example, a DeleteFile target below does not exist.
        On Error Resume Next
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True) 'Double Buffering On
        SetStyle(ControlStyles.AllPaintingInWmPaint, True) 'Double Buffering On

        ' Each array slot is the list view's number minus one (ListView1 at 0, ListView9 at 8),
        ' and slots 1, 5 and 7 are not filled here. The styles are read before REparentLV and
        ' SetWinStyle run.
        ListLVDefStyle(0) = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv1
        ListLVDefStyle(2) = SendMessage(ListView3.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv3
        ListLVDefStyle(3) = SendMessage(ListView4.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv4
        ListLVDefStyle(4) = SendMessage(ListView5.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv5
        ListLVDefStyle(6) = SendMessage(ListView7.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv7
        ListLVDefStyle(8) = SendMessage(ListView9.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, 0, 0) 'lv9
        REparentLV()

        ToolStripManager.Renderer = New MyToolStripRenderer
        ' Each ToolStripControlHost wraps an ordinary control so it can sit on a ToolStrip, and a
        ' right margin of 15 spaces it from the next item. Within this method only CTRLname1 is
        ' inserted into ToolStrip1.
        CTRLname1 = New ToolStripControlHost(ScanButton)
        CTRLname1.Margin = New Padding(0, 1, 15, 2)
        CTRLname3 = New ToolStripControlHost(ComboBox10)
        CTRLname3.Margin = New Padding(0, 1, 15, 2)
        CTRLname4 = New ToolStripControlHost(PictureBox41)
        PictureBox41.Size = New Size(32, 32)
        CTRLname4.Margin = New Padding(0, 1, 1, 2)
        CTRLname5 = New ToolStripControlHost(TextBox3)
        CTRLname5.Margin = New Padding(0, 1, 15, 2)
        CTRLname5.AutoSize = False
        CTRLname5.Width = 148
        CTRLname6 = New ToolStripControlHost(PictureBox37)
        PictureBox37.Size = New Size(32, 32)
        CTRLname6.Margin = New Padding(0, 1, 1, 2)
        CTRLname6.AutoSize = False
        CTRLname8 = New ToolStripControlHost(Button39)
        CTRLname8.Margin = New Padding(0, 1, 15, 2)
        CTRLname9 = New ToolStripControlHost(Button40)
        CTRLname9.Margin = New Padding(0, 1, 15, 2)
        CTRLname10 = New ToolStripControlHost(Button31)
        CTRLname10.Size = New Size(32, 32)
        CTRLname10.Margin = New Padding(0, 1, 1, 2)
        CTRLname10.AutoSize = False
        CTRLname11 = New ToolStripControlHost(ComboBox4)
        CTRLname11.Margin = New Padding(0, 1, 15, 2)
        CTRLname14 = New ToolStripControlHost(Button25)
        CTRLname14.Margin = New Padding(0, 1, 15, 2)
        CTRLname15 = New ToolStripControlHost(TextBox2)
        CTRLname15.Margin = New Padding(0, 1, 15, 2)
        CTRLname15.AutoSize = False
        CTRLname15.Width = 148

        ' Puts the strip 17 pixels below the tab headers. For example, TabControl1.Top 10 and
        ' ItemSize.Height 22 give Top 49.
        ToolStrip1.Top = TabControl1.Top + TabControl1.ItemSize.Height + 17

        ' Hides every item already on the strip, so only hosts inserted afterwards are shown.
        For Each _items As ToolStripItem In ToolStrip1.Items
            _items.Visible = False
        Next
        ' Tabs after index 5 get no tool strip at all.
        If TabControl1.SelectedIndex > 5 Then ToolStrip1.Visible = False
        ' On the first tab, the scan button goes to position 0, its right margin drops to 1, and
        ' the strip width fits it. A 100-pixel button gives a width of 120.
        If TabControl1.SelectedIndex = 0 Then
            ToolStrip1.Items.Insert(0, CTRLname1)
            CTRLname1.Margin = New Padding(0, 1, 1, 2)
            CTRLname1.Visible = True
            ToolStrip1.Width = ScanButton.Width + 20
            ToolStrip1.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        End If

        SetWinStyle(7, True)
        SetWinStyle(9, True)

        OneClickUninstallBTN = 0

        ListView4.Columns.Clear()
        ' Columns are ColHeader objects, and the last argument picks a ColHeader.TypeItms kind for
        ' each column.
        ListView4.Columns.Add(New ColHeader("Name", 230, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView4.Columns.Add(New ColHeader("Path", 50, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView4.Columns.Add(New ColHeader("HKEY", 150, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView3.Columns.Clear()
        ListView3.Columns.Add(New ColHeader("Company", 250, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView3.Columns.Add(New ColHeader("Soft", 50, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView3.Columns.Add(New ColHeader("HKEY", 100, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView7.Columns.Clear()
        ListView7.Columns.Add(New ColHeader("ColumnHeader", 150, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView7.Columns.Add(New ColHeader("ColumnHeader", 95, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView7.Columns.Add(New ColHeader("ColumnHeader", 70, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView7.Columns.Add(New ColHeader("ColumnHeader", 70, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView9.Columns.Clear()
        ListView9.Columns.Add(New ColHeader("ColumnHeader", 150, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView9.Columns.Add(New ColHeader("ColumnHeader", 50, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView9.Columns.Add(New ColHeader("ColumnHeader", 70, HorizontalAlignment.Left, True, ColHeader.TypeItms.jINT))

        ListView1.Columns.Clear()
        ListView1.Columns.Add(New ColHeader("ColumnHeader", 150, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("ColumnHeader", 150, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("ColumnHeader", 200, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("ColumnHeader", 132, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView5.Columns.Clear()
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 355, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 180, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 105, HorizontalAlignment.Left, True, ColHeader.TypeItms.jDate))
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 105, HorizontalAlignment.Left, True, ColHeader.TypeItms.jINT))
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 105, HorizontalAlignment.Left, True, ColHeader.TypeItms.jINT))
        ListView5.Columns.Add(New ColHeader("ColumnHeader", 105, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ' ListView5 is built with six columns and the sixth (index 5) is then removed, leaving
        ' five. The removed header stays referenced in oCol1.
        oCol1 = ListView5.Columns.Item(5)
        ListView5.Columns.Remove(oCol1)

        AutoScanErrInitCheck = Nothing

        ' A fresh ListView with checkboxes and five blank columns replaces any earlier one. It is
        ' not added to any form here.
        AutoScanErrInitCheck = New ListView
        AutoScanErrInitCheck.CheckBoxes = True
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Columns.Add("")
        AutoScanErrInitCheck.Items.Clear()

        ' Val reads only the leading number of the version string, so "5.1.2600..." yields 5.1 and
        ' CInt gives 5, while "6.1.7601..." gives 6. XPsizeH is set only in the below-6 branch and
        ' otherwise keeps its earlier value.
        If CInt(Val(My.Computer.Info.OSVersion)) < 6 Then
            OStype = 5
            XPsize = 8
            XPsizeH = 5
        Else
            OStype = 6
            XPsize = 0
        End If

        ' ConfPatch is relative, while LangPath is made absolute with AppPath().
        ConfPatch = "Data\Config.set"
        LangPath = AppPath() & "Data\Language"

        ' Runs after both paths are assigned and before SettingAPP(1) is read for the tab choice
        ' below.
        GetSettings()

        ' Lays out the controls once at load, using the same handler as a real resize.
        Form1_Resize(sender, e)

        CydetraProgLoadComplete = 7

        ' Setting values 0 to 6 select the tab with the same index. Any other value leaves the tab
        ' unchanged. Value 3 also shows and focuses the form before switching.
        Select Case Val(SettingAPP(1))
            Case 0
                TabControl1.SelectedIndex = 0
            Case 1
                TabControl1.SelectedIndex = 1
            Case 2
                TabControl1.SelectedIndex = 2
            Case 3
                Visible = True
                Focus()
                TabControl1.SelectedIndex = 3
            Case 4
                TabControl1.SelectedIndex = 4
            Case 5
                TabControl1.SelectedIndex = 5
            Case 6
                TabControl1.SelectedIndex = 6
        End Select

        ' Configures the controls for whichever tab ended up selected, including the case where
        ' the setting matched no Case.
        SetCTRL(TabControl1.SelectedIndex)

        ' The switch is trimmed and lower-cased, so " -MESSAGE " also matches. End stops the
        ' process once Form11 closes, so Me.Close after it is never reached.
        If LCase(Trim(Command())) = "-message" Then
            OPTcopleate = 1
            Form11.ShowDialog(Me)
            Form11.Dispose()
            End
            Me.Close()
        End If

        ' Matching is exact, so "-result-crb" is tested first and can never fall into the
        ' "-result" branch. Both branches delete the startup shortcut and script, then show Form12
        ' with RBcopleate set to 2 or 1.
        If LCase(Trim(Command())) = "-result-crb" Then
            My.Computer.FileSystem.DeleteFile(GetSpecialFolderPath(Module2API.Folder.CSIDL_STARTUP) & "\Dorretro_RegBackup.lnk")
            My.Computer.FileSystem.DeleteFile(AppPath() & "Data\DorreTro Cleaner.vbs")

            RBcopleate = 2
            Form12.ShowDialog(Me)
            Form12.Dispose()
            End
            Me.Close()

        ElseIf LCase(Trim(Command())) = "-result" Then

            My.Computer.FileSystem.DeleteFile(GetSpecialFolderPath(Module2API.Folder.CSIDL_STARTUP) & "\Dorretro_RegBackup.lnk")
            My.Computer.FileSystem.DeleteFile(AppPath() & "Data\DorreTro Cleaner.vbs")

            RBcopleate = 1
            Form12.ShowDialog(Me)
            Form12.Dispose()
            End
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs for each match VMReg reports. Every match is checked with CheckActiveX and advances
    ''' ProgressBar2 by one. SleepRefresh counts 0 to 19 and wraps, and the key text is shown only
    ''' when it is 1, so once per 20 matches. Starting from 0, that is matches 2, 22 and 42.
    ''' </summary>
    Private Sub VMReg_SearchFound(ByVal sRootKey As String,
                                  ByVal sKey As String,
                                  ByVal sValueName As String,
                                  ByVal sValue As Object,
                                  ByVal lFound As VReg.FOUND_WHERE,
                                  ByVal vType As String) Handles VMReg.SearchFound
        On Error Resume Next
        If SleepRefresh = 1 Then
            ' Points the shared LabelsName at Label1 before AddText is called.
            LabelsName = Label1
            AddText(sKey)
        End If
        CheckActiveX(sRootKey, sKey)
        SleepRefresh = SleepRefresh + 1
        If SleepRefresh >= 20 Then SleepRefresh = 0

        ' Points the shared ProgBarName at ProgressBar2 before AddValue is called.
        ProgBarName = ProgressBar2
        AddValue(1)

    End Sub
    Public Sub ActiveXCOM()
        On Error Resume Next

        ' Resets the display counter used by the handler above, so the first label refresh comes
        ' on the second match.
        SleepRefresh = 0

        ' Every COM-related searcher is replaced with a new instance, dropping any state from an
        ' earlier run, although only VMReg is searched in this method.
        VMRegExt = Nothing
        VMRegExt = New VReg
        VMRegShellEX_COM = Nothing
        VMRegShellEX_COM = New VReg
        VMRegShellEX_COM2 = Nothing
        VMRegShellEX_COM2 = New VReg
        VMRegShell_COM = Nothing
        VMRegShell_COM = New VReg
        VMRegTypeLib_COM = Nothing
        VMRegTypeLib_COM = New VReg
        VMRegTypeLib_COM2 = Nothing
        VMRegTypeLib_COM2 = New VReg

        VMReg = Nothing
        VMReg = New VReg

        CurrentScan = 10
        ProgressBar2.Value = 0
        ' The maximum is the sum of the key counts under all six subkeys, including the
        ' Wow6432Node ones, to match the one-per-match increment in the handler.
        ProgressBar2.Maximum = Module1.GetRegCount(RegistryHive.ClassesRoot, "CLSID", GetCountType.Regkeys) +
                               Module1.GetRegCount(RegistryHive.ClassesRoot, "Interface", GetCountType.Regkeys) +
                               Module1.GetRegCount(RegistryHive.ClassesRoot, "TypeLib", GetCountType.Regkeys) +
                               Module1.GetRegCount(RegistryHive.ClassesRoot, "Wow6432Node\CLSID", GetCountType.Regkeys) +
                               Module1.GetRegCount(RegistryHive.ClassesRoot, "Wow6432Node\Interface", GetCountType.Regkeys) +
                               Module1.GetRegCount(RegistryHive.ClassesRoot, "Wow6432Node\TypeLib", GetCountType.Regkeys)

        CurrentSubScan = 1
        ' A status of 0 ends the scan. The same check appears before every following search, so a
        ' change between searches stops the remaining ones.
        If RegErrorScannStatus = 0 Then Exit Sub
        VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        ' Each search looks at key names only, with an empty SearchString and RecurseSearch off,
        ' and runs on CountCore threads. The same settings are reassigned before every DoSearch.
        VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        VMReg.SubKey = "CLSID"
        VMReg.SearchString = ""
        VMReg.RecurseSearch = False
        VMReg.SearchWithoutKeys = False
        VMReg.SearchWithoutValue = True
        VMReg.SearchThreadCount = CountCore

        VMReg.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then

            VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMReg.SubKey = "Wow6432Node\CLSID"
            VMReg.SearchString = ""
            VMReg.RecurseSearch = False
            VMReg.SearchWithoutKeys = False
            VMReg.SearchWithoutValue = True
            VMReg.SearchThreadCount = CountCore

            VMReg.DoSearch()

        End If

        If RegErrorScannStatus = 0 Then Exit Sub

        ' CurrentSubScan is 1 for CLSID, 2 for Interface and 3 for TypeLib. Each Wow6432Node
        ' search keeps the number of the native search before it.
        CurrentSubScan = 2
        VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        VMReg.SubKey = "Interface"
        VMReg.SearchString = ""
        VMReg.RecurseSearch = False
        VMReg.SearchWithoutKeys = False
        VMReg.SearchWithoutValue = True
        VMReg.SearchThreadCount = CountCore

        VMReg.DoSearch()

        ' After the native Interface search, if scanning is still active and m9 is nonzero, Form10
        ' opens modally with DeleteItemsErr set. This happens before the Wow6432Node Interface
        ' search.
        If RegErrorScannStatus = 1 Then

            If m9 <> 0 Then
                DeleteItemsErr = True
                Focus()
                Form10.ShowDialog(Me)
                Form10.Dispose()
            End If
        End If

        If RegErrorScannStatus = 0 Then Exit Sub

        If isWin64() = True Then
            VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMReg.SubKey = "Wow6432Node\Interface"
            VMReg.SearchString = ""
            VMReg.RecurseSearch = False
            VMReg.SearchWithoutKeys = False
            VMReg.SearchWithoutValue = True
            VMReg.SearchThreadCount = CountCore

            VMReg.DoSearch()
        End If
        If RegErrorScannStatus = 0 Then Exit Sub

        CurrentSubScan = 3
        VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
        VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        VMReg.SubKey = "TypeLib"
        VMReg.SearchString = ""
        VMReg.RecurseSearch = False
        VMReg.SearchWithoutKeys = False
        VMReg.SearchWithoutValue = True
        VMReg.SearchThreadCount = CountCore

        VMReg.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then

            VMReg.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMReg.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMReg.SubKey = "Wow6432Node\TypeLib"
            VMReg.SearchString = ""
            VMReg.RecurseSearch = False
            VMReg.SearchWithoutKeys = False
            VMReg.SearchWithoutValue = True
            VMReg.SearchThreadCount = CountCore

            VMReg.DoSearch()
        End If


    End Sub
    ''' <summary>
    ''' Does nothing unless XPsizeW is exactly 130. It uses VMReg1 and SleepRefresh1 instead of
    ''' VMReg and SleepRefresh.
    ''' </summary>
    Public Sub FileTyped()
        On Error Resume Next

        If XPsizeW = 130 Then
            SleepRefresh1 = 0

            VMRegShellNew_FTYPEd = Nothing
            VMRegShellNew_FTYPEd = New VReg
            VMRegOpenWithList_FTYPEd = Nothing
            VMRegOpenWithList_FTYPEd = New VReg
            VMRegShellEX_FTYPE = Nothing
            VMRegShellEX_FTYPE = New VReg
            VMRegShellEX_FTYPE2 = Nothing
            VMRegShellEX_FTYPE2 = New VReg
            VMRegShell_FTYPE = Nothing
            VMRegShell_FTYPE = New VReg

            VMReg1 = Nothing
            VMReg1 = New VReg

            ProgressBar2.Value = 0
            ' Counts the keys directly under HKEY_CLASSES_ROOT plus those under its Wow6432Node
            ' key.
            ProgressBar2.Maximum = Module1.GetRegCount(RegistryHive.ClassesRoot, "", GetCountType.Regkeys) +
                                   Module1.GetRegCount(RegistryHive.ClassesRoot, "Wow6432Node", GetCountType.Regkeys)

            ' The status check comes after the progress bar is sized but before CurrentScan is set
            ' to 20, so an early return leaves CurrentScan unchanged.
            If RegErrorScannStatus = 0 Then Exit Sub
            CurrentScan = 20
            CurrentSubScan1 = 1

            VMReg1.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
            VMReg1.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            ' An empty SubKey makes the search run over the root of HKEY_CLASSES_ROOT itself.
            VMReg1.SubKey = ""
            VMReg1.SearchString = ""
            VMReg1.RecurseSearch = False
            VMReg1.SearchWithoutKeys = False
            VMReg1.SearchWithoutValue = True
            VMReg1.SearchThreadCount = CountCore

            VMReg1.DoSearch()

            If RegErrorScannStatus = 0 Then Exit Sub

            If isWin64() = True Then
                VMReg1.RootKey = VReg.ROOT_KEYS.HKEY_CLASSES_ROOT
                VMReg1.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

                VMReg1.SubKey = "Wow6432Node"
                VMReg1.SearchString = ""
                VMReg1.RecurseSearch = False
                VMReg1.SearchWithoutKeys = False
                VMReg1.SearchWithoutValue = True
                VMReg1.SearchThreadCount = CountCore

                VMReg1.DoSearch()
            End If

        End If
    End Sub
    Public Sub AppPathes()
        On Error Resume Next

        SleepRefresh1 = 0

        VMRegAppPath = Nothing
        VMRegAppPath = New VReg

        ProgressBar2.Value = 0
        ' The maximum counts only the native App Paths key, minus one. For example, 40 subkeys
        ' give 39, and the Wow6432Node keys searched below are not included.
        ProgressBar2.Maximum = Module1.GetRegCount(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths", GetCountType.Regkeys) - 1

        ' AppPathes and StartMenu both set CurrentScan to 30.
        CurrentScan = 30
        CurrentSubScan1 = 1

        If RegErrorScannStatus = 0 Then Exit Sub

        VMRegAppPath.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        VMRegAppPath.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        VMRegAppPath.SubKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths"
        VMRegAppPath.SearchString = ""
        VMRegAppPath.RecurseSearch = False
        VMRegAppPath.SearchWithoutKeys = False
        VMRegAppPath.SearchWithoutValue = True
        VMRegAppPath.SearchThreadCount = CountCore

        VMRegAppPath.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then

            VMRegAppPath.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
            VMRegAppPath.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMRegAppPath.SubKey = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\App Paths"
            VMRegAppPath.SearchString = ""
            VMRegAppPath.RecurseSearch = False
            VMRegAppPath.SearchWithoutKeys = False
            VMRegAppPath.SearchWithoutValue = True
            VMRegAppPath.SearchThreadCount = CountCore

            VMRegAppPath.DoSearch()
        End If


    End Sub
    Public Sub StartMenu()
        On Error Resume Next
        ' typeCheck starts at 0 and is passed to GetRegValue. The value it holds afterwards
        ' decides which path is used below.
        Dim typeCheck As Integer
        Dim GetFolder As String
        typeCheck = 0
        SleepRefresh1 = 0

        VMRegStartMenu = Nothing
        VMRegStartMenu = New VReg

        ProgressBar2.Value = 0
        ' The maximum covers all four Start Menu2 and Start Menu keys, native and Wow6432Node,
        ' searched below.
        ProgressBar2.Maximum = Module1.GetRegCount(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs", GetCountType.Regkeys) + Module1.GetRegCount(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu\Programs", GetCountType.Regkeys) _
                               + Module1.GetRegCount(RegistryHive.CurrentUser, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs", GetCountType.Regkeys) + Module1.GetRegCount(RegistryHive.CurrentUser, "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu\Programs", GetCountType.Regkeys)

        GetFolder = Module1.GetRegValue(RegistryHive.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Common Programs", typeCheck)

        ' When typeCheck is still 0, the read folder path is kept. Otherwise commonProgramsPath is
        ' set to 11.
        If typeCheck = 0 Then
            commonProgramsPath = GetFolder
        Else
            commonProgramsPath = CInt(11)
        End If

        ' The Common Programs path is resolved before this status check, so it is set even when
        ' the scan returns here.
        If RegErrorScannStatus = 0 Then Exit Sub

        CurrentScan = 30
        CurrentSubScan1 = 1

        VMRegStartMenu.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartMenu.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        ' Start Menu2 is searched before Start Menu, and each native search is followed by its
        ' Wow6432Node variant on 64-bit Windows.
        VMRegStartMenu.SubKey = "Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs"
        VMRegStartMenu.SearchString = ""
        VMRegStartMenu.RecurseSearch = False
        VMRegStartMenu.SearchWithoutKeys = False
        VMRegStartMenu.SearchWithoutValue = True
        VMRegStartMenu.SearchThreadCount = CountCore

        VMRegStartMenu.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then

            VMRegStartMenu.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegStartMenu.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMRegStartMenu.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs"
            VMRegStartMenu.SearchString = ""
            VMRegStartMenu.RecurseSearch = False
            VMRegStartMenu.SearchWithoutKeys = False
            VMRegStartMenu.SearchWithoutValue = True
            VMRegStartMenu.SearchThreadCount = CountCore

            VMRegStartMenu.DoSearch()
        End If

        If RegErrorScannStatus = 0 Then Exit Sub

        VMRegStartMenu.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
        VMRegStartMenu.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

        VMRegStartMenu.SubKey = "Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu\Programs"
        VMRegStartMenu.SearchString = ""
        VMRegStartMenu.RecurseSearch = False
        VMRegStartMenu.SearchWithoutKeys = False
        VMRegStartMenu.SearchWithoutValue = True
        VMRegStartMenu.SearchThreadCount = CountCore

        VMRegStartMenu.DoSearch()

        If RegErrorScannStatus = 0 Then Exit Sub
        If isWin64() = True Then

            VMRegStartMenu.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            VMRegStartMenu.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME

            VMRegStartMenu.SubKey = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu\Programs"
            VMRegStartMenu.SearchString = ""
            VMRegStartMenu.RecurseSearch = False
            VMRegStartMenu.SearchWithoutKeys = False
            VMRegStartMenu.SearchWithoutValue = True
            VMRegStartMenu.SearchThreadCount = CountCore

            VMRegStartMenu.DoSearch()
        End If

    End Sub

End Class
