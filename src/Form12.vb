' Creates and restores registry backups in two forms: raw hive files saved with SaveKey from the
' hives listed under the hivelist key, and .reg exports of chosen roots made with
' ExportRegistryNT, each optionally packed to .jBackup. Every backup is a Backup\Reg_Backup_N
' folder whose Backup.inf records Type, Time, User, Count and numbered sections naming each saved
' item. The long work runs on background threads (vThreads1, vThreads2, vThreads3), which update
' controls through Invoke-based helpers that act on whatever control the shared target fields hold
' at that moment. Two timers animate status text from templbl1, templbl2 and curTagName until
' TimersState turns 1. A hive restore swaps hives with ReplaceKey, places a startup shortcut and
' shuts down; when the form later loads with RBcopleate 1 or 2 it shows only the result screen,
' and with 2 it also packs the replaced .Old hives into Backup\RollBack.
Imports System.Threading
Public Class Form12

    ''' <summary>
    ''' NowIsRestore is 7 while a restore runs or the result screen is up, and SetTabViews then
    ''' forces tab 1. NowIsWorkCreate is 7 while a save worker runs: Button10_Click returns at once
    ''' and SetTabViews forces tab 0.
    ''' </summary>
    Dim NowIsRestore As Integer = 0
    Dim NowIsWorkCreate As Integer = 0
    Dim IsCurTab As Integer = 0
    ''' <summary>
    ''' Save flags are 1 or 0. Button10_Click case 2 sets them from the check boxes, and anallizing2
    ''' reads them to choose which .reg exports to make. When SaveHKLM is 1 the three HKLM subkey
    ''' flags are forced to 0, because the whole root already covers them.
    ''' </summary>
    Dim SaveHKLM As Integer = 0
    Dim SaveSoftware As Integer = 0
    Dim SaveClasses As Integer = 0
    Dim SaveSystem As Integer = 0
    Dim SaveAllUser As Integer = 0
    Dim SaveCurUser As Integer = 0
    ''' <summary>
    ''' Follows CheckBox7 (1 when ticked). With 1, every saved file is packed to .jBackup and the
    ''' unpacked file is deleted, so the folder keeps only the packed copy.
    ''' </summary>
    Dim NeedCompress As Integer = 0

    ''' <summary>
    ''' Set to 7 around code that changes CheckBox1, so that CheckBox1's CheckedChanged handler
    ''' returns at once instead of ticking or clearing every other box in turn.
    ''' </summary>
    Public stateSelCheck1 As Integer = 0
    ''' <summary>
    ''' CurSelBacupPath is the folder of the backup ticked in ListView1, set by LinkLabel1; while it
    ''' is empty, both restore cases in Button10_Click return. FullBackUpPath is where the next save
    ''' writes: it starts as the Backup root and is replaced by the new Reg_Backup_N folder when a
    ''' save begins.
    ''' </summary>
    Dim CurSelBacupPath As String
    Dim FullBackUpPath As String
    ''' <summary>
    ''' Set to 0 when a save starts and to 1 once the worker has finished and rebuilt the backup
    ''' list.
    ''' </summary>
    Dim AnalizCoplete As Integer = 0

    ''' <summary>
    ''' Total size of the hive files listed by the last GetRegHives call. Button10_Click needs at
    ''' least twice this much free space for a hive save and three times for a .reg save.
    ''' </summary>
    Private AllCurSize As Integer = 0
    Private AllAfterSize As Integer = 0

    ''' <summary>
    ''' T, T1 and T2 hold the worker threads for hive save, .reg save and .reg restore. Each worker
    ''' sets its own field back to Nothing as its last step, and Button10_Click starts a new thread
    ''' only while the field is Nothing, so a repeated click during a run starts no second worker.
    ''' </summary>
    Dim T As Thread = Nothing               'thread status
    Dim sc As SynchronizationContext        'thread synchronizing address
    Dim T1 As Thread = Nothing              'thread status
    Dim sc1 As SynchronizationContext       'thread synchronizing address
    Dim T2 As Thread = Nothing              'thread status
    Dim sc2 As SynchronizationContext       'thread synchronizing address

    ' Additional 2 details
    Dim CurDot As Integer
    ''' <summary>
    ''' CurDot1 and CurDot count 0 to 3 for the dots Timer1 and Timer2 add. curTagName is the Name
    ''' key of the ListView2 row that Timer2 animates; empty means no row. TimersState 0 keeps both
    ''' timers running, and 1 makes each disable itself on its next tick. templbl1 and templbl2 are
    ''' the base texts the timers add dots to.
    ''' </summary>
    Dim CurDot1 As Integer
    Dim curTagName As String
    Dim TimersState As Integer
    Dim templbl1 As String
    Dim templbl2 As String

    ''' <summary>
    ''' Targets for the thread-safe helpers below: each helper acts on whatever control is stored
    ''' here, so a caller assigns the field right before the call. The workers and the UI thread
    ''' both write these fields, which is why assignment and call always sit together.
    ''' </summary>
    Dim LabelsName As Label
    Dim ListViewName As ListView
    Dim ListViewName1 As ListView
    Dim ProgBarName As ProgressBar
    Dim ElementsName As Object
    Dim FormName As Form
    Dim JProgBarName As JProgressBar
    Dim TabName As TabControl
    ''' <summary>
    ''' Parallel arrays with one slot per ListView2 row: hive name and root segment (MACHINE or
    ''' USER). Unticked rows hold empty strings, which anallizing passes over through its Case Else.
    ''' </summary>
    Dim MassHives() As String
    Dim MassRoots() As String
    ''' <summary>
    ''' Chooses what Button10 does: 0 save hives, 1 restore hives, 2 save .reg, 3 restore .reg. -1
    ''' matches no case, so a click then does nothing.
    ''' </summary>
    Dim CurOperationForBTN As Integer = 0
    Dim AllcountHiveInlist As Integer = 0

    ''' <summary>
    ''' Hides the form, copies the look of Form1's ScanButton, applies language texts, builds both
    ''' lists, loads existing backups, then shows either the normal two-tab screen or, when
    ''' RBcopleate is 1 or 2, the result screen of a restore. On Error Resume Next lets loading go
    ''' on past any step that fails.
    ''' </summary>
    Private Sub Form12_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        On Error Resume Next
        ' Stays hidden while loading; in rollback mode the form is made visible further down only
        ' when RollBacupNoView is false, so it can close without ever showing.
        Me.Visible = False
        Button10.BackgroundImage = Form1.ScanButton.BackgroundImage
        Button10.ForeColor = Form1.ScanButton.ForeColor
        Button10.Padding = Form1.ScanButton.Padding
        Button10.FlatAppearance.BorderSize = Form1.ScanButton.FlatAppearance.BorderSize
        Button10.FlatAppearance.BorderColor = Form1.ScanButton.FlatAppearance.BorderColor
        Button41.BackgroundImage = Form1.ScanButton.BackgroundImage
        Button41.ForeColor = Form1.ScanButton.ForeColor
        Button41.Padding = Form1.ScanButton.Padding
        Button41.FlatAppearance.BorderSize = Form1.ScanButton.FlatAppearance.BorderSize
        Button41.FlatAppearance.BorderColor = Form1.ScanButton.FlatAppearance.BorderColor
        ' Label4.Tag is set here so that the language loop below gives Label4 text 327 or 331 to
        ' match the mode.
        Select Case RBcopleate
            Case 1
                Label3.Text = LanguageBD(331)
                Label4.Tag = 327
            Case 2
                Label3.Text = LanguageBD(331) & vbCrLf & vbCrLf & LanguageBD(339)
                Label4.Tag = 331
        End Select

        ' Any control whose Tag holds a number gets the language text at that index, and a blank
        ' language entry keeps the designer text. A Tag that is not numeric gives Val 0, so entry
        ' 0 is checked for it.
        For Each ctl As Control In EnumerateAllControlsOnAForm(Me)             ' Setting Language
            If ctl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctl.Tag))) <> "" Then
                    ctl.Text = LanguageBD(Val(ctl.Tag))
                End If
            End If
        Next

        ' Places LinkLabel3 160 pixels to the right of the end of LinkLabel1.
        LinkLabel3.Left = LinkLabel1.Left + LinkLabel1.Width + 160

        ListView1.Columns.Clear()                                           'Settings ListVew (#1) 
        ' The TypeItms value on each ColHeader tells LVSorts how to compare that column; the Data
        ' column, where backup times go, is marked jDate, and that is the column GetAllBackups
        ' sorts by.
        ListView1.Columns.Add(New ColHeader("Key", 400, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("Name", 85, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView1.Columns.Add(New ColHeader("Data", 145, HorizontalAlignment.Left, True, ColHeader.TypeItms.jDate))
        ListView1.Columns.Add(New ColHeader("Type", 145, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView2.Columns.Clear()                                           'Settings ListVew (#2)
        ListView2.Columns.Add(New ColHeader("Key", 665, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))
        ListView2.Columns.Add(New ColHeader("Name", 110, HorizontalAlignment.Left, True, ColHeader.TypeItms.jSTR))

        ListView1.Columns(0).Text = "    " & LanguageBD(304)          'Language!
        ListView1.Columns(1).Text = LanguageBD(305)
        ListView1.Columns(2).Text = LanguageBD(306)
        ListView1.Columns(3).Text = LanguageBD(307)

        ListView2.Columns(0).Text = "    " & LanguageBD(313)
        ListView2.Columns(1).Text = LanguageBD(312)

        ' Both lists and the tabs share Form1's image list; every row added in this form uses
        ' image 2.
        ListView1.SmallImageList = Form1.ImageList2
        ListView2.SmallImageList = Form1.ImageList2
        TabControl1.ImageList = Form1.ImageList2

        TabControl1.TabPages(0).ImageIndex = 16
        TabControl1.TabPages(1).ImageIndex = 17
        TabControl1.TabPages(0).Text = LanguageBD(309)
        TabControl1.TabPages(1).Text = LanguageBD(308)
        
        REparentLV()
        ' InitFileEX is used throughout as an existence test for files and folders; the Backup
        ' root is created before anything reads or writes under it.
        If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        FullBackUpPath = AppPath() & "Backup"

        ' Panels 3 and 4 are placed exactly over Panel2, so which one is visible alone decides
        ' what the lower area shows.
        Panel3.Location = Panel2.Location
        Panel4.Location = Panel2.Location

        GetAllBackups(AppPath() & "Backup")

        Button10.Visible = False
        CurOperationForBTN = -1

        ' For a major OS version of 6 or more, the list gets the explorer theme plus full-row
        ' select and double buffering. The current extended style is read first and the new bits
        ' are ORed in, so bits already set stay on.
        If Not Convert.ToInt32(Val(GetOSv())) < 6 Then
            SetWindowTheme(ListView1.Handle, "explorer", Nothing)
            Dim tStyle As Integer = SendMessage(ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, CType(Nothing, IntPtr), CType(Nothing, IntPtr))
            tStyle = tStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
            SendMessage(ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, CType(Nothing, IntPtr), New IntPtr(tStyle))
        End If

        Panel2.Visible = True               ' REditible
        Panel2.Visible = False
        If Not Convert.ToInt32(Val(GetOSv())) < 6 Then
            SetWindowTheme(ListView2.Handle, "explorer", Nothing)
            Dim tStyle As Integer = SendMessage(ListView2.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, CType(Nothing, IntPtr), CType(Nothing, IntPtr))
            tStyle = tStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
            SendMessage(ListView2.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, CType(Nothing, IntPtr), New IntPtr(tStyle))
        End If
        ' Centres each check box under Button41, 8 pixels to the left. For example, Left 100,
        ' Width 200 and box width 120 give 100 + 100 - 60 - 8 = 132.
        CheckBox7.Left = Button41.Left + (Button41.Width \ 2) - (CheckBox7.Width \ 2) - 8       ' <-- MainEngine
        CheckBox8.Left = Button41.Left + (Button41.Width \ 2) - (CheckBox8.Width \ 2) - 8

        ' RBcopleate 1 or 2 shows only the result screen. Value 2 also saves the .Old hives as a
        ' RollBack backup.
        If RBcopleate = 1 Or RBcopleate = 2 Then            'ONLY RESTORE
            ' Result mode: tab 1 is shown and NowIsRestore = 7 makes SetTabViews keep it there.
            ' Panel2 is moved onto TabPage1 with only Label3 visible, and the close box is off
            ' while the rollback is built.
            TabControl1.SelectedIndex = 1
            NowIsRestore = 7

            Panel2.Parent = TabPage1
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            ListView1.Visible = False
            ListView2.Visible = False
            Button10.Visible = False
            CheckBox8.Visible = False
            Label3.Visible = True
            LinkLabel1.Visible = False
            LinkLabel3.Visible = False
            ControlBox = False

            ' Fills ListView2 with the live hive names and their MACHINE or USER tags; the
            ' rollback loops use these names to find the matching .Old files.
            GetRegHives()

            If RBcopleate = 2 Then                      ' RollBack
                Dim CountF As Integer = 0
                For ix = 0 To ListView2.Items.Count - 1
                    ' Rollback runs only if the previous restore left .Old files in
                    ' Backup\Restore. With none there is nothing to keep, and the form closes at
                    ' once.
                    If InitFileEX(AppPath() & "Backup\Restore\" & ListView2.Items(ix).Text & ".Old") Then
                        CountF = CountF + 1
                    End If
                Next
                If CountF = 0 Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' Removes the startup-folder shortcut that Button10 placed before shutting down for
            ' the restore.
            My.Computer.FileSystem.DeleteFile(GetSpecialFolderPath(Folder.CSIDL_STARTUP) & "\Dorretro_RegBackup.lnk")

            If RBcopleate = 1 Then
                Label3.Text = LanguageBD(331)
                Label4.Text = LanguageBD(327)
            End If
            If RBcopleate = 2 Then
                ' Counts the numbered sections written to the rollback Backup.inf, so they run 0,
                ' 1, 2 with no gaps.
                Dim CountF As Integer = 0
                If Not RollBacupNoView Then
                    Me.Visible = True
                End If

                Label3.Text = LanguageBD(331) & vbCrLf & vbCrLf & LanguageBD(339)
                Label4.Text = LanguageBD(331)
                If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
                ' Any earlier RollBack folder is deleted with its contents and made again, so only
                ' the newest rollback is kept.
                If InitFileEX(AppPath() & "Backup\RollBack") Then My.Computer.FileSystem.DeleteDirectory(AppPath() & "Backup\RollBack", FileIO.DeleteDirectoryOption.DeleteAllContents)
                If Not InitFileEX(AppPath() & "Backup\RollBack") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup\RollBack")

                ' Create INF
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "Count", " ", False)
                ' The Inf header is written first with blank Count and Time; both are filled only
                ' after the loop, so a run cut short leaves Count blank.
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "Type", "Hives", False)
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "Time", " ", False)
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "User", My.User.Name.ToString, False)

                For ix = 0 To ListView2.Items.Count - 1
                    If InitFileEX(AppPath() & "Backup\Restore\" & ListView2.Items(ix).Text & ".Old") Then
                        ' The root tag picks the Type stored in each section: MACHINE gives 0 and
                        ' USER gives 1, and on restore 0 means HKEY_LOCAL_MACHINE and 1 means
                        ' HKEY_USERS. For example, with .Old files for SYSTEM and SOFTWARE,
                        ' sections "0" and "1" are written and Count becomes 2.
                        Select Case LCase(ListView2.Items(ix).Tag)
                            Case LCase("MACHINE")
                                CompressFile(AppPath() & "Backup\Restore\" & ListView2.Items(ix).Text & ".Old", AppPath() & "Backup\RollBack\" & ListView2.Items(ix).Text & ".jBackup")
                                writeINI(AppPath() & "Backup\RollBack\Backup.inf", CountF.ToString, "Hive", Trim(ListView2.Items(ix).Text), False)
                                writeINI(AppPath() & "Backup\RollBack\Backup.inf", CountF.ToString, "Type", "0", False)
                            Case LCase("USER")
                                CompressFile(AppPath() & "Backup\Restore\" & ListView2.Items(ix).Text & ".Old", AppPath() & "Backup\RollBack\" & ListView2.Items(ix).Text & ".jBackup")
                                writeINI(AppPath() & "Backup\RollBack\Backup.inf", CountF.ToString, "Hive", Trim(ListView2.Items(ix).Text), False)
                                writeINI(AppPath() & "Backup\RollBack\Backup.inf", CountF.ToString, "Type", "1", False)
                        End Select
                        CountF = CountF + 1
                    End If
                Next

                ' Time is stored as yyyy.MM.dd/HH:mm:ss, and the backup list shows it in its Data
                ' column.
                Dim ckInf As String = Format(Now, "yyyy.MM.dd") & "/" & Format(Now, "HH:mm:ss")
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "Count", CountF.ToString, False)
                writeINI(AppPath() & "Backup\RollBack\Backup.inf", "Inf", "Time", ckInf, False)

                ' The .Old files now live compressed in RollBack. Backup\Restore is removed so the
                ' next start does not build the rollback again.
                If InitFileEX(AppPath() & "Backup\Restore") Then My.Computer.FileSystem.DeleteDirectory(AppPath() & "Backup\Restore", FileIO.DeleteDirectoryOption.DeleteAllContents)
                ' With RollBacupNoView the form closes quietly once the rollback is packed,
                ' without showing the final texts.
                If RollBacupNoView Then Me.Close() : Exit Sub

                Label3.Text = LanguageBD(331) & vbCrLf & vbCrLf & LanguageBD(340)
                Label4.Text = LanguageBD(327)
            End If
        End If

        ' In result mode NowIsRestore is still 7 here, so SetTabViews(0) switches back to tab 1
        ' and returns; in normal mode it shows the create screen on tab 0.
        ControlBox = True
        SetTabViews(0)

    End Sub

    ''' <summary>
    ''' Each list is detached from its parent and attached again to the same parent while a given
    ''' tab is selected: tab 1 for ListView1, tab 0 for ListView2. Tab 0 is selected at the end.
    ''' </summary>
    Public Sub REparentLV()
        TabControl1.SelectedIndex = 1

        Dim vnew As Object = Nothing
        vnew = ListView1.Parent
        ListView1.Parent = Nothing
        ListView1.Parent = vnew

        TabControl1.SelectedIndex = 0

        vnew = Nothing
        vnew = ListView2.Parent
        ListView2.Parent = Nothing
        ListView2.Parent = vnew

    End Sub

#Region "VREG"      ' <-- Engine Register  Const
    ''' <summary>
    ''' Standard predefined registry root handles, passed to SaveKey and ReplaceKey as the root of
    ''' the hive name; only HKEY_LOCAL_MACHINE and HKEY_USERS are passed here.
    ''' </summary>
    Private Const HKEY_LOCAL_MACHINE = &H80000002
    Private Const HKEY_CURRENT_USER = &H80000001
    Private Const HKEY_CURRENT_CONFIG = &H80000005
    Private Const HKEY_USERS = &H80000003


#End Region
    ''' <summary>
    ''' Lists the hives now loaded: it clears ListView2 and AllCurSize, then runs a non-recursive
    ''' VReg search over the values of the hivelist key. Rows appear through GetHives_SearchFound,
    ''' one call per value found.
    ''' </summary>
    Public Sub GetRegHives()            ' Get Sets Reg
        ListView2.Items.Clear()
        AllCurSize = 0

        ' A new VReg is made on each call; assigning it to the WithEvents field connects its
        ' SearchFound event to the handler below.
        GetHives = Nothing
        GetHives = New VReg
        GetHives.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
        GetHives.SearchFlags = VReg.SEARCH_FLAGS.VALUE_VALUE
        GetHives.SubKey = "SYSTEM\CurrentControlSet\Control\hivelist"
        GetHives.SearchString = ""
        GetHives.RecurseSearch = False
        GetHives.SearchWithoutKeys = True
        GetHives.SearchWithoutValue = False
        GetHives.SearchThreadCount = 0

        GetHives.DoSearch()
    End Sub

    Private WithEvents GetHives As VReg
    ''' <summary>
    ''' Drive prefix for hive file paths built from device paths, and the drive checked for free
    ''' space before a save.
    ''' </summary>
    Dim Sysdrives As String = "C:\"
    ''' <summary>
    ''' Turns one hivelist value into a ListView2 row. The value name gives the hive name and its
    ''' root segment; for "\REGISTRY\MACHINE\SYSTEM", KLm = 17 gives ValueTo "SYSTEM", and KLm1 = 9
    ''' gives ValeNSer as the 7 characters "MACHINE".
    ''' </summary>
    Private Sub GetHives_SearchFound(ByVal sRootKey As String, _
                                                      ByVal sKey As String, _
                                                      ByVal sValueName As String, _
                                                      ByVal sValue As Object, _
                                                      ByVal lFound As VReg.FOUND_WHERE, _
                                                      ByVal vType As String) Handles GetHives.SearchFound
        Dim ValueTo As String
        Dim KLm As Integer = sValueName.LastIndexOf("\")
        ValueTo = Mid(sValueName, KLm + 2)

        Dim KLm1 As Integer = sValueName.LastIndexOf("\", KLm - 1)
        Dim ValeNSer As String = Mid(sValueName, KLm1 + 2, KLm - KLm1 - 1)
        Dim kHiveVal As String
        Select Case LCase(ValeNSer)
            Case LCase("MACHINE")
                ' The MACHINE hive named schema is never listed; the USER case is there only so
                ' USER names pass on.
                If LCase(ValueTo) = "schema" Then Exit Sub
            Case LCase("USER")
        End Select

        ' Few Optimize
        Dim kpos As Integer = 0
        ' The value holds a device path such as
        ' \Device\HarddiskVolume2\Windows\System32\config\SYSTEM. The search from position 3 finds
        ' the second backslash (8), the next search finds the third (24), and the text after it
        ' gets Sysdrives in front, giving C:\Windows\System32\config\SYSTEM.
        kHiveVal = sValue
        kpos = InStr(3, kHiveVal, "\")
        kpos = InStr(kpos + 1, kHiveVal, "\")
        kHiveVal = Microsoft.VisualBasic.Right(kHiveVal, Len(kHiveVal) - kpos)
        Dim lpt As Integer = 0
        ' Only hives whose file has a size above 0 are listed. Each row keeps the hive name as
        ' both Text and Name (the key AddItem and Timer2 look up), the root segment in Tag and the
        ' file path in SubItems(0).Tag, and its size is added to AllCurSize.
        If GetRegSize(Sysdrives & kHiveVal) > 0 Then
            lpt = GetRegSize(Sysdrives & kHiveVal)
            ListView2.Items.Add((Trim(ValueTo)), 2)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
            ListView2.Items(ListView2.Items.Count - 1).SubItems(0).Tag = TrimNullV(Sysdrives & kHiveVal)
            ListView2.Items(ListView2.Items.Count - 1).Tag = ValeNSer
            ListView2.Items(ListView2.Items.Count - 1).Name = Trim(ValueTo)
            ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
            AllCurSize = AllCurSize + lpt
        End If
    End Sub

#Region "Thread-safe UI"
    Public Delegate Sub writeLV(ByVal text As String, ByVal ItemName As String, ByVal indexx As Integer)
    ''' <summary>
    ''' Writes a status text into column 1 of the ListViewName row whose Name is ItemName. Off the
    ''' UI thread it calls itself again through Invoke, which waits for the UI thread. With no row
    ''' of that Name, IndexOfKey gives -1 and On Error Resume Next skips the failing write.
    ''' </summary>
    Public Sub AddItem(ByVal text As String, ByVal ItemName As String, ByVal indexx As Integer)
        On Error Resume Next
        If ListViewName.InvokeRequired Then
            Dim w As New writeLV(AddressOf AddItem)
            ListViewName.Invoke(w, New Object() {text, ItemName, indexx})
        Else
            ListViewName.Items(ListViewName.Items.IndexOfKey(ItemName)).SubItems(1).Text = text
        End If
    End Sub

    Public Delegate Sub writeLV1(ByVal text As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal ItemsData As String)
    ''' <summary>
    ''' Edits ListViewName1 on the UI thread. The ItemsData value "lv_clearJ" clears the list and
    ''' "lv_onesort" runs LVSorts on column 2 twice in a row; any other value adds a row of four
    ''' texts with ItemsData, the backup folder, as its Tag.
    ''' </summary>
    Public Sub AddItem1(ByVal text As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal ItemsData As String)
        If ListViewName1.InvokeRequired Then
            Dim w As New writeLV1(AddressOf AddItem1)
            ListViewName1.Invoke(w, New Object() {text, text1, text2, text3, ItemsData})
        Else
            If ItemsData = "lv_clearJ" Or ItemsData = "lv_onesort" Then
                If ItemsData = "lv_clearJ" Then
                    ListViewName1.Items.Clear()
                Else
                    LVSorts(ListViewName1, ListViewName1.Columns(2), 2)
                    LVSorts(ListViewName1, ListViewName1.Columns(2), 2)
                End If
            Else
                ListViewName1.Items.Add(text, 2)
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(1).Text = text1
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(2).Text = text2
                ListViewName1.Items(ListViewName1.Items.Count - 1).SubItems.Add(3).Text = text3
                ListViewName1.Items(ListViewName1.Items.Count - 1).Tag = ItemsData
                ListViewName1.Items(ListViewName1.Items.Count - 1).IndentCount = 1
            End If
        End If
    End Sub

    Public Delegate Sub writetext(ByVal text As String)
    ''' <summary>
    ''' Sets the text of LabelsName, moving to the UI thread through Invoke when needed.
    ''' </summary>
    Public Sub AddText(ByVal text As String)
        If LabelsName.InvokeRequired Then
            Dim w As New writetext(AddressOf AddText)
            LabelsName.Invoke(w, New Object() {text})
        Else
            LabelsName.Text = text
        End If
    End Sub

    Public Delegate Sub writevalue(ByVal value As Integer)
    ''' <summary>
    ''' Adds Value to the current bar position rather than setting it, so a caller passes a step,
    ''' not a total.
    ''' </summary>
    Public Sub AddValue(ByVal Value As Integer)
        If ProgBarName.InvokeRequired Then
            Dim w As New writevalue(AddressOf AddValue)
            ProgBarName.Invoke(w, New Object() {Value})
        Else
            ProgBarName.Value = ProgBarName.Value + Value
        End If
    End Sub

    Public Delegate Sub VisibleElements(ByVal state As Boolean)
    ''' <summary>
    ''' ElementsName is typed Object, so InvokeRequired, Invoke and Visible are found by late
    ''' binding on whatever control it holds.
    ''' </summary>
    Public Sub VisibleElement(ByVal state As Boolean)
        If ElementsName.InvokeRequired Then
            Dim w As New VisibleElements(AddressOf VisibleElement)
            ElementsName.Invoke(w, state)
        Else
            ElementsName.Visible = state
        End If
    End Sub

    Public Delegate Sub SelectTabs(ByVal index As Integer)
    ''' <summary>
    ''' Sets the selected tab of TabName; that raises TabControl1's Selected event, so SetTabViews
    ''' runs for the new index.
    ''' </summary>
    Public Sub SelectTabV(ByVal index As Integer)
        If TabName.InvokeRequired Then
            Dim w As New SelectTabs(AddressOf SelectTabV)
            TabName.Invoke(w, New Object() {index})
        Else
            TabName.SelectedIndex = index
        End If
    End Sub

    Public Delegate Sub MyProgressBars(ByVal max As Integer, ByVal cur As Integer)
    ''' <summary>
    ''' Sets the bar's maximum and its current value together on the UI thread.
    ''' </summary>
    Public Sub MyProgressBar(ByVal max As Integer, ByVal cur As Integer)
        If JProgBarName.InvokeRequired Then
            Dim w As New MyProgressBars(AddressOf MyProgressBar)
            JProgBarName.Invoke(w, New Object() {max, cur})
        Else
            JProgBarName.Maximum = max
            JProgBarName.value = cur
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Worker for a hive save. It marks a save as running, runs anallizing, stops the timers,
    ''' rebuilds the backup list, then resets the screen through the helpers and clears T so a later
    ''' save can start.
    ''' </summary>
    Private Sub vThreads1(ByVal stateInfo As Object)
        NowIsWorkCreate = 7
        TimersState = 0
        anallizing()
        TimersState = 1
        templbl1 = LanguageBD(330)
        GetAllBackupsT(AppPath() & "Backup")
        AnalizCoplete = 1

        ElementsName = Button10                             ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        ' NowIsWorkCreate must be 0 before SelectTabV(1): selecting the tab runs SetTabViews,
        ' which would force tab 0 again while the flag is still 7.
        NowIsWorkCreate = 0
        TabName = TabControl1                               ' TabName
        SelectTabV(1)
        ElementsName = Panel2                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        ElementsName = Panel3                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        ElementsName = Panel4                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement

        FormName = Me                                       ' FormCancelButton
        FormCancelButton(True)                              ' FormCancelButton
        LabelsName = Label4
        AddText(LanguageBD(328))
        CurOperationForBTN = -1
        T = Nothing
    End Sub

    ''' <summary>
    ''' Worker for a .reg save; it follows the same steps as vThreads1 but calls anallizing2 and
    ''' clears T1 at the end.
    ''' </summary>
    Private Sub vThreads2(ByVal stateInfo As Object)
        NowIsWorkCreate = 7
        TimersState = 0
        anallizing2()
        TimersState = 1
        templbl1 = LanguageBD(330)
        GetAllBackupsT(AppPath() & "Backup")
        AnalizCoplete = 1

        ElementsName = Button10                             ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        NowIsWorkCreate = 0
        TabName = TabControl1                               ' TabName
        SelectTabV(1)
        ElementsName = Panel2                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        ElementsName = Panel3                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement
        ElementsName = Panel4                               ' VisibleElement
        VisibleElement(False)                               ' VisibleElement

        FormName = Me                                       ' FormCancelButton
        FormCancelButton(True)                              ' FormCancelButton
        LabelsName = Label4
        AddText(LanguageBD(328))
        CurOperationForBTN = -1
        T1 = Nothing
    End Sub

    ''' <summary>
    ''' Worker for a .reg restore. NowIsRestore = 7 keeps tab 1 in place while RestoreRegs runs;
    ''' then the list is hidden, the result text is shown in Label3, Button10 and CheckBox8 are
    ''' hidden, and T2 is cleared.
    ''' </summary>
    Private Sub vThreads3(ByVal stateInfo As Object)
        NowIsRestore = 7
        TimersState = 0
        RestoreRegs()
        TimersState = 1
        ElementsName = ListView2
        VisibleElement(False)

        FormName = Me                                       ' FormCancelButton
        FormCancelButton(True)                              ' FormCancelButton
        LabelsName = Label4
        AddText(LanguageBD(327))
        LabelsName = Label3
        AddText(LanguageBD(331))

        ElementsName = Label3
        VisibleElement(True)
        ElementsName = Button10
        VisibleElement(False)
        ElementsName = CheckBox8
        VisibleElement(False)

        CurOperationForBTN = -1
        NowIsRestore = 0
        T2 = Nothing
    End Sub

#Region "MultiThreads"
    ''' <summary>
    ''' Saves each chosen hive to FullBackUpPath with SaveKey, packs it when NeedCompress is 1 and
    ''' writes a numbered Backup.inf section holding its name and Type. CountF counts only saved
    ''' hives, so with SYSTEM and SOFTWARE ticked and SAM unticked the sections are 0 SYSTEM and 1
    ''' SOFTWARE, with Count 2. Under On Error Resume Next a failing save or pack is skipped and the
    ''' section is still written.
    ''' </summary>
    Public Sub anallizing()
        On Error Resume Next
        Dim CountF As Integer = 0
        Dim ixp As Integer
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Count", " ", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Type", "Hives", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Time", " ", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "User", My.User.Name.ToString, False)

        For ixp = 0 To UBound(MassHives)
            ' Blank slots have an empty root, so the status label is updated only for a hive that
            ' will be saved.
            If Len(Trim(MassRoots(ixp))) > 1 Then templbl1 = LanguageBD(348) : LabelsName = Label4 : AddText(LanguageBD(348))
            Select Case LCase(MassRoots(ixp))
                Case LCase("MACHINE")                       'HKLM

                    ' templbl2 and curTagName are set before the save so that Timer2 animates this
                    ' row while SaveKey runs; curTagName is cleared afterwards so the animation
                    ' stops, and the final status text stays.
                    templbl2 = LanguageBD(333)
                    ListViewName = ListView2
                    curTagName = MassHives(ixp)
                    AddItem(LanguageBD(333), MassHives(ixp), 0)

                    ' MACHINE hives are saved under the HKEY_LOCAL_MACHINE handle; in the USER
                    ' case HKEY_USERS is used, and the Type written is 1 instead of 0.
                    SaveKey(MassHives(ixp), FullBackUpPath & "\" & MassHives(ixp) & ".Backup", HKEY_LOCAL_MACHINE)
                    If NeedCompress = 1 Then
                        ' With compression on, only the .jBackup is kept and the raw .Backup is
                        ' deleted.
                        CompressFile(FullBackUpPath & "\" & MassHives(ixp) & ".Backup", FullBackUpPath & "\" & MassHives(ixp) & ".jBackup")
                        If InitFileEX(FullBackUpPath & "\" & MassHives(ixp) & ".Backup") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\" & MassHives(ixp) & ".Backup")
                    End If
                    writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Hive", MassHives(ixp), False)
                    writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Type", "0", False)
                    CountF = CountF + 1

                    curTagName = ""
                    ListViewName = ListView2
                    AddItem(LanguageBD(335), MassHives(ixp), 0)

                Case LCase("USER")

                    templbl2 = LanguageBD(333)
                    ListViewName = ListView2
                    curTagName = MassHives(ixp)
                    AddItem(LanguageBD(333), MassHives(ixp), 0)

                    SaveKey(MassHives(ixp), FullBackUpPath & "\" & MassHives(ixp) & ".Backup", HKEY_USERS)
                    If NeedCompress = 1 Then
                        CompressFile(FullBackUpPath & "\" & Trim(MassHives(ixp)) & ".Backup", FullBackUpPath & "\" & MassHives(ixp) & ".jBackup")
                        If InitFileEX(FullBackUpPath & "\" & MassHives(ixp) & ".Backup") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\" & MassHives(ixp) & ".Backup")
                    End If
                    writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Hive", MassHives(ixp), False)
                    writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Type", "1", False)
                    CountF = CountF + 1

                    curTagName = ""
                    ListViewName = ListView2
                    AddItem(LanguageBD(335), MassHives(ixp), 0)
                Case Else
                    curTagName = ""
            End Select
        Next
        ' Count and Time are written only after every item is saved, using the same time format as
        ' the rollback.
        Dim ckInf As String = Format(Now, "yyyy.MM.dd") & "/" & Format(Now, "HH:mm:ss")
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Count", CountF.ToString, False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Time", ckInf, False)
    End Sub
    ''' <summary>
    ''' Exports the chosen roots as .reg files in the fixed order HKLM, Software, Classes, SYSTEM,
    ''' HKUS, HKCU; each is optionally packed and recorded in a numbered section under the key "Reg"
    ''' with its short name. LinkLabel1 later turns the short name back into a full path with
    ''' NormalizeKey, and RestoreRegs uses it as the file name.
    ''' </summary>
    Public Sub anallizing2()
        On Error Resume Next
        Dim CountF As Integer = 0
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Count", " ", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Type", "Reg", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Time", " ", False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "User", My.User.Name.ToString, False)

        ' Unlike the hive save, the status label is set once for the whole run.
        templbl1 = LanguageBD(348)
        LabelsName = Label4 : AddText(LanguageBD(348))

        'HKEY_LOCAL_MACHINE
        If SaveHKLM = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "HKLM"
            AddItem(LanguageBD(333), "HKLM", 0)

            ExportRegistryNT(FullBackUpPath & "\HKLM.reg", "HKEY_LOCAL_MACHINE")
            ' KillRE runs after every export, ending one process named regedit if any is running.
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\HKLM.reg", FullBackUpPath & "\HKLM.jBackup")
                If InitFileEX(FullBackUpPath & "\HKLM.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\HKLM.reg")
            End If
            ' The section key here is "Reg", not "Hive"; LinkLabel1 reads whichever key belongs to
            ' the backup's Type.
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "HKLM", False)
            CountF = CountF + 1

            curTagName = ""
            ListViewName = ListView2
            AddItem(LanguageBD(335), "HKLM", 0)
        End If

        'HKEY_LOCAL_MACHINE\SOFTWARE
        If SaveSoftware = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "Software"
            AddItem(LanguageBD(333), "Software", 0)

            ExportRegistryNT(FullBackUpPath & "\Software.reg", "HKEY_LOCAL_MACHINE\SOFTWARE")
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\Software.reg", FullBackUpPath & "\Software.jBackup")
                If InitFileEX(FullBackUpPath & "\Software.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\Software.reg")
            End If
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "Software", False)
            CountF = CountF + 1

            curTagName = ""
            ListViewName = ListView2
            AddItem(LanguageBD(335), "Software", 0)
        End If

        'HKEY_LOCAL_MACHINE\SOFTWARE\Classes
        If SaveClasses = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "Classes"
            AddItem(LanguageBD(333), "Classes", 0)

            ExportRegistryNT(FullBackUpPath & "\Classes.reg", "HKEY_LOCAL_MACHINE\SOFTWARE\Classes")
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\Classes.reg", FullBackUpPath & "\Classes.jBackup")
                If InitFileEX(FullBackUpPath & "\Classes.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\Classes.reg")
            End If
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "Classes", False)
            CountF = CountF + 1

            curTagName = ""

            ListViewName = ListView2
            AddItem(LanguageBD(335), "Classes", 0)
        End If

        'HKEY_LOCAL_MACHINE\SYSTEM
        If SaveSystem = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "SYSTEM"
            AddItem(LanguageBD(333), "SYSTEM", 0)

            ExportRegistryNT(FullBackUpPath & "\SYSTEM.reg", "HKEY_LOCAL_MACHINE\SYSTEM")
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\SYSTEM.reg", FullBackUpPath & "\SYSTEM.jBackup")
                If InitFileEX(FullBackUpPath & "\SYSTEM.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\SYSTEM.reg")
            End If
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "SYSTEM", False)
            CountF = CountF + 1

            curTagName = ""

            ListViewName = ListView2
            AddItem(LanguageBD(335), "SYSTEM", 0)
        End If

        'HKEY_USERS
        If SaveAllUser = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "HKUS"
            AddItem(LanguageBD(333), "HKUS", 0)

            ExportRegistryNT(FullBackUpPath & "\HKUS.reg", "HKEY_USERS")
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\HKUS.reg", FullBackUpPath & "\HKUS.jBackup")
                If InitFileEX(FullBackUpPath & "\HKUS.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\HKUS.reg")
            End If
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "HKUS", False)
            CountF = CountF + 1

            curTagName = ""

            ListViewName = ListView2
            AddItem(LanguageBD(335), "HKUS", 0)
        End If

        'HKEY_CURRENT_USER
        If SaveCurUser = 1 Then
            templbl2 = LanguageBD(333)
            ListViewName = ListView2
            curTagName = "HKCU"
            AddItem(LanguageBD(333), "HKCU", 0)

            ExportRegistryNT(FullBackUpPath & "\HKCU.reg", "HKEY_CURRENT_USER")
            KillRE()
            If NeedCompress = 1 Then
                CompressFile(FullBackUpPath & "\HKCU.reg", FullBackUpPath & "\HKCU.jBackup")
                If InitFileEX(FullBackUpPath & "\HKCU.reg") Then My.Computer.FileSystem.DeleteFile(FullBackUpPath & "\HKCU.reg")
            End If
            writeINI(FullBackUpPath & "\Backup.inf", CountF.ToString, "Reg", "HKCU", False)
            CountF = CountF + 1

            curTagName = ""

            ListViewName = ListView2
            AddItem(LanguageBD(335), "HKCU", 0)
        End If

        Dim ckInf As String = Format(Now, "yyyy.MM.dd") & "/" & Format(Now, "HH:mm:ss")
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Count", CountF.ToString, False)
        writeINI(FullBackUpPath & "\Backup.inf", "Inf", "Time", ckInf, False)
    End Sub

    ''' <summary>
    ''' Ends only the first process named regedit and returns; any further processes with that name
    ''' keep running.
    ''' </summary>
    Public Sub KillRE()
        Dim regProcess() As Process = Process.GetProcessesByName("regedit")
        For Each regItem In regProcess
            If LCase(regItem.ProcessName) = LCase("regedit") Then
                regItem.Kill()
                Exit Sub
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Next button of the create tab. With RadioButton1 it lists the live hives, ticks them all and
    ''' arms Button10 for a hive save (0); with RadioButton2 it shows the root check boxes on Panel4
    ''' and arms Button10 for a .reg save (2).
    ''' </summary>
    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        ' Focus goes to the label so the button does not keep its focus frame; the GotFocus
        ' handlers at the end do the same.
        Label4.Focus()

        If RadioButton1.Checked Then
            ListView2.Columns(0).Text = "    " & LanguageBD(311)
            ListView2.Visible = True                 ' - OK
            Label3.Visible = False
            CheckBox8.Visible = False
            GetRegHives()

            For ix = 0 To ListView2.Items.Count - 1
                ListView2.Items(ix).Checked = True
            Next
            CurOperationForBTN = 0      '0 - Save Hives    1 - Restore   2 - Save Reg    

            Button10.Parent = TabPage2
            Button10.BringToFront()
            Button10.Visible = True

            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            Label4.Text = LanguageBD(330)
            IsCurTab = 1
        End If

        If RadioButton2.Checked Then
            ' Ticking CheckBox1 runs its handler, which ticks every root box and picks HKEY_USERS,
            ' so all roots start selected.
            CheckBox1.Checked = True
            ListView2.Columns(0).Text = "    " & LanguageBD(313)
            CurOperationForBTN = 2      '0 - Save Hives    1 - Restore   2 - Save Reg

            Button10.Parent = TabPage2
            Button10.BringToFront()
            Button10.Visible = True

            Panel4.Visible = True
            Panel3.Visible = False
            Panel2.Visible = False
            Label4.Text = LanguageBD(330)
            IsCurTab = 1
        End If

    End Sub

    ''' <summary>
    ''' Runs the action chosen by CurOperationForBTN; LinkLabel1 sets 1 and 3, Button41 sets 0 and
    ''' 2. All paths that start a worker hide Button10 and start the status timers.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Label4.Focus()
        Dim ix As Integer = 0

        ' Clicks are ignored while a save worker is running.
        If NowIsWorkCreate = 7 Then Exit Sub
        Select Case CurOperationForBTN

            ' A hive restore takes two clicks. The first, while ListView2 is visible, only swaps
            ' to a confirmation view with CheckBox8 and warning texts and returns; the second does
            ' the restore.
            Case 1  'Restore From Click
                If Trim(CurSelBacupPath) = "" Then Exit Sub
                If Not ListView2.CheckedIndices.Count > 0 Then Exit Sub
                ' The drive letter is the first character of the path; both the program drive and
                ' the system drive must have at least the fixed number of free bytes, otherwise a
                ' message is shown and nothing changes.
                If GetFreeDiskSize(Mid(AppPath(), 1, 1)) < 325058560 Then MsgBox(LanguageBD(353), MsgBoxStyle.Exclamation) : Exit Sub
                If GetFreeDiskSize(Mid(Environment.SystemDirectory, 1, 1)) < 325058560 Then MsgBox(LanguageBD(285), MsgBoxStyle.Exclamation) : Exit Sub

                If ListView2.Visible Then
                    ListView2.Visible = False
                    Button10.Text = LanguageBD(320)
                    CheckBox8.Visible = True
                    Label3.Text = LanguageBD(337) & vbCrLf & vbCrLf & LanguageBD(338)
                    Label3.Visible = True
                    Label4.Text = LanguageBD(350)
                    Exit Sub

                End If
                NowIsWorkCreate = 7
                NowIsRestore = 7

                Label3.Text = LanguageBD(334)
                Me.Refresh()
                ' Backup\Restore is emptied and made again; it receives the .Old copies of the
                ' replaced hives, which the next start packs into the rollback.
                If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
                If InitFileEX(AppPath() & "Backup\Restore") Then My.Computer.FileSystem.DeleteDirectory(AppPath() & "Backup\Restore", FileIO.DeleteDirectoryOption.DeleteAllContents)
                If Not InitFileEX(AppPath() & "Backup\Restore") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup\Restore")
                ' Uses the first row's SubItems(0).Tag; LinkLabel1 sets that tag to Backup\Restore
                ' on every hive row.
                If Not InitFileEX(Trim(ListView2.Items(ix).SubItems(0).Tag)) Then My.Computer.FileSystem.CreateDirectory(Trim(ListView2.Items(ix).SubItems(0).Tag))
                Dim CopleteErrors As Integer = 0
                For ix = 0 To ListView2.Items.Count - 1
                    If ListView2.Items(ix).Checked Then
                        ' Only ticked rows whose .Backup or .jBackup exists and is larger than 32
                        ' bytes are restored. The row Tag is the Type from Backup.inf: "0"
                        ' replaces under HKEY_LOCAL_MACHINE and "1" under HKEY_USERS.
                        If InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".Backup") Or InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup") Then
                            If GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".Backup") > 32 Or GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup") > 32 Then
                                Select Case LCase(ListView2.Items(ix).Tag)
                                    Case LCase("0")
                                        CopleteErrors = 0
                                        ' CopleteErrors acts as a flag: 1 means a .jBackup was
                                        ' unpacked into the Restore folder as .Backup, replacing
                                        ' any earlier copy, and ReplaceKey takes that file. With 0
                                        ' the .Backup in the backup folder is used as it stands.
                                        ' Either way the .Old file ends up in Backup\Restore.
                                        If InitFileEX(Trim(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup")) Then
                                            If InitFileEX(Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup")) Then My.Computer.FileSystem.DeleteFile(Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup"))
                                            DeCompressFile(Trim(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup"), ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup")
                                            CopleteErrors = 1
                                        End If
                                        If CopleteErrors = 1 Then
                                            ReplaceKey(Trim(ListView2.Items(ix).Text), Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup"), Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Old"), HKEY_LOCAL_MACHINE)
                                        Else
                                            ReplaceKey(Trim(ListView2.Items(ix).Text), Trim(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".Backup"), Trim(AppPath() & "Backup\Restore\" & ListView2.Items(ix).Text & ".Old"), HKEY_LOCAL_MACHINE)
                                        End If
                                    Case LCase("1")
                                        ' Same steps as the Type 0 case, with HKEY_USERS as the
                                        ' root.
                                        CopleteErrors = 0
                                        If InitFileEX(Trim(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup")) Then
                                            If InitFileEX(Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup")) Then My.Computer.FileSystem.DeleteFile(Trim(ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup"))
                                            DeCompressFile(Trim(CurSelBacupPath & "\" & ListView2.Items(ix).Text & ".jBackup"), ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup")
                                            CopleteErrors = 1
                                        End If
                                        If CopleteErrors = 1 Then
                                            ReplaceKey(Trim(ListView2.Items(ix).Text), ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Backup", ListView2.Items(ix).SubItems(0).Tag & "\" & ListView2.Items(ix).Text & ".Old", HKEY_USERS)
                                        Else
                                            ReplaceKey(Trim(ListView2.Items(ix).Text), CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Text & ".Backup"), AppPath() & "Backup\Restore\" & Trim(ListView2.Items(ix).Text & ".Old"), HKEY_USERS)
                                        End If
                                End Select
                            End If
                        End If
                    End If
                Next

                ' Places a startup-folder shortcut before the shutdown. When OSVersion reads above
                ' 6.1 it points to a script made by CreateSCVB with the argument, otherwise
                ' straight to the program with the argument. CheckBox8 decides whether the
                ' argument is -result-crb or -result.
                If CheckBox8.Checked Then
                    If Val(My.Computer.Info.OSVersion) > 6.1 Then
                        CreateSCVB("-result-crb")
                        CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegBackup.lnk", AppPath() & "Data\DorreTro Cleaner.vbs", "", 1)
                    Else
                        CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegBackup.lnk", Application.ExecutablePath, "-result-crb", 1)
                    End If
                Else
                    If Val(My.Computer.Info.OSVersion) > 6.1 Then
                        CreateSCVB("-result")
                        CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegBackup.lnk", AppPath() & "Data\DorreTro Cleaner.vbs", "", 1)
                    Else
                        CreateLink(GetSpecialFolderPath(Folder.CSIDL_STARTUP), "Dorretro_RegBackup.lnk", Application.ExecutablePath, "-result", 1)
                    End If
                End If
                ' The first click hid ListView2, so a restore reached from the confirmation view
                ' always ends in ShutDown.
                If Not ListView2.Visible Then ShutDown()
            ' Restore from a .reg backup. Row Tags hold short names such as HKLM, which are also
            ' the file names. Needed space counts each .jBackup at 12 times its size to leave room
            ' for the unpacked .reg, each plain .reg at its own size, plus 5 MiB; a 2 MB .jBackup,
            ' for example, needs 24 MB + 5 MB = 29 MB.
            Case 3      ' Restore (Hives Restore)
                If Not ListView2.CheckedIndices.Count > 0 Then Exit Sub
                If Trim(CurSelBacupPath) = "" Then Exit Sub

                Dim TotalSized As Integer = 0
                For ix = 0 To ListView2.Items.Count - 1
                    If InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".jBackup") Then
                        TotalSized = TotalSized + (GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".jBackup") * 12)
                    ElseIf InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".reg") Then
                        TotalSized = TotalSized + (GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".reg"))
                    End If
                Next
                TotalSized = TotalSized + 5 * 1024 * 1024
                If GetFreeDiskSize(Mid(AppPath(), 1, 1)) < TotalSized Then
                    MsgBox(LanguageBD(353), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                If GetFreeDiskSize(Mid(Environment.SystemDirectory, 1, 1)) < 325058560 Then
                    MsgBox(LanguageBD(285), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ListViewName = ListView2
                Label4.Text = LanguageBD(332)
                ' The timers animate Label4 and the current row until the worker sets TimersState
                ' to 1.
                Timer1.Enabled = True
                Timer2.Enabled = True
                sc2 = SynchronizationContext.Current
                Button10.Visible = False
                If IsNothing(T2) Then
                    T2 = New Thread(AddressOf vThreads3)
                    T2.IsBackground = True
                    T2.Start()
                End If

            ' Hive save. The first Reg_Backup_N with N from 0 to 1000 that does not exist yet is
            ' created and used; if all 1001 exist, FullBackUpPath keeps its previous value.
            Case 0      'Save Hives
                If Not ListView2.CheckedIndices.Count > 0 Then Exit Sub
                If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
                Dim ixp As Integer
                For ixp = 0 To 1000
                    If Not InitFileEX(AppPath() & "Backup\Reg_Backup_" & ixp.ToString) Then
                        My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup\Reg_Backup_" & ixp.ToString)
                        FullBackUpPath = AppPath() & "Backup\Reg_Backup_" & ixp.ToString
                        Exit For
                    End If
                Next

                ControlBox = False
                ' Free space on the Sysdrives drive ("C:") must be at least twice AllCurSize.
                ' Otherwise the action is reset to -1 with no message, and the folder just created
                ' stays in place, empty and without a Backup.inf.
                If GetFreeDiskSize(Mid(Sysdrives, 1, 2)) < AllCurSize * 2 Then
                    CurOperationForBTN = -1
                    ControlBox = True
                    Exit Sub
                End If

                ' One slot per row, so the array index matches the row index; unticked rows get
                ' empty strings and anallizing passes over them.
                ReDim MassHives(ListView2.Items.Count - 1), MassRoots(ListView2.Items.Count - 1)
                For ix = 0 To ListView2.Items.Count - 1
                    If ListView2.Items(ix).Checked Then
                        MassHives(ix) = Trim(ListView2.Items(ix).Text)
                        MassRoots(ix) = Trim(ListView2.Items(ix).Tag)
                    Else
                        MassHives(ix) = ""
                        MassRoots(ix) = ""
                    End If
                Next

                ListViewName = ListView2
                Label4.Text = LanguageBD(332)
                Timer1.Enabled = True
                Timer2.Enabled = True
                Button10.Visible = False
                sc = SynchronizationContext.Current
                AnalizCoplete = 0
                If IsNothing(T) Then
                    T = New Thread(AddressOf vThreads1)
                    T.IsBackground = True
                    T.Start()
                End If

            ' .reg save; at least one root box or radio button must be ticked, otherwise the click
            ' does nothing.
            Case 2      'Save Reg
                If CheckBox1.Checked Or CheckBox2.Checked Or
                CheckBox3.Checked Or CheckBox4.Checked Or
                CheckBox5.Checked Or CheckBox6.Checked Or
                RadioButton3.Checked Or RadioButton4.Checked Then Else Exit Sub

                If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
                For ix = 0 To 1000
                    If Not InitFileEX(AppPath() & "Backup\Reg_Backup_" & ix.ToString) Then
                        My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup\Reg_Backup_" & ix.ToString)
                        FullBackUpPath = AppPath() & "Backup\Reg_Backup_" & ix.ToString
                        Exit For
                    End If
                Next

                ControlBox = False
                ' Needs three times AllCurSize, which holds the total from the last GetRegHives
                ' call in this session.
                If GetFreeDiskSize(Mid(Sysdrives, 1, 2)) < AllCurSize * 3 Then
                    ControlBox = True
                    CurOperationForBTN = -1
                    Exit Sub
                End If

                Panel2.Visible = True
                Panel4.Visible = False
                Button10.Visible = False
                ' ListView2 is rebuilt with one row per chosen root, whose Names (HKLM, Software,
                ' and so on) are the keys anallizing2 passes to AddItem. A ticked CheckBox2 takes
                ' the whole of HKLM and clears the three HKLM subkey flags. HKEY_USERS follows
                ' RadioButton3 and HKEY_CURRENT_USER follows RadioButton4; CheckBox6 is not read
                ' here.
                ListView2.Items.Clear()
                If CheckBox2.Checked Then           'HKEY_LOCAL_MACHINE
                    SaveHKLM = 1
                    SaveSoftware = 0
                    SaveClasses = 0
                    SaveSystem = 0
                    ListView2.Items.Add("HKEY_LOCAL_MACHINE", 2)
                    ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                    ListView2.Items(ListView2.Items.Count - 1).Name = "HKLM"
                    ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                Else
                    SaveHKLM = 0

                    If CheckBox3.Checked Then           'HKEY_LOCAL_MACHINE\SOFTWARE
                        SaveSoftware = 1
                        ListView2.Items.Add("HKEY_LOCAL_MACHINE\SOFTWARE", 2)
                        ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                        ListView2.Items(ListView2.Items.Count - 1).Name = "Software"
                        ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                    Else
                        SaveSoftware = 0
                    End If

                    If CheckBox4.Checked Then           'HKEY_LOCAL_MACHINE\SOFTWARE\Classes
                        SaveClasses = 1
                        ListView2.Items.Add("HKEY_LOCAL_MACHINE\SOFTWARE\Classes", 2)
                        ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                        ListView2.Items(ListView2.Items.Count - 1).Name = "Classes"
                        ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                    Else
                        SaveClasses = 0
                    End If

                    If CheckBox5.Checked Then           'HKEY_LOCAL_MACHINE\SYSTEM
                        SaveSystem = 1
                        ListView2.Items.Add("HKEY_LOCAL_MACHINE\SYSTEM", 2)
                        ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                        ListView2.Items(ListView2.Items.Count - 1).Name = "SYSTEM"
                        ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                    Else
                        SaveSystem = 0
                    End If
                End If

                If RadioButton3.Checked Then            ' HKEY_USERS
                    SaveAllUser = 1
                    ListView2.Items.Add("HKEY_USERS", 2)
                    ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                    ListView2.Items(ListView2.Items.Count - 1).Name = "HKUS"
                    ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                Else
                    SaveAllUser = 0
                End If

                If RadioButton4.Checked Then        ' HKEY_CURRENT_USER
                    SaveCurUser = 1
                    ListView2.Items.Add("HKEY_CURRENT_USER", 2)
                    ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                    ListView2.Items(ListView2.Items.Count - 1).Name = "HKCU"
                    ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                Else
                    SaveCurUser = 0
                End If

                ListViewName = ListView2
                Label4.Text = LanguageBD(332)
                Timer1.Enabled = True
                Timer2.Enabled = True
                sc1 = SynchronizationContext.Current
                AnalizCoplete = 0
                If IsNothing(T1) Then
                    T1 = New Thread(AddressOf vThreads2)
                    T1.IsBackground = True
                    T1.Start()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Turns the close box of FormName on or off, through Invoke when called off the UI thread.
    ''' </summary>
    Public Sub FormCancelButton(ByVal state As Boolean)
        If FormName.InvokeRequired Then
            Dim w As New FormCancelButtons(AddressOf FormCancelButton)
            FormName.Invoke(w, New Object() {state})
        Else
            FormName.ControlBox = state
        End If
    End Sub
    Public Delegate Sub FormCancelButtons(ByVal state As Boolean)

    ''' <summary>
    ''' CheckBox1 selects everything: it ticks every root box, picks HKEY_USERS, and locks the three
    ''' HKLM subkey boxes because the whole HKLM is chosen. Clearing it clears them all and disables
    ''' both user options. It returns at once while stateSelCheck1 is 7.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If stateSelCheck1 = 7 Then Exit Sub
        If CheckBox1.Checked = True Then
            CheckBox2.Checked = True
            CheckBox3.Checked = True
            CheckBox4.Checked = True
            CheckBox5.Checked = True
            CheckBox6.Checked = True
            RadioButton3.Checked = True
            CheckBox3.Enabled = False
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            RadioButton3.Enabled = True
            RadioButton4.Enabled = True
        Else
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
            CheckBox6.Checked = False
            RadioButton3.Checked = False
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CheckBox6 turns the user roots on or off. Ticked, it picks HKEY_USERS and enables both
    ''' options, and when HKLM is ticked too it marks CheckBox1 without the cascade. Cleared, it
    ''' clears CheckBox1 without the cascade and clears and disables both options.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged

        If CheckBox6.Checked = True Then
            If CheckBox2.Checked = True Then                                ' KostilTrick! WARNING
                stateSelCheck1 = 7
                CheckBox1.Checked = True
                stateSelCheck1 = 0
            End If
            RadioButton3.Checked = True
            RadioButton3.Enabled = True
            RadioButton4.Enabled = True
        Else
            stateSelCheck1 = 7
            CheckBox1.Checked = False
            stateSelCheck1 = 0
            RadioButton3.Checked = False
            RadioButton4.Checked = False
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Whole HKLM: the three subkey boxes are ticked and locked. With HKEY_USERS also chosen the
    ''' selection is complete, so CheckBox1 is marked without the cascade. Clearing it also clears
    ''' CheckBox1 and frees the subkey boxes.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            If RadioButton3.Checked = True Then                 'KostilTrick! WARNING
                stateSelCheck1 = 7
                CheckBox1.Checked = True
                stateSelCheck1 = 0
            End If
            CheckBox3.Enabled = False
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            CheckBox3.Checked = True
            CheckBox4.Checked = True
            CheckBox5.Checked = True
        Else
            stateSelCheck1 = 7
            CheckBox1.Checked = False
            stateSelCheck1 = 0
            CheckBox3.Enabled = True
            CheckBox4.Enabled = True
            CheckBox5.Enabled = True
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        ' Returns when the box is locked, so CheckBox2 can tick SOFTWARE and Classes together;
        ' when the boxes are unlocked, SOFTWARE and Classes cannot be ticked at once, since
        ' Classes lies under SOFTWARE.
        If CheckBox3.Enabled = False Then Exit Sub
        If CheckBox3.Checked = True Then CheckBox4.Checked = False ' Kostil Trcik!
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        ' The other half of the same rule: ticking Classes clears SOFTWARE.
        If CheckBox4.Enabled = False Then Exit Sub
        If CheckBox4.Checked = True Then CheckBox3.Checked = False ' Kostil Trcik!
    End Sub


    ''' <summary>
    ''' Choosing the current user while the whole HKLM is ticked means not everything is selected,
    ''' so CheckBox1 is cleared without the cascade.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If CheckBox2.Checked = True And RadioButton4.Checked = True Then
            stateSelCheck1 = 7
            CheckBox1.Checked = False
            stateSelCheck1 = 0
        End If
    End Sub

    ''' <summary>
    ''' Whole HKLM plus the user roots plus HKEY_USERS is the full set, so CheckBox1 is marked
    ''' without the cascade.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If CheckBox6.Checked = True And CheckBox2.Checked = True And RadioButton3.Checked = True Then
            stateSelCheck1 = 7
            CheckBox1.Checked = True
            stateSelCheck1 = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills ListView1 on the UI thread from the subfolders of path whose path contains
    ''' \Reg_Backup_ or \RollBack and that hold a Backup.inf. Each row's text is the last part of
    ''' the path and its Tag is the full folder; the columns show Type, Time and User from Inf, and
    ''' the list is sorted by Time.
    ''' </summary>
    Private Function GetAllBackups(ByVal path As String) As Integer
        On Error Resume Next
        For Each Dirs_name As String In My.Computer.FileSystem.GetDirectories(path)
            Application.DoEvents()
            If Not InStr(LCase(Dirs_name), LCase("Restore")) Then
                If InStr(LCase(Replace(Dirs_name, "/", "\")), LCase("\Reg_Backup_")) <> 0 Or InStr(LCase(Replace(Dirs_name, "/", "\")), LCase("\RollBack")) <> 0 Then
                    If InitFileEX(Dirs_name & "\Backup.inf") Then
                        ListView1.Items.Add(GetLastKeyInPath(Replace(Dirs_name, "/", "\")), 2)
                        ListView1.Items(ListView1.Items.Count - 1).Tag = Dirs_name
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(1).Text = sGetINI(Dirs_name & "\Backup.inf", "Inf", "Type", "")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(2).Text = sGetINI(Dirs_name & "\Backup.inf", "Inf", "Time", "")
                        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(3).Text = sGetINI(Dirs_name & "\Backup.inf", "Inf", "User", "")
                        ListView1.Items(ListView1.Items.Count - 1).IndentCount = 1
                    End If
                End If
            End If
        Next
        LVSorts(ListView1, ListView1.Columns(2), 2)
    End Function

    ''' <summary>
    ''' The same scan as GetAllBackups for use from a worker thread: every change to ListView1 goes
    ''' through AddItem1, starting with a clear and ending with a sort.
    ''' </summary>
    Public Function GetAllBackupsT(ByVal path As String) As Integer
        ListViewName1 = ListView1           ' AddItem1
        AddItem1("", "", "", "", "lv_clearJ")   ' AddItem1
        For Each Dirs_name As String In My.Computer.FileSystem.GetDirectories(path)
            Application.DoEvents()
            If Not InStr(LCase(Dirs_name), LCase("Restore")) Then
                If InStr(LCase(Replace(Dirs_name, "/", "\")), LCase("\Reg_Backup_")) <> 0 Or InStr(LCase(Replace(Dirs_name, "/", "\")), LCase("\RollBack")) <> 0 Then
                    If InitFileEX(Dirs_name & "\Backup.inf") Then
                        ListViewName1 = ListView1       ' AddItem1
                        AddItem1(GetLastKeyInPath(Replace(Dirs_name, "/", "\")), sGetINI(Dirs_name & "\Backup.inf", "Inf", "Type", ""), sGetINI(Dirs_name & "\Backup.inf", "Inf", "Time", ""), sGetINI(Dirs_name & "\Backup.inf", "Inf", "User", ""), Dirs_name)    'AddItem1
                    End If
                End If
            End If
        Next
        ListViewName1 = ListView1           ' AddItem1
        AddItem1("", "", "", "", "lv_onesort")  ' AddItem1
    End Function

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then NeedCompress = 1 Else NeedCompress = 0
    End Sub


    ''' <summary>
    ''' Runs on T2. Each ticked row whose .reg or .jBackup (named by the row Tag) is larger than
    ''' 2096 bytes is unpacked if needed and imported with ImportRegistry, while Timer2 animates its
    ''' status.
    ''' </summary>
    Public Sub RestoreRegs()
        templbl1 = LanguageBD(352)
        LabelsName = Label4
        AddText(LanguageBD(352))

        For ix = 0 To ListView2.Items.Count - 1
            If ListView2.Items(ix).Checked Then
                If InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".reg") Or InitFileEX(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".jBackup") Then
                    If GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".reg") > 2096 Or GetRegSize2(CurSelBacupPath & "\" & ListView2.Items(ix).Tag & ".jBackup") > 2096 Then
                        templbl2 = LanguageBD(336)
                        ListViewName = ListView2
                        curTagName = ListView2.Items(ix).Name
                        AddItem(LanguageBD(336), ListView2.Items(ix).Name, 0)

                        If InitFileEX(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".jBackup")) Then
                            ' An existing .reg is deleted and rebuilt from the .jBackup, so the
                            ' compressed copy always wins.
                            If InitFileEX(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg")) Then My.Computer.FileSystem.DeleteFile(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg"))
                            DeCompressFile(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".jBackup"), CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg"))
                        End If
                        ImportRegistry(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg"))

                        ' When the compressed copy exists, the unpacked .reg is removed again,
                        ' leaving the backup folder as it was.
                        If InitFileEX(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".jBackup")) Then
                            If InitFileEX(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg")) Then My.Computer.FileSystem.DeleteFile(CurSelBacupPath & "\" & Trim(ListView2.Items(ix).Tag & ".reg"))
                        End If
                        curTagName = ""
                        ListViewName = ListView2
                        AddItem(LanguageBD(335), ListView2.Items(ix).Name, 0)
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' Each radio button shows its own description text when it is chosen.
        If RadioButton1.Checked Then Label6.Text = LanguageBD(324)
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then Label6.Text = LanguageBD(325)
    End Sub

    Private Sub ListView2_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView2.ColumnClick
        LVSorts(ListView2, ListView2.Columns(e.Column), e.Column)
    End Sub

    ''' <summary>
    ''' Cycles Label4 through templbl1 with 0, 1, 2 and 3 dots; after the three-dot tick CurDot1 is
    ''' 4 and resets to 0. It turns itself off once TimersState is 1.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        If TimersState = 1 Then
            Timer1.Enabled = False
            Exit Sub
        End If
        If CurDot1 >= 4 Then CurDot1 = 0

        Select Case CurDot1
            Case 0
                Label4.Text = templbl1
            Case 1
                Label4.Text = templbl1 & "."
            Case 2
                Label4.Text = templbl1 & ".."
            Case 3
                Label4.Text = templbl1 & "..."
        End Select
        CurDot1 = CurDot1 + 1
    End Sub

    ''' <summary>
    ''' Same dot cycle for column 1 of the curTagName row in ListViewName; an empty curTagName
    ''' leaves rows unchanged, and a failed lookup is skipped by On Error Resume Next.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        On Error Resume Next
        If TimersState = 1 Then
            Timer2.Enabled = False
            Exit Sub
        End If
        If CurDot >= 4 Then CurDot = 0

        Select Case CurDot
            Case 0
                If Len(curTagName) > 0 Then ListViewName.Items(ListViewName.Items.IndexOfKey(curTagName)).SubItems(1).Text = templbl2
            Case 1
                If Len(curTagName) > 0 Then ListViewName.Items(ListViewName.Items.IndexOfKey(curTagName)).SubItems(1).Text = templbl2 & "."
            Case 2
                If Len(curTagName) > 0 Then ListViewName.Items(ListViewName.Items.IndexOfKey(curTagName)).SubItems(1).Text = templbl2 & ".."
            Case 3
                If Len(curTagName) > 0 Then ListViewName.Items(ListViewName.Items.IndexOfKey(curTagName)).SubItems(1).Text = templbl2 & "..."
        End Select
        CurDot = CurDot + 1
    End Sub

    ''' <summary>
    ''' Turns a short name from a .reg backup's Backup.inf into the full key path shown in the list;
    ''' the comparison ignores case, so "software" gives HKEY_LOCAL_MACHINE\SOFTWARE. An unknown
    ''' name comes back unchanged.
    ''' </summary>
    Public Function NormalizeKey(ByVal str As String) As String
        On Error Resume Next
        Select Case UCase(str)
            Case UCase("HKLM")
                Return "HKEY_LOCAL_MACHINE"
            Case UCase("Software")
                Return "HKEY_LOCAL_MACHINE\SOFTWARE"
            Case UCase("Classes")
                Return "HKEY_LOCAL_MACHINE\SOFTWARE\Classes"
            Case UCase("SYSTEM")
                Return "HKEY_LOCAL_MACHINE\SYSTEM"
            Case UCase("HKUS")
                Return "HKEY_USERS"
            Case UCase("HKCU")
                Return "HKEY_CURRENT_USER"
            Case Else
                Return str
        End Select
    End Function
   
    Private Sub Button10_MouseDown(sender As Object, e As MouseEventArgs) Handles Button10.MouseDown
        ' Pressed and normal states use the plain image and hover uses the move image; MouseMove
        ' sets the hover image only while no mouse button is held, so a press keeps the plain look
        ' while the mouse moves.
        Button10.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub Button10_MouseHover(sender As Object, e As EventArgs) Handles Button10.MouseHover
        Button10.BackgroundImage = GlobalVar.BtnMove
    End Sub

    Private Sub Button10_MouseLeave(sender As Object, e As EventArgs) Handles Button10.MouseLeave
        Button10.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub Button10_MouseMove(sender As Object, e As MouseEventArgs) Handles Button10.MouseMove
        If Control.MouseButtons = MouseButtons.None Then Button10.BackgroundImage = GlobalVar.BtnMove
    End Sub

    Private Sub Button41_MouseDown(sender As Object, e As MouseEventArgs) Handles Button41.MouseDown
        Button41.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub Button41_MouseHover(sender As Object, e As EventArgs) Handles Button41.MouseHover
        Button41.BackgroundImage = GlobalVar.BtnMove
    End Sub

    Private Sub Button41_MouseLeave(sender As Object, e As EventArgs) Handles Button41.MouseLeave
        Button41.BackgroundImage = GlobalVar.BtnNormal
    End Sub

    Private Sub Button41_MouseMove(sender As Object, e As MouseEventArgs) Handles Button41.MouseMove
        If Control.MouseButtons = MouseButtons.None Then Button41.BackgroundImage = GlobalVar.BtnMove
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ' Click and Selected both call SetTabViews, so one tab change can run it twice.
        SetTabViews(TabControl1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Tab 1 shows the backup list with its restore and delete links; tab 0 shows the create screen
    ''' on Panel3. While NowIsRestore or NowIsWorkCreate is 7 it switches back to tab 1 or tab 0 and
    ''' returns. The radio buttons and compression are reset only when Panel3 was hidden, so coming
    ''' back to a visible Panel3 keeps the choices.
    ''' </summary>
    Private Function SetTabViews(ByVal i As Integer) As Integer

        Select Case i
            Case 1
                If NowIsRestore = 7 Then
                    TabControl1.SelectedIndex = 1
                    Exit Function
                End If
                If NowIsWorkCreate = 7 Then
                    TabControl1.SelectedIndex = 0
                    Exit Function
                End If

                ListView1.Visible = True
                LinkLabel1.Visible = True
                LinkLabel3.Visible = True
                Button10.Visible = False
                Label4.Text = LanguageBD(328)
            Case 0
                If NowIsRestore = 7 Then
                    TabControl1.SelectedIndex = 1
                    Exit Function
                End If
                If NowIsWorkCreate = 7 Then
                    TabControl1.SelectedIndex = 0
                    Exit Function
                End If
                Button10.Parent = TabPage2
                Panel2.Parent = TabPage2
                If Panel3.Visible = False Then
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                    CheckBox7.Checked = True
                    Label6.Text = LanguageBD(324)
                End If
                Button10.Visible = False
                Panel3.Visible = True
                Panel2.Visible = False
                Panel4.Visible = False

                Label4.Text = LanguageBD(322)
                Button10.Text = LanguageBD(326)
                IsCurTab = 0
        End Select
    End Function


    ''' <summary>
    ''' Opens the backup ticked in ListView1 for restore (ListView1_ItemCheck keeps at most one
    ''' ticked). Its Type picks Hives (0) or Reg (1), and Count sections from its Backup.inf fill
    ''' ListView2 with every row ticked. Any other Type leaves the operation at -1, and only the
    ''' list view is shown.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim CurOperationForSelectToRestore As Integer = -1 '0 Hives  1 Reg
        Dim DirToFile As String = AppPath() & "Backup\Restore"
        Dim ix As Integer, NameCnt As Integer, CountCNT As Integer
        ListView2.Visible = True
        Label3.Visible = False
        CheckBox8.Visible = False
        CurSelBacupPath = ""

        NameCnt = 0
        For ix = 0 To ListView1.Items.Count - 1
            If ListView1.Items(ix).Checked Then
                If ListView1.Items(ix).SubItems(1).Text = "Hives" Then
                    CurOperationForSelectToRestore = 0
                ElseIf ListView1.Items(ix).SubItems(1).Text = "Reg" Then
                    CurOperationForSelectToRestore = 1
                End If
                ' A missing Count reads as "0", so no rows are added.
                CountCNT = Val(sGetINI(ListView1.Items(ix).Tag & "\Backup.inf", "Inf", "Count", "0"))
                NameCnt = ix
                CurSelBacupPath = ListView1.Items(ix).Tag
                Exit For
            End If
        Next

        If Trim(CurSelBacupPath) = "" Then Exit Sub
        Select Case CurOperationForSelectToRestore

            Case 0      ' Restore Hives
                ListView2.Columns(0).Text = "    " & LanguageBD(311)

                ListView2.Items.Clear()
                For ix = 0 To CountCNT - 1
                    ' Hive rows keep the Type (0 or 1) in Tag, which Button10 case 1 uses to pick
                    ' the root, and the Backup\Restore folder in SubItems(0).Tag, where unpacked
                    ' files and .Old copies go.
                    ListView2.Items.Add(sGetINI(ListView1.Items(NameCnt).Tag & "\Backup.inf", ix.ToString, "Hive", ""), 2)
                    ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                    ListView2.Items(ListView2.Items.Count - 1).SubItems(0).Tag = DirToFile
                    ListView2.Items(ListView2.Items.Count - 1).Tag = sGetINI(ListView1.Items(NameCnt).Tag & "\Backup.inf", ix.ToString, "Type", "")

                    ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                Next

                CurOperationForBTN = 1 ' 0 - SaveHives    1 - Restore Hives     2 - Save Reg   3 - restore reg

                LinkLabel1.Visible = False
                LinkLabel3.Visible = False
                Button10.Visible = True

                Panel2.Visible = True
                Button10.Parent = TabPage1
                Button10.BringToFront()
                Panel2.Parent = TabPage1

                ListView1.Visible = False
                Panel3.Visible = False
                Panel4.Visible = False
                Label4.Text = LanguageBD(329)
                For ix = 0 To ListView2.Items.Count - 1
                    ListView2.Items(ix).Checked = True
                Next
                Button10.Text = LanguageBD(314)
            Case 1

                ListView2.Columns(0).Text = "    " & LanguageBD(313)
                Button10.Visible = True
                ListView2.Items.Clear()
                For ix = 0 To CountCNT - 1
                    ' .reg rows show the full key, but Tag and Name hold the short name: Tag gives
                    ' the file name for RestoreRegs and Name is the key AddItem looks up.
                    ListView2.Items.Add(NormalizeKey(sGetINI(ListView1.Items(NameCnt).Tag & "\Backup.inf", ix.ToString, "Reg", "")), 2)
                    ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(1).Text = ""
                    ListView2.Items(ListView2.Items.Count - 1).Tag = sGetINI(ListView1.Items(NameCnt).Tag & "\Backup.inf", ix.ToString, "Reg", "")
                    ListView2.Items(ListView2.Items.Count - 1).Name = sGetINI(ListView1.Items(NameCnt).Tag & "\Backup.inf", ix.ToString, "Reg", "")
                    ListView2.Items(ListView2.Items.Count - 1).IndentCount = 1
                Next

                CurOperationForBTN = 3 ' 0 - SaveHives    1 - RestoreHives     2 - Save Reg   3 - restore reg
                LinkLabel1.Visible = False
                LinkLabel3.Visible = False
                Button10.Visible = True

                Panel2.Visible = True
                Button10.Parent = TabPage1
                Button10.BringToFront()
                Panel2.Parent = TabPage1

                ListView1.Visible = False
                Panel3.Visible = False
                Panel4.Visible = False
                Label4.Text = LanguageBD(329)
                For ix = 0 To ListView2.Items.Count - 1
                    ListView2.Items(ix).Checked = True
                Next
                Button10.Text = LanguageBD(314)
        End Select
    End Sub


    Private Sub TabPage1_Paint(sender As Object, e As PaintEventArgs) Handles TabPage1.Paint

    End Sub

    Private Sub LinkLabel3_Click1(sender As Object, e As EventArgs) Handles LinkLabel3.Click

    End Sub

    Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        LVSorts(ListView1, ListView1.Columns(e.Column), e.Column)
    End Sub

    ''' <summary>
    ''' Keeps at most one backup ticked: a change to any row clears the tick on every other row.
    ''' </summary>
    Private Sub ListView1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListView1.ItemCheck
        Dim ix As Integer
        For ix = 0 To ListView1.Items.Count - 1
            If Not e.Index = ix Then ListView1.Items(ix).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Deletes the first ticked backup folder with all its contents, but only when its path
    ''' contains \Reg_Backup or \RollBack, and then removes its row.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim ix As Integer
        For ix = 0 To ListView1.Items.Count - 1
            If ListView1.Items(ix).Checked Then
                If InStr(LCase(Replace(ListView1.Items(ix).Tag, "/", "\")), LCase("\Reg_Backup")) <> 0 Or InStr(LCase(Replace(ListView1.Items(ix).Tag, "/", "\")), LCase("\RollBack")) <> 0 Then
                    My.Computer.FileSystem.DeleteDirectory(ListView1.Items(ix).Tag, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    ListView1.Items(ix).Remove()
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Selected
        SetTabViews(TabControl1.SelectedIndex)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub
    Private Sub Button10_GotFocus(sender As Object, e As EventArgs) Handles Button10.GotFocus
        Label4.Focus()
    End Sub

    Private Sub Button41_GotFocus(sender As Object, e As EventArgs) Handles Button41.GotFocus
        Label4.Focus()
    End Sub

End Class
