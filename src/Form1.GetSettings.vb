' Loads the main form's startup state and applies it to the form. It first collects fixed drives,
' known system and program folders and the file extensions that the scans use. It then reads saved
' options from the INI file at AppPath() & ConfPatch into the "1"/"0" strings of
' GlobalVar.SettingAPP and related lists, and range-checks numeric options with a fallback. The
' product-key file decides between the registered path and showing Form10. The language is loaded
' before any LanguageBD text is put on labels, and the INI values then drive menus, list views and
' the window layout.
Imports System.IO
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs under On Error Resume Next, so any failing statement is skipped and the method keeps
    ''' going. A bad INI value, a missing array slot or an unready drive leaves that one setting at
    ''' whatever value it already had.
    ''' </summary>
    Private Sub GetSettings()
        On Error Resume Next
        Dim iniR As Long = 0
        Dim MSoft1 As String
        Dim RegString As String
        ' Records the last index of the scan list before drive entries are appended, so later code
        ' can tell where the fixed built-in entries end.
        GlobalVar.DrivePosInListScan = UBound(GlobalVar.ScanDiskList)

        Dim savebinarymax, CountCcКоличество_ядер, savebinaryavx As Integer
        Dim dr As System.IO.DriveInfo
        Dim dinfo As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        Dim FORIN As Integer
        Dim ifd As Integer = 0
        ' Adds one entry per fixed drive in the form "id|0|X:\LABEL", with ids counting up from
        ' 1001. For example, drive "C:\" labelled "Data" gives AllDrv "c:" and the entry
        ' "1001|0|C:\DATA". Non-fixed drives leave their AllDrv slot empty.
        For FORIN = 0 To dinfo.Length - 1
            ReDim Preserve AllDrv(FORIN)
            dr = New System.IO.DriveInfo(dinfo(FORIN).ToString)
            If dr.DriveType = IO.DriveType.Fixed Then
                ' Skips drive names too short to yield the two-character "x:" prefix.
                If Len(dinfo(FORIN).ToString) < 2 Then GoTo nxt
                AllDrv(FORIN) = LCase(Mid(dinfo(FORIN).ToString, 1, 2))
                ifd = ifd + 1
                ReDim Preserve GlobalVar.ScanDiskList(UBound(GlobalVar.ScanDiskList) + 1)
                ' The write index 60 + ifd matches the slot just added only when the list starts
                ' out with 61 slots (0–60). Those slots are the built-in entries filled further
                ' down.
                GlobalVar.ScanDiskList(60 + ifd) = CStr(1000 + ifd) & "|0|" & UCase(AllDrv(FORIN) & "\" & dr.VolumeLabel)
            End If
nxt:
        Next

        ' These resets leave the last slot of each array untouched, because they stop at UBound -
        ' 1. Many option reads below only ever set a slot to "1", so they depend on this earlier
        ' "0".
        For FORIN = 0 To UBound(GlobalVar.SettingAPP) - 1
            GlobalVar.SettingAPP(FORIN) = "0"
        Next
        For FORIN = 0 To UBound(GlobalVar.LanguageList) - 1
            GlobalVar.LanguageList(FORIN) = "0"
        Next
        For FORIN = 0 To UBound(GlobalVar.StartPageList) - 1
            GlobalVar.StartPageList(FORIN) = "0"
        Next
        ' Creates the data, language and backup folders under the application path when they are
        ' missing.
        If Not InitFileEX(AppPath() & "Data") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Data")
        If Not InitFileEX(AppPath() & "Data\Language") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Data\Language")
        If Not InitFileEX(AppPath() & "Backup") Then My.Computer.FileSystem.CreateDirectory(AppPath() & "Backup")
        xx = My.Computer.Screen.WorkingArea.Width
        yy = My.Computer.Screen.WorkingArea.Height
        LoadSoftKeyFirst = 0
        StartUPSoftKeyFirst = 0
        RestoreFirst = 0


        ' Builds the folder list used elsewhere: system dir, Windows dir, both Program Files
        ' folders, fonts, temp and SysWOW64. Folders found under the program roots and in the
        ' registry are appended after index 6.
        ReDim AllPaths(6)
        AllPaths(0) = System.Environment.SystemDirectory
        AllPaths(1) = My.Computer.FileSystem.GetParentPath(System.Environment.SystemDirectory)
        AllPaths(2) = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
        ' This is the other Program Files folder, so "C:\Program Files" pairs with "C:\Program Files (x86)".
        AllPaths(3) = If(System.Environment.Is64BitProcess, System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFilesX86), If(System.Environment.GetEnvironmentVariable("ProgramW6432"), AllPaths(2) & " (x86)"))
        AllPaths(4) = My.Computer.FileSystem.GetParentPath(System.Environment.SystemDirectory) & "\fonts"
        AllPaths(5) = Path.GetTempPath
        AllPaths(6) = My.Computer.FileSystem.GetParentPath(System.Environment.SystemDirectory) & "\SysWOW64"
        ' Keeps a lower-case copy of the system directory, for case-insensitive comparisons
        ' elsewhere.
        SysWinPath = AllPaths(0).ToLower()
        ' Each candidate folder is appended only if InitFileEX2 reports that it exists. ReDim
        ' Preserve grows the array by one slot per path.
        If InitFileEX2(AllPaths(2) & "\Steam\bin\") = True Then
            ReDim Preserve AllPaths(UBound(AllPaths) + 1)
            AllPaths(UBound(AllPaths)) = AllPaths(2) & "\Steam\bin\"
        End If
        If InitFileEX2(AllPaths(3) & "\Steam\bin\") = True Then
            ReDim Preserve AllPaths(UBound(AllPaths) + 1)
            AllPaths(UBound(AllPaths)) = AllPaths(3) & "\Steam\bin\"
        End If
        ' Reads the install path from the per-user hive. Only an iniR of 0 is treated as a usable
        ' result, and blank text is skipped. Forward slashes are turned into backslashes before
        ' the root and its "\bin\" subfolder are added.
        RegString = GetRegValue(RegistryHive.CurrentUser, "Software\Valve\Steam", "SteamPath", iniR)
        MSoft1 = Replace(RegString, "/", "\", 1, -1, CompareMethod.Binary)
        If iniR = 0 Then
            If Len(Trim(MSoft1)) = 0 Then GoTo notstr
            If InitFileEX2(MSoft1) = True Then
                ReDim Preserve AllPaths(UBound(AllPaths) + 1)
                AllPaths(UBound(AllPaths)) = MSoft1
                ReDim Preserve AllPaths(UBound(AllPaths) + 1)
                AllPaths(UBound(AllPaths)) = MSoft1 & "\bin\"
            End If
        End If
notstr:
        ' Same lookup in the machine-wide hive. If both hives hold the same path, it is added
        ' twice.
        RegString = GetRegValue(RegistryHive.LocalMachine, "Software\Valve\Steam", "SteamPath", iniR)
        MSoft1 = Replace(RegString, "/", "\", 1, -1, CompareMethod.Binary)
        If iniR = 0 Then
            If Len(Trim(MSoft1)) = 0 Then GoTo notstr2
            If InitFileEX2(MSoft1) = True Then
                ReDim Preserve AllPaths(UBound(AllPaths) + 1)
                AllPaths(UBound(AllPaths)) = MSoft1
                ReDim Preserve AllPaths(UBound(AllPaths) + 1)
                AllPaths(UBound(AllPaths)) = MSoft1 & "\bin\"
            End If
        End If
notstr2:

        ' File extensions, matched against files found in the folders above.
        ReDim AllEx(8)
        AllEx(0) = ".exe"
        AllEx(1) = ".dll"
        AllEx(2) = ".ocx"
        AllEx(3) = ".sys"
        AllEx(4) = ".drv"
        AllEx(5) = ".tlb"
        AllEx(6) = ".ttf"
        AllEx(7) = ".msc"
        AllEx(8) = ".bin"

        GlobalVar.jb7(0) = "147"
        GlobalVar.jb7(1) = "171"
        GlobalVar.jb7(2) = "195"
        ' Val takes the leading number of the version text, so "6.1" becomes 6. Below version 6,
        ' ListView5 is set to keep its selection visible when it loses focus.
        If Convert.ToInt32(Val(GetOSv())) >= 6 Then
        Else
            ListView5.HideSelection = False
        End If

        LPatch = AppPath() & "Data\ProductKey"
        CurUserSid = GetCurUserSid()
        ' A blank SID is replaced with "\\" so later string building never works with an empty
        ' value.
        If Trim(CurUserSid) = "" Then CurUserSid = "\\"
        ' Holds the enum names of the registry value kinds. The literal fallbacks apply only if
        ' ToString yields blank text.
        MulStr = RegistryValueKind.MultiString.ToString
        If Trim(MulStr) = "" Then
            MulStr = "multistring"
        End If
        ExpandStr = RegistryValueKind.ExpandString.ToString
        If Trim(ExpandStr) = "" Then
            ExpandStr = "ExpandString"
        End If
        GlobalVar.LanguageList(0) = "English [Default]"
        GlobalVar.SettingAPP(51) = "1"
        ' Loads the language file list before the saved language name is read. CurLang falls back
        ' to the default entry when the named .lng file is absent.
        GetLanguage(AppPath() & "\Data\Language")
        Dim winname As String = sGetINI(AppPath() & ConfPatch, "Language", "Name", "English [Default]")
        GlobalVar.SettingAPP(0) = winname

        If InitFileEX(LangPath & "\" & winname & ".lng") Then CurLang = winname & ".lng" Else CurLang = "English [Default]"

        ' SetLanguage must run before any LanguageBD text is used below.
        SetLanguage()
        ' Update checks default to on; anything other than "1" turns them off.
        If sGetINI(AppPath() & ConfPatch, "CheckUPD", "Ver", "1") = "1" Then
            CheckAutoUPDLastVer = 1
            GlobalVar.SettingAPP(2) = "1"
        Else
            CheckAutoUPDLastVer = 0
            GlobalVar.SettingAPP(2) = "0"
        End If
        If sGetINI(AppPath() & ConfPatch, "CheckUPD", "NewFile", "1") = "1" Then
            CheckAutoUPDLastFile = 1
            GlobalVar.SettingAPP(3) = "1"
        Else
            CheckAutoUPDLastFile = 0
            GlobalVar.SettingAPP(3) = "0"
        End If
        ' A missing Email value yields "923", while a present but blank one becomes "850". The
        ' result is appended to the user name as the first argument of both checks below.
        Dim jmin As String = sGetINI(LPatch, "Data", "Email", "923")
        If Trim(jmin) = "" Then jmin = "850"
        ' Registration holds only if all three hold: the first EnumControlsInContainer result is
        ' below the upper bound, the second is above the lower bound, and the key file exists. The
        ' two calls differ only in the default Product key ("0" or "1") used when the key is
        ' missing.
        If EnumControlsInContainer(sGetINI(LPatch, "Data", "UserName", "1") & jmin, sGetINI(LPatch, "Data", "Product key", "0")) < 3.1409851 And EnumControlsInContainer(sGetINI(LPatch, "Data", "UserName", "1") & jmin, sGetINI(LPatch, "Data", "Product key", "1")) > 3.1409251 And initfile(LPatch) Then

            ' The hardware key must also pass. Only then is the user name shown and JFolderScan
            ' set; otherwise the same error state is set as in the unregistered path.
            If CheckHardware(sGetINI(LPatch, "Data", "HardwareKey", ""), sGetINI(LPatch, "Data", "Product key", "")) Then
                HideUserNameToolStripMenuItem.Visible = True
                LinkLabel5.Text = Trim(sGetINI(LPatch, "Data", "UserName", LanguageBD(262)))
                GlobalVar.DeleteItemsErr = False
                JFolderScan = True
            Else
                GlobalVar.DeleteItemsErr = True
                GlobalVar.ScanDeleteItemThisList = -1
                Focus()
                LinkLabel5.Text = LanguageBD(262)
                Form10.ShowDialog(Me)
                Form10.Dispose()
            End If
        Else
            ' In the unregistered path, the value from GetRndNumber(1, 9) picks one of several
            ' changes: a jb7 entry, Label15 or the seventh tab page. Values 1, 4 and 9 change none
            ' of them.
            Dim jb7r As Object = GetRndNumber(1, 9)

            Select Case jb7r
                Case 3
                    GlobalVar.jb7(0) = "145"
                Case 8
                    GlobalVar.jb7(1) = "159"
                Case 7, 5, 6
                    GlobalVar.jb7(2) = "148"
                    Label15.Enabled = False
                Case 2
                    TabControl1.TabPages(6).Enabled = False
            End Select
            GlobalVar.DeleteItemsErr = True
            GlobalVar.ScanDeleteItemThisList = -1
            Focus()
            LinkLabel5.Text = LanguageBD(262)
            Form10.ShowDialog(Me)
            Form10.Dispose()
        End If
        ' Status bar labels start at zero counts.
        ToolStripLabel2.Text = LanguageBD(164) & " 0 | " & GetSize(0)
        ToolStripLabel3.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ToolStripLabel6.Text = LanguageBD(164) & " 0"
        ToolStripLabel5.Text = LanguageBD(164) & " 0"
        ToolStripLabel4.Text = LanguageBD(164) & " 0"
        ToolStripLabel1.Text = LanguageBD(164) & " 0 | " & LanguageBD(162) & " 0"
        ' Leaves SettingAPP(21) holding min(ProcessorCount, 6) as Str text with a leading space.
        ' For example, 8 cores give " 6" and 4 cores give " 4".
        CountCcКоличество_ядер = Environment.ProcessorCount
        For FORIN = 1 To CountCcКоличество_ядер
            GlobalVar.SettingAPP(21) = Str(FORIN)
            If FORIN >= 6 Then Exit For
        Next

        ' Thread values 1–3 are kept; anything else becomes "0". CountCore is that value plus one,
        ' so Thread=2 gives CountCore 3, and invalid input gives 1.
        savebinaryavx = Val(sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "Thread", "0"))
        If savebinaryavx > 0 And savebinaryavx < 4 Then
            GlobalVar.SettingAPP(20) = Str(savebinaryavx)
        Else
            GlobalVar.SettingAPP(20) = "0"
        End If
        CountCore = Val(GlobalVar.SettingAPP(20)) + 1
        ' The start page is accepted only in 1–6, otherwise 0. The search root in the next read is
        ' accepted only in 1–5, otherwise 0.
        savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "StartPage", "Page", "0"))
        If savebinarymax > 0 And savebinarymax < 7 Then
            GlobalVar.SettingAPP(1) = Str(savebinarymax)
        Else
            GlobalVar.SettingAPP(1) = Str(0)
        End If
        savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "SearchInReg", "Root", "2"))
        If savebinarymax > 0 And savebinarymax < 6 Then
            GlobalVar.SettingAPP(35) = Str(savebinarymax)
        Else
            GlobalVar.SettingAPP(35) = "0"
        End If
        ' ShowItems 0–3 sets the two menu checks. Only 1–3 are passed on, so 0 checks both menus
        ' while the list itself is built with mode 2.
        savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "Uninstall", "ShowItems", "2"))
        Select Case savebinarymax
            Case 0
                SystemComponentsToolStripMenuItem.Checked = True
                MicrosoftSoftwareToolStripMenuItem1.Checked = True

            Case 1
                SystemComponentsToolStripMenuItem.Checked = False
                MicrosoftSoftwareToolStripMenuItem1.Checked = False
            Case 2
                SystemComponentsToolStripMenuItem.Checked = False
                MicrosoftSoftwareToolStripMenuItem1.Checked = True
            Case 3
                SystemComponentsToolStripMenuItem.Checked = True
                MicrosoftSoftwareToolStripMenuItem1.Checked = False
        End Select
        If savebinarymax > 0 And savebinarymax < 4 Then
            SetShowAppUnistall(savebinarymax)
        Else
            SetShowAppUnistall(2)
        End If
        ' From version 6 on, views 0–3 are allowed; older systems allow only 0–2 and also hide the
        ' icon view menu items. Out-of-range values fall back to 1.
        If OStype >= 6 Then
            savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "Uninstall", "View", "1"))
            If savebinarymax >= 0 And savebinarymax < 4 Then
                SetLVUninstalView(savebinarymax)
            Else
                SetLVUninstalView(1)
            End If
            ListToolStripMenuItem1.Visible = False
        Else
            savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "Uninstall", "View", "1"))
            If savebinarymax >= 0 And savebinarymax < 3 Then
                SetLVUninstalView(savebinarymax)
            Else
                SetLVUninstalView(1)
            End If
            ListToolStripMenuItem1.Visible = False
            LargeIconToolStripMenuItem1.Visible = False
            SmalIconToolStripMenuItem1.Visible = False
        End If
        ' Each scan category turns on only when the INI holds "1". Its default is "1", so a
        ' missing key enables it.
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "ActiveX/Com", "1") = "1" Then GlobalVar.SettingAPP(4) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "FileType", "1") = "1" Then GlobalVar.SettingAPP(5) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "AppPath", "1") = "1" Then GlobalVar.SettingAPP(6) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "StartUP", "1") = "1" Then GlobalVar.SettingAPP(7) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "SharedDll", "1") = "1" Then GlobalVar.SettingAPP(8) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "Uninstall", "1") = "1" Then GlobalVar.SettingAPP(9) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "HistoryList", "1") = "1" Then GlobalVar.SettingAPP(10) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "StartMenu", "1") = "1" Then GlobalVar.SettingAPP(11) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "Font", "1") = "1" Then GlobalVar.SettingAPP(12) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "Help", "1") = "1" Then GlobalVar.SettingAPP(13) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "Sound", "1") = "1" Then GlobalVar.SettingAPP(14) = "1"
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "DeepScan", "1") = "1" Then GlobalVar.SettingAPP(15) = "1"
        ' These two options also set their own module and global flags, besides the SettingAPP
        ' slot.
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredRemovableDrives", "1") = "1" Then
            IgnRemDrvs = 1
            GlobalVar.SettingAPP(18) = "1"
        End If
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "IgnoredLogPathDS", "1") = "1" Then
            GlobalVar.IgnLogFPATH = 1
            GlobalVar.SettingAPP(55) = "1"

        End If
        ' Backup flags for each tool. A missing key means a backup is made.
        If sGetINI(AppPath() & ConfPatch, "ScanRegSetting", "CreateBackup", "1") = "1" Then GlobalVar.SettingAPP(19) = "1"
        If sGetINI(AppPath() & ConfPatch, "StartUP", "CreateBackup", "1") = "1" Then GlobalVar.SettingAPP(27) = "1"
        If sGetINI(AppPath() & ConfPatch, "Uninstall", "CreateBackup", "1") = "1" Then GlobalVar.SettingAPP(26) = "1"
        If sGetINI(AppPath() & ConfPatch, "Manual", "CreateBackup", "1") = "1" Then GlobalVar.SettingAPP(24) = "1"
        If sGetINI(AppPath() & ConfPatch, "Manual", "CreateBackup1", "1") = "1" Then GlobalVar.SettingAPP(25) = "1"
        If sGetINI(AppPath() & ConfPatch, "History", "CreateBackup", "1") = "1" Then GlobalVar.SettingAPP(23) = "1"


        ' The position in this list is the INI key under [History]. For example, entry 5 is read
        ' from key "5".
        GlobalVar.ScanHistoryList(0) = "Recent Docs"
        GlobalVar.ScanHistoryList(1) = "ComDlg32"
        GlobalVar.ScanHistoryList(2) = "User Assist"
        GlobalVar.ScanHistoryList(3) = "Wallpaper MRU"
        GlobalVar.ScanHistoryList(4) = "Run MRU"
        GlobalVar.ScanHistoryList(5) = "Stream MRU"
        GlobalVar.ScanHistoryList(6) = "Management Console"
        GlobalVar.ScanHistoryList(7) = "MS IE Typed URLs"
        GlobalVar.ScanHistoryList(8) = "MS WMP"
        GlobalVar.ScanHistoryList(9) = "MS Paint"
        GlobalVar.ScanHistoryList(10) = "MS WordPad"
        GlobalVar.ScanHistoryList(11) = "MS Direct X"
        GlobalVar.ScanHistoryList(12) = "MS Word"
        GlobalVar.ScanHistoryList(13) = "MS Excel"
        GlobalVar.ScanHistoryList(14) = "MS Power Point"
        GlobalVar.ScanHistoryList(15) = "Acrobat Reader"
        GlobalVar.ScanHistoryList(16) = "Foxit Reader"
        GlobalVar.ScanHistoryList(17) = "WinZip"
        GlobalVar.ScanHistoryList(18) = "XnView"
        GlobalVar.ScanHistoryList(19) = "Xara Xtreme"
        GlobalVar.ScanHistoryList(20) = "Power Arhiver"
        GlobalVar.ScanHistoryList(21) = "Adobe Dreamweaver"
        GlobalVar.ScanHistoryList(22) = "Adobe Flash"
        GlobalVar.ScanHistoryList(23) = "Adobe InDesign"
        GlobalVar.ScanHistoryList(24) = "Adobe  Fireworks"
        GlobalVar.ScanHistoryList(25) = "Adobe Illustrator"
        GlobalVar.ScanHistoryList(26) = "Adobe Fotoshop"
        GlobalVar.ScanHistoryList(27) = "Adobe LiveCycle Designer"
        GlobalVar.ScanHistoryList(28) = "PhotoImpact X3"
        GlobalVar.ScanHistoryList(29) = "Real Player"
        GlobalVar.ScanHistoryList(30) = "Axialis IconWorkshop"
        GlobalVar.ScanHistoryList(31) = "MS Visual Studio"
        GlobalVar.ScanHistoryList(32) = "WinRAR"
        GlobalVar.ScanHistoryList(33) = "HyperSnap"

        ' This reset covers every slot, including the last, so unchecked history items end up "0".
        For FORIN = 0 To UBound(GlobalVar.ScanHistoryCheck)
            GlobalVar.ScanHistoryCheck(FORIN) = "0"
        Next
        For FORIN = 0 To UBound(GlobalVar.ScanHistoryList)
            ' Entry 2 defaults to off; every other history item defaults to on.
            If FORIN = 2 Then
                If sGetINI(AppPath() & ConfPatch, "History", FORIN.ToString, "0") = "1" Then GlobalVar.ScanHistoryCheck(FORIN) = "1"
            Else
                If sGetINI(AppPath() & ConfPatch, "History", FORIN.ToString, "1") = "1" Then GlobalVar.ScanHistoryCheck(FORIN) = "1"
            End If
        Next

        If sGetINI(AppPath() & ConfPatch, "DiskCleaner", "MoveToRecycleBin", "0") = "1" Then
            GlobalVar.SettingAPP(22) = "1"
        Else
            GlobalVar.SettingAPP(22) = "0"
        End If
        ' Built-in cleaner entries in the form "id|defaultState|label". The numeric id is the INI
        ' key under [DiskCleaner], and state 1 means checked. Index 60 is the slot that the drive
        ' entries follow.
        GlobalVar.ScanDiskList(0) = "1|1|Система"
        GlobalVar.ScanDiskList(1) = "5|1|Windows Temp"
        GlobalVar.ScanDiskList(2) = "6|1|User Temp"
        GlobalVar.ScanDiskList(3) = "7|1|Recent file"
        GlobalVar.ScanDiskList(4) = "8|1|Errors reporting"
        GlobalVar.ScanDiskList(5) = "9|0|Prefetch folder"
        GlobalVar.ScanDiskList(6) = "10|0|Thumbs cache"
        GlobalVar.ScanDiskList(7) = "11|1|Memory dump"
        GlobalVar.ScanDiskList(8) = "12|1|Log files"
        GlobalVar.ScanDiskList(9) = "13|1|Old files"
        GlobalVar.ScanDiskList(10) = "14|1|Bak files"
        GlobalVar.ScanDiskList(11) = "3|1|Программы"
        GlobalVar.ScanDiskList(12) = "50|0|Mozilla Firefox"
        GlobalVar.ScanDiskList(13) = "51|1|Cache"
        GlobalVar.ScanDiskList(14) = "52|1|Cookies"
        GlobalVar.ScanDiskList(15) = "53|1|Session"
        GlobalVar.ScanDiskList(16) = "54|1|Download History"
        GlobalVar.ScanDiskList(17) = "55|1|Backup Bookmarks"
        GlobalVar.ScanDiskList(18) = "56|1|Saved Form Informations"
        GlobalVar.ScanDiskList(19) = "57|0|Bookmarks & History visits"
        GlobalVar.ScanDiskList(20) = "58|0|Passwords"
        GlobalVar.ScanDiskList(21) = "60|0|Opera"
        GlobalVar.ScanDiskList(22) = "61|1|Cache"
        GlobalVar.ScanDiskList(23) = "62|1|Cookies"
        GlobalVar.ScanDiskList(24) = "63|1|Download History"
        GlobalVar.ScanDiskList(25) = "64|1|History Visits"
        GlobalVar.ScanDiskList(26) = "65|1|Search in History"
        GlobalVar.ScanDiskList(27) = "66|1|Adress Panel History"
        GlobalVar.ScanDiskList(28) = "67|0|Speed Dial"
        GlobalVar.ScanDiskList(29) = "68|0|Icon Cache"
        GlobalVar.ScanDiskList(30) = "69|0|Bookmarks"
        GlobalVar.ScanDiskList(31) = "70|0|Passwords"
        GlobalVar.ScanDiskList(32) = "80|0|Internet Explorer"
        GlobalVar.ScanDiskList(33) = "81|1|Cache"
        GlobalVar.ScanDiskList(34) = "82|1|Cookies"
        GlobalVar.ScanDiskList(35) = "83|1|History Visits"
        GlobalVar.ScanDiskList(36) = "84|1|Temporary Internet Files"
        GlobalVar.ScanDiskList(37) = "85|1|Others Index.dat"
        GlobalVar.ScanDiskList(38) = "90|0|Apple Safari"
        GlobalVar.ScanDiskList(39) = "91|1|Cache"
        GlobalVar.ScanDiskList(40) = "92|1|Cookies"
        GlobalVar.ScanDiskList(41) = "93|1|History"
        GlobalVar.ScanDiskList(42) = "94|0|Bookmarks"
        GlobalVar.ScanDiskList(43) = "95|0|Saved Form Informations"
        GlobalVar.ScanDiskList(44) = "96|0|Passwords"
        GlobalVar.ScanDiskList(45) = "72|0|Google Chrome"
        GlobalVar.ScanDiskList(46) = "73|1|Cache"
        GlobalVar.ScanDiskList(47) = "74|1|Cookies"
        GlobalVar.ScanDiskList(48) = "75|1|History"
        GlobalVar.ScanDiskList(49) = "76|1|Session"
        GlobalVar.ScanDiskList(50) = "77|0|Favicons cache"
        GlobalVar.ScanDiskList(51) = "78|0|Bookmarks"
        GlobalVar.ScanDiskList(52) = "79|0|Passwords"
        GlobalVar.ScanDiskList(53) = "100|0|Winamp"
        GlobalVar.ScanDiskList(54) = "101|0|Skype"
        GlobalVar.ScanDiskList(55) = "102|0|Adobe Flash Player"
        GlobalVar.ScanDiskList(56) = "103|0|WM Player"
        GlobalVar.ScanDiskList(57) = "104|0|Steam"
        GlobalVar.ScanDiskList(58) = "105|0|uTorrent"
        GlobalVar.ScanDiskList(59) = "106|0|Avira Antivirus"
        GlobalVar.ScanDiskList(60) = "4|0|Диски"

        ' ScanDiskDef keeps the built-in defaults, drive entries included, before saved states
        ' overwrite the list. Only an INI value of exactly "1" or "0" changes an entry. For
        ' example, "9|0|Prefetch folder" becomes "9|1|Prefetch folder" when key "9" holds "1".
        ReDim Preserve GlobalVar.ScanDiskDef(UBound(GlobalVar.ScanDiskList))
        Dim x1 As String
        Dim SplitX() As String
        For FORIN = 0 To UBound(GlobalVar.ScanDiskList)
            GlobalVar.ScanDiskDef(FORIN) = GlobalVar.ScanDiskList(FORIN)
            SplitX = Split(GlobalVar.ScanDiskList(FORIN), "|")
            x1 = sGetINI(AppPath() & ConfPatch, "DiskCleaner", SplitX(0), SplitX(1))
            Select Case x1
                Case "1"
                    GlobalVar.ScanDiskList(FORIN) = SplitX(0) & "|1|" & SplitX(2)
                Case "0"
                    GlobalVar.ScanDiskList(FORIN) = SplitX(0) & "|0|" & SplitX(2)
            End Select
        Next


        ' Junk file patterns. Their on/off state is stored under key 10000 + index.
        GlobalVar.ScanFileTypeList(0) = ".tmp"
        GlobalVar.ScanFileTypeList(1) = ".old"
        GlobalVar.ScanFileTypeList(2) = ".dmp"
        GlobalVar.ScanFileTypeList(3) = ".bak"
        GlobalVar.ScanFileTypeList(4) = ".log"
        GlobalVar.ScanFileTypeList(5) = ".log.txt"
        GlobalVar.ScanFileTypeList(6) = ".chk"
        GlobalVar.ScanFileTypeList(7) = ".gid"
        GlobalVar.ScanFileTypeList(8) = ".Thumbs.db"
        GlobalVar.ScanFileTypeList(9) = ".temp"
        GlobalVar.ScanFileTypeList(10) = "file_id.diz"
        GlobalVar.ScanFileTypeList(11) = "mscreate.dir"
        GlobalVar.ScanFileTypeList(12) = ".err"
        GlobalVar.ScanFileTypeList(13) = ".~res"
        GlobalVar.ScanFileTypeList(14) = ".~flb"
        GlobalVar.ScanFileTypeList(15) = ".$$$"
        GlobalVar.ScanFileTypeList(16) = ".---"
        GlobalVar.ScanFileTypeList(17) = ".___"
        For FORIN = 0 To UBound(GlobalVar.ScanFileTypeCheck)
            GlobalVar.ScanFileTypeCheck(FORIN) = "0"
        Next
        ' The first three patterns default to on and the rest to off. For example, ".bak" at index
        ' 3 is read from key "10003" with default "0".
        For FORIN = 0 To UBound(GlobalVar.ScanFileTypeList)
            If FORIN <= 2 Then
                If sGetINI(AppPath() & ConfPatch, "DiskCleaner", (FORIN + 10000).ToString, "1") = "1" Then GlobalVar.ScanFileTypeCheck(FORIN) = "1"
            Else
                If sGetINI(AppPath() & ConfPatch, "DiskCleaner", (FORIN + 10000).ToString, "0") = "1" Then GlobalVar.ScanFileTypeCheck(FORIN) = "1"
            End If
        Next
        ' Registry search options. Expand-string, string, key-name and value-name search default
        ' to on.
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchBynary", "0") = "1" Then GlobalVar.SettingAPP(36) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchMultyString", "0") = "1" Then GlobalVar.SettingAPP(37) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchExpandString", "1") = "1" Then GlobalVar.SettingAPP(38) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchQWord", "0") = "1" Then GlobalVar.SettingAPP(39) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchDWord", "0") = "1" Then GlobalVar.SettingAPP(40) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchString", "1") = "1" Then GlobalVar.SettingAPP(41) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchInKey", "1") = "1" Then GlobalVar.SettingAPP(42) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchInValName", "1") = "1" Then GlobalVar.SettingAPP(43) = "1"
        If sGetINI(AppPath() & ConfPatch, "SearchInReg", "SearchWholeWords", "0") = "1" Then GlobalVar.SettingAPP(44) = "1"
        ComboBox10.SelectedIndex = 0
        ' When saveBackUpinOneJ is not 1, the error flag is set and Form10 is shown, even if it
        ' was already shown above.
        If saveBackUpinOneJ = 1 Then GoTo nnest
        GlobalVar.DeleteItemsErr = True
        Focus()
        Form10.ShowDialog(Me)
        Form10.Dispose()
nnest:

        If sGetINI(AppPath() & ConfPatch, "OneClick", "JRC", "1") = "1" Then GlobalVar.SettingAPP(28) = "1"
        If sGetINI(AppPath() & ConfPatch, "OneClick", "JDC", "1") = "1" Then GlobalVar.SettingAPP(29) = "1"
        If sGetINI(AppPath() & ConfPatch, "OneClick", "JHC", "1") = "1" Then GlobalVar.SettingAPP(30) = "1"
        ' The auto-delete delay is kept only in 0–180 seconds, otherwise 10. The rescan count in
        ' the next read is kept only in 0–3, otherwise 2.
        savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "OneClick", "SecToADel", "10"))
        If savebinarymax >= 0 And savebinarymax <= 180 Then
            savebinarymax = savebinarymax
        Else
            savebinarymax = 10
        End If
        GlobalVar.SettingAPP(33) = Str(savebinarymax)
        savebinarymax = 2
        savebinarymax = Val(sGetINI(AppPath() & ConfPatch, "OneClick", "MaxReScan", "2"))
        If savebinarymax >= 0 And savebinarymax <= 3 Then
            savebinarymax = savebinarymax
        Else
            savebinarymax = 2
        End If
        GlobalVar.SettingAPP(34) = Str(savebinarymax)
        ' One-click auto delete and auto rescan default to off.
        If sGetINI(AppPath() & ConfPatch, "OneClick", "AutoDel", "0") = "1" Then
            GlobalVar.SettingAPP(31) = "1"
        End If
        If sGetINI(AppPath() & ConfPatch, "OneClick", "AutoReScan", "0") = "1" Then GlobalVar.SettingAPP(32) = "1"

        ' The link labels are moved into the title picture boxes, so their positions are measured
        ' from the picture box. LinkLabel3 is then right-aligned 10 pixels from its edge.
        LinkLabel1.Parent = PictureBox1
        LinkLabel3.Parent = PictureBox3
        LinkLabel4.Parent = PictureBox3
        LinkLabel5.Parent = PictureBox3
        LinkLabel6.Parent = PictureBox3
        LinkLabel3.Left = PictureBox3.Width - LinkLabel3.Width - 10
        LinkLabel6.Left = LinkLabel6.Left + XPsize
        ' Panel1 is sized to cover the tab control, and the tab control's left edge is saved in
        ' TabLeftJ. The window then gets its fixed default and minimum size of 948×542.
        Panel1.Width = TabControl1.Width
        Panel1.Height = TabControl1.Height
        TabLeftJ = TabControl1.Left
        Width = 948
        Height = 542
        MinimumSize = New Drawing.Size(948, 542)
        If sGetINI(AppPath() & ConfPatch, "UI", "ShowUname", "1") = "0" Then
            GlobalVar.SettingAPP(45) = "0"
            HideUserNameToolStripMenuItem.Checked = False
            LinkLabel5.Visible = False
        Else
            GlobalVar.SettingAPP(45) = "1"
            HideUserNameToolStripMenuItem.Checked = True
        End If
        ' The window is centred at the default size first, so it stays centred when a saved size
        ' is rejected.
        CenterToScreen()
        If sGetINI(AppPath() & ConfPatch, "UI", "SaveWinS", "1") = "1" Then

            GlobalVar.SettingAPP(46) = "1"
            SaveWindowSizeToolStripMenuItem.Checked = True

            ' A saved size is applied only if both sides are smaller than the primary screen and
            ' at least the minimum. For example, 1024×700 on a 1920×1080 screen is applied and
            ' re-centred, while 800×600 keeps 948×542.
            Dim WinWight As Integer = Val(sGetINI(AppPath() & ConfPatch, "UI", "WinSW", "0"))
            Dim WinHight As Integer = Val(sGetINI(AppPath() & ConfPatch, "UI", "WinSH", "0"))
            If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > WinWight Then
                If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height > WinHight Then
                    If WinWight < Me.MinimumSize.Width Then GoTo NotLess
                    If WinHight < Me.MinimumSize.Height Then GoTo NotLess
                    Width = WinWight
                    Height = WinHight
                    CenterToScreen()
                    GoTo nnextwet
NotLess:
                    ' Values that fail the minimum land here, and only the pair -1, -1 maximizes
                    ' the window.
                    If WinWight = -1 Then If WinHight = -1 Then Me.WindowState = FormWindowState.Maximized
                End If
            End If
nnextwet:
        Else
            GlobalVar.SettingAPP(46) = "0"
            SaveWindowSizeToolStripMenuItem.Checked = False
        End If
        ' Both branches move the tab control up 35 pixels and make it 35 taller. Hiding the title
        ' images shows the menu strip instead and hides the name, about and separator items that
        ' belong to the title area.
        If sGetINI(AppPath() & ConfPatch, "UI", "ShowTitle", "1") = "0" Then
            GlobalVar.SettingAPP(47) = "0"
            ShowTitleImageToolStripMenuItem.Checked = False
            PictureBox1.Visible = False
            PictureBox3.Visible = False
            MenuStrip1.Visible = True
            TabControl1.Top = TabControl1.Top - 35
            TabControl1.Height = TabControl1.Height + 35
            HideUserNameToolStripMenuItem.Visible = False
            AboutToolStripMenuItem.Visible = False
            ToolStripSeparator9.Visible = False
        Else
            GlobalVar.SettingAPP(47) = "1"
            ShowTitleImageToolStripMenuItem.Checked = True
            MenuStrip1.Visible = False
            PictureBox1.Visible = True
            PictureBox3.Visible = True
            TabControl1.Top = TabControl1.Top - 35
            TabControl1.Height = TabControl1.Height + 35
        End If
        If sGetINI(AppPath() & ConfPatch, "UI", "ShowStatusB", "1") = "1" Then
            GlobalVar.SettingAPP(48) = "1"
            ShowStatusBarToolStripMenuItem.Checked = True
            StatusStrip1.Visible = True
        Else
            GlobalVar.SettingAPP(48) = "0"
            ShowStatusBarToolStripMenuItem.Checked = False
            StatusStrip1.Visible = False
        End If
        ' SetBtnPos runs only when buttons are not shown above the tab pages.
        If sGetINI(AppPath() & ConfPatch, "UI", "ShowBtnTop", "1") = "1" Then
            GlobalVar.SettingAPP(49) = "1"
            ShowButtonAboveTabpageToolStripMenuItem.Checked = True
        Else
            GlobalVar.SettingAPP(49) = "0"
            ShowButtonAboveTabpageToolStripMenuItem.Checked = False
            SetBtnPos()
        End If
        If sGetINI(AppPath() & ConfPatch, "UI", "ChangeImageDC", "1") = "1" Then
            GlobalVar.SettingAPP(52) = "1"
        Else
            GlobalVar.SettingAPP(52) = "0"
        End If
        If sGetINI(AppPath() & ConfPatch, "UI", "OneIcon", "0") = "1" Then
            GlobalVar.SettingAPP(53) = "1"
        Else
            GlobalVar.SettingAPP(53) = "0"
        End If
        ' The header image and button style strings are passed through as stored, without range
        ' checks.
        GlobalVar.SettingAPP(50) = sGetINI(AppPath() & ConfPatch, "UI", "ImageH", "0")
        SetHeaders(GlobalVar.SettingAPP(50))
        GlobalVar.SettingAPP(54) = sGetINI(AppPath() & ConfPatch, "UI", "BtnStyle", "0")
        SetButtons(GlobalVar.SettingAPP(54))

    End Sub


End Class
