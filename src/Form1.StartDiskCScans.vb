Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The file types the disk scan looks for, lower-cased: the checked ScanFileTypeList entries
    ''' and the checked [DCUserFileType] keys.
    ''' </summary>
    Dim DCTypes As New List(Of String)

    ''' <summary>
    ''' Scans the locations checked in ScanDiskList into ListView9 through ApiFindF.TempArr9. A call
    ''' while a scan runs stops it instead.
    ''' </summary>
    Public Sub StartDiskCScans()
        ' A location that cannot be read is passed over and the scan goes on with the next one.
        On Error Resume Next
        Me.Focus()
        ' DiskCleanScannStatus 1 means a scan is in progress, and a call in that state acts as the
        ' stop command of Button39. The running walk sees StopSearchFS and ends.
        If DiskCleanScannStatus = 1 Then
            DiskCleanScannStatus = 0
            StopFingFileAndFolder()
            StopIEsEARCH = 1
            Button39.Text = LanguageBD(147)
            NowAutoScanRun1 = False
            Exit Sub
        End If
        NowAutoScanRun1 = True
        DiskCleanScannStatus = 1
        StopSearchFS = 0
        StopIEsEARCH = 0
        Button39.Text = LanguageBD(185)
        ListView9.Items.Clear()
        AllSizeF = 0
        ' TempArr9 always keeps one empty slot at its end, as IEmod.AddData fills it.
        ReDim ApiFindF.TempArr9(0)
        GetIgnore(AppPath() & "Data\FSIgnore.joyo", IgnoredLoad.InMemory, 1)
        Dim i As Integer
        DCTypes.Clear()
        For i = 0 To UBound(ScanFileTypeList)
            If ScanFileTypeCheck(i) = "1" Then DCTypes.Add(LCase(ScanFileTypeList(i)))
        Next
        ' The user's types are stored with ":" where the settings show "=".
        Dim UserTypes() As String = {}
        UserTypes = sGetINIAllKeyInSection(AppPath() & ConfPatch, "DCUserFileType")
        For i = 0 To UBound(UserTypes)
            If sGetINI(AppPath() & ConfPatch, "DCUserFileType", UserTypes(i), "0") = "1" Then DCTypes.Add(LCase(Replace(Trim(UserTypes(i)), ":", "=")))
        Next
        ProgressBar6.Style = ProgressBarStyle.Marquee
        ProgressBar6.Visible = True
        Label26.Visible = True
        ToolStripLabel2.Text = LanguageBD(164) & " 0 | " & GetSize(0)

        Dim WinDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        Dim AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim LocalAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim CommonAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        ' The user's Temp is %TEMP% on Windows; elsewhere GetTempPath reads TMPDIR.
        Dim UserTemp As String = Environ("TEMP")
        If UserTemp = "" Then UserTemp = Path.GetTempPath()
        Dim FireFox As String = AppData & "\Mozilla\Firefox\Profiles"
        Dim Opera As String = AppData & "\Opera Software"
        Dim Safari As String = AppData & "\Apple Computer\Safari"
        Dim Chrome As String = LocalAppData & "\Google\Chrome\User Data"
        Dim Parts() As String
        Dim Ico As Integer
        For i = 0 To UBound(ScanDiskList)
            If DiskCleanScannStatus <> 1 Or StopSearchFS = 1 Then Exit For
            Parts = Split(ScanDiskList(i), "|")
            If Parts(1) = "1" Then
                Label26.Text = Parts(2)
                If Form6.Visible = True Then
                    Form6.Label2.Text = LanguageBD(190) & " " & Parts(2)
                    templbl = Form6.Label2.Text
                End If
                ' The row icons follow the groups of Form14's location tree.
                Select Case i
                    Case 13 To 20 : Ico = 18
                    Case 22 To 31 : Ico = 22
                    Case 33 To 37 : Ico = 20
                    Case 39 To 44 : Ico = 21
                    Case 46 To 52 : Ico = 19
                    Case 53 To 59 : Ico = 23
                    Case Else : Ico = 3
                End Select
                ' Each id names a folder on Windows and, after "|", the files wanted in it: a
                ' Like mask on the path below the folder, or none for the checked file types.
                Select Case Val(Parts(0))
                    Case 5 : ScanFolderDC(WinDir & "\Temp", "", Parts(2), Ico)
                    Case 6 : ScanFolderDC(UserTemp, "", Parts(2), Ico)
                    Case 7 : ScanFolderDC(Environment.GetFolderPath(Environment.SpecialFolder.Recent), "*", Parts(2), Ico)
                    Case 8
                        ScanFolderDC(LocalAppData & "\Microsoft\Windows\WER", "*", Parts(2), Ico)
                        ScanFolderDC(CommonAppData & "\Microsoft\Windows\WER", "*", Parts(2), Ico)
                    Case 9 : ScanFolderDC(WinDir & "\Prefetch", "*.pf", Parts(2), Ico)
                    Case 10 : ScanFolderDC(LocalAppData & "\Microsoft\Windows\Explorer", "*\thumbcache_*.db", Parts(2), Ico)
                    Case 11
                        ScanFolderDC(WinDir & "\Minidump", "*.dmp", Parts(2), Ico)
                        ScanFolderDC(WinDir, "*\memory.dmp", Parts(2), Ico, False)
                    Case 12 : ScanFolderDC(WinDir, "*.log", Parts(2), Ico)
                    Case 13 : ScanFolderDC(WinDir, "*.old", Parts(2), Ico)
                    Case 14 : ScanFolderDC(WinDir, "*.bak", Parts(2), Ico)
                    Case 51 : ScanFolderDC(LocalAppData & "\Mozilla\Firefox\Profiles", "*\cache2\*;*\cache\*", Parts(2), Ico)
                    Case 52 : ScanFolderDC(FireFox, "*\cookies.sqlite*", Parts(2), Ico)
                    Case 53 : ScanFolderDC(FireFox, "*\sessionstore*", Parts(2), Ico)
                    Case 54 : ScanFolderDC(FireFox, "*\downloads.sqlite*", Parts(2), Ico)
                    Case 55 : ScanFolderDC(FireFox, "*\bookmarkbackups\*", Parts(2), Ico)
                    Case 56 : ScanFolderDC(FireFox, "*\formhistory.sqlite*", Parts(2), Ico)
                    Case 57 : ScanFolderDC(FireFox, "*\places.sqlite*", Parts(2), Ico)
                    Case 58 : ScanFolderDC(FireFox, "*\signons.sqlite;*\logins.json;*\key3.db;*\key4.db", Parts(2), Ico)
                    Case 61 : ScanFolderDC(LocalAppData & "\Opera Software", "*\cache\*", Parts(2), Ico)
                    Case 62 : ScanFolderDC(Opera, "*\cookies*", Parts(2), Ico)
                    Case 63 : ScanFolderDC(Opera, "*\download.dat", Parts(2), Ico)
                    Case 64 : ScanFolderDC(Opera, "*\global_history.dat;*\history;*\history-journal;*\visited links", Parts(2), Ico)
                    Case 65 : ScanFolderDC(Opera, "*\vps\*", Parts(2), Ico)
                    Case 66 : ScanFolderDC(Opera, "*\typed_history.xml", Parts(2), Ico)
                    Case 67 : ScanFolderDC(Opera, "*\speeddial.ini", Parts(2), Ico)
                    Case 68 : ScanFolderDC(Opera, "*\icons\*;*\favicons*", Parts(2), Ico)
                    Case 69 : ScanFolderDC(Opera, "*\bookmarks*;*\opera6.adr", Parts(2), Ico)
                    Case 70 : ScanFolderDC(Opera, "*\wand.dat;*\login data*", Parts(2), Ico)
                    Case 81, 82, 83
                        ' The id is the entry type GetURLCache keeps: cache, cookies or history.
                        GetURLCache(ListView9, Parts(0), Ico, Parts(2))
                    Case 84 : ScanFolderDC(LocalAppData & "\Microsoft\Windows\Temporary Internet Files", "*", Parts(2), Ico)
                    Case 85 : ScanFolderDC(LocalAppData & "\Microsoft\Windows", "*\index.dat", Parts(2), Ico)
                    Case 91 : ScanFolderDC(LocalAppData & "\Apple Computer\Safari", "*\cache.db*", Parts(2), Ico)
                    Case 92 : ScanFolderDC(AppData & "\Apple Computer\Safari\Cookies", "*", Parts(2), Ico)
                    Case 93 : ScanFolderDC(Safari, "*\history.plist;*\history.db*", Parts(2), Ico)
                    Case 94 : ScanFolderDC(Safari, "*\bookmarks.plist", Parts(2), Ico)
                    Case 95 : ScanFolderDC(Safari, "*\form values", Parts(2), Ico)
                    Case 96 : ScanFolderDC(AppData & "\Apple Computer\Preferences", "*\keychain.plist", Parts(2), Ico)
                    Case 73 : ScanFolderDC(Chrome, "*\cache\*", Parts(2), Ico)
                    Case 74 : ScanFolderDC(Chrome, "*\cookies*", Parts(2), Ico)
                    Case 75 : ScanFolderDC(Chrome, "*\history*;*\visited links;*\archived history*", Parts(2), Ico)
                    Case 76 : ScanFolderDC(Chrome, "*\current session;*\current tabs;*\last session;*\last tabs", Parts(2), Ico)
                    Case 77 : ScanFolderDC(Chrome, "*\favicons*", Parts(2), Ico)
                    Case 78 : ScanFolderDC(Chrome, "*\bookmarks*", Parts(2), Ico)
                    Case 79 : ScanFolderDC(Chrome, "*\login data*", Parts(2), Ico)
                    Case 100 : ScanFolderDC(AppData & "\Winamp", "*.m3u*", Parts(2), Ico)
                    Case 101 : ScanFolderDC(AppData & "\Skype", "*\chatsync\*", Parts(2), Ico)
                    ' "[#]" keeps Like from reading "#" as a digit.
                    Case 102 : ScanFolderDC(AppData & "\Macromedia\Flash Player", "*\[#]sharedobjects\*;*\macromedia.com\support\flashplayer\sys\*", Parts(2), Ico)
                    Case 103 : ScanFolderDC(LocalAppData & "\Microsoft\Media Player", "*", Parts(2), Ico)
                    Case 104 : ScanFolderDC(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Steam\appcache\httpcache", "*", Parts(2), Ico)
                    Case 105 : ScanFolderDC(AppData & "\uTorrent", "*.old", Parts(2), Ico)
                    Case 106 : ScanFolderDC(CommonAppData & "\Avira\AntiVir Desktop", "*\logfiles\*;*\temp\*", Parts(2), Ico)
                    Case Is > 1000
                        ' A fixed drive: its text starts with the root, as in "C:\DATA".
                        ScanFolderDC(Strings.Left(Parts(2), InStr(Parts(2), "\")), "", Parts(2), Ico)
                End Select
            End If
        Next i
        ' The rows go into the list at once, without the empty last slot of TempArr9.
        Dim Found(UBound(ApiFindF.TempArr9) - 1) As ListViewItem
        Array.Copy(ApiFindF.TempArr9, Found, Found.Length)
        ListView9.Items.AddRange(Found)
        ' Emptied, TempArr9 lets UpdateDCInfo count the list, which a clean shortens.
        ReDim ApiFindF.TempArr9(-1)
        UpdateDCInfo()
        ProgressBar6.Style = ProgressBarStyle.Blocks
        ProgressBar6.Visible = False
        Label26.Visible = False
        DiskCleanScannStatus = 0
        Button39.Text = LanguageBD(147)
        NowAutoScanRun1 = False
    End Sub

    ''' <summary>
    ''' Adds the files below Folder (Root at the first call) that fit Mask to TempArr9. Mask holds
    ''' Like patterns separated by ";" for the lower-cased path below Root, with "\" as separator;
    ''' an empty Mask takes the files whose names end in one of DCTypes. Paths in IgnoreListFS are
    ''' skipped, and with IgnLogFPATH 1 also folders whose name holds "log".
    ''' </summary>
    Private Sub ScanFolderDC(ByVal Root As String, ByVal Mask As String, ByVal Name As String, ByVal Ico As Integer, Optional ByVal Recurse As Boolean = True, Optional ByVal Folder As String = "")
        On Error Resume Next
        If Folder = "" Then Folder = Root
        If StopSearchFS = 1 Or Not Directory.Exists(Folder) Or IgnoredFS(Folder) Then Exit Sub
        Application.DoEvents()
        Dim Hit As Boolean
        ' A folder that cannot be listed leaves the arrays empty.
        Dim Files() As String = {}
        Dim SubFolders() As String = {}
        Files = Directory.GetFiles(Folder)
        SubFolders = Directory.GetDirectories(Folder)
        For Each FileName As String In Files
            If StopSearchFS = 1 Then Exit Sub
            Hit = False
            If Mask = "" Then
                For Each FileType As String In DCTypes
                    ' The dot added in front lets a type such as ".Thumbs.db" match "Thumbs.db".
                    If LCase("." & Path.GetFileName(FileName)).EndsWith(FileType) Then Hit = True
                Next
            Else
                For Each Pattern As String In Split(Mask, ";")
                    If LCase(Replace(Mid(FileName, Len(Root) + 1), "/", "\")) Like Pattern Then Hit = True
                Next
            End If
            If Hit And Not IgnoredFS(FileName) Then
                AddData(ListView9, FileName, New FileInfo(FileName).Length, "", Ico, Name)
                ' AddData marks its rows as URL cache entries; this one is a file.
                ApiFindF.TempArr9(UBound(ApiFindF.TempArr9) - 1).SubItems(1).Tag = Nothing
            End If
        Next
        UpdateDCInfo()
        If Recurse = False Then Exit Sub
        For Each SubFolder As String In SubFolders
            If Not (IgnLogFPATH = 1 And InStr(LCase(Path.GetFileName(SubFolder)), "log") > 0) Then ScanFolderDC(Root, Mask, Name, Ico, True, SubFolder)
        Next
    End Sub

    ''' <summary>
    ''' True when the path holds an entry of the disk ignore list, compared without case.
    ''' </summary>
    Private Function IgnoredFS(ByVal FilePath As String) As Boolean
        If IgnoreListFS Is Nothing Then Return False
        For Each Entry As String In IgnoreListFS
            If Trim(Entry) <> "" And InStr(LCase(Replace(FilePath, "/", "\")), LCase(Trim(Entry))) > 0 Then Return True
        Next
        Return False
    End Function
End Class
