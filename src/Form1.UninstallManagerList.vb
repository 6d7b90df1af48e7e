' Builds and manages the list of uninstall entries found by a registry search. For each hit,
' SearchFound reads the key's values, falls back to installer product keys for a missing command,
' name or icon, and adds the icon to two image lists. It then stores a delimited record in
' VirtualLVUninstallM, keyed by the full key path. ListView5 items use the same path as their
' Name, which lets Timer2, the double-click handler and the selection handler map items back to
' registry keys and records. The remaining handlers switch views, sort, run the selected uninstall
' command and filter the list through WorkUnistalShow.
Imports System.Math
Imports System.IO
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per search hit and adds at most one record. Because of On Error Resume Next, a
    ''' statement that fails is skipped, so a variable it would have set keeps its earlier value.
    ''' For example, a failed ParseExact leaves Sdate unchanged.
    ''' </summary>
    Private Sub VMRegUnistallManagers_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegUnistallManagers.SearchFound
        On Error Resume Next
        Dim DisplayIconPath As String = ""
        Dim GetValue As String
        Dim iReturnErrorSelStorm As Integer = 0
        Dim i As Integer
        Dim Root As ERegistryPossibleRoots
        Dim LastKeyPath As String
        Dim NaIme As String = ""
        Dim PathOuns As String = ""
        Dim Pabusher As String = ""
        Dim Scpath As String = ""
        Dim Sdate As String = ""
        Dim Ssize As String = ""
        Dim Sversion As String = ""
        Dim sSybs As String = "0"
        Dim flagIcon As Integer = 0
        Dim flagDesplayNaIme As Integer = 0
        Dim NomPosition As Integer = 0
        Dim FlagIsFoundByProductid As Integer = 0
        Dim FoundedKey As String = ""
        Dim rkn As Microsoft.Win32.RegistryHive
        ' Only these two hive names are mapped, and both sides are lowercased, so the match
        ' ignores case. Root is used for key checks, while rkn is used for value reads.
        Select Case LCase(sRootKey)
            Case LCase("HKEY_LOCAL_MACHINE")
                Root = ERegistryPossibleRoots.HKEY_LOCALE_MACHINE
                rkn = Microsoft.Win32.RegistryHive.LocalMachine
            Case LCase("HKEY_CURRENT_USER")
                Root = ERegistryPossibleRoots.HKEY_CURRENT_USER
                rkn = Microsoft.Win32.RegistryHive.CurrentUser
        End Select
        ' The last segment of the key path is the fallback display name when DisplayName is empty
        ' or missing.
        LastKeyPath = GetLastKeyInPath(sKey)
        ' A key that no longer exists produces no record and no icon.
        If CheckKeyExist(Root, sKey) = True Then
            DisplayIconPath = ""
            Dim Sicon As String = ""
            ' Each value below is used only when GetRegValue leaves iReturnErrorSelStorm at 0 and
            ' does not return the "vErrorV64/32_NoName" text. Otherwise the variable keeps its
            ' initial empty or "0" value.
            GetValue = GetRegValue(rkn, sKey, "UninstallString", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        PathOuns = ""
                    Else
                        PathOuns = GetValue
                        ' The uninstall command also gives a candidate icon path. When CorectStr
                        ' reports two paths with its sentinel, the second path from
                        ' GetSecondFilePath is used instead.
                        Sicon = CorectStr(GetValue)
                        If Sicon = "vErrorV32_64TwoPathFound" Then
                            Sicon = CorectStr(GetSecondFilePath(GetValue))
                        End If
                    End If
                Else
                    PathOuns = ""
                End If
            End If
            DisplayIconPath = ""
            ' Icon precedence works as follows. A DisplayIcon path that passes InitFileEX wins.
            ' Otherwise the candidate from the uninstall command is kept only if it passes
            ' InitFileEX, and is cleared if it fails. flagIcon = 1 records that the chosen path
            ' passed the check.
            GetValue = GetRegValue(rkn, sKey, "DisplayIcon", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    If Trim(GetValue) = "" Then
                        If Sicon <> "" Then
                            If InitFileEX(Sicon) = True Then
                                Sicon = Sicon
                                flagIcon = 1
                            Else
                                Sicon = ""
                            End If
                        End If
                    Else
                        DisplayIconPath = CorectStr(GetValue)
                        If InitFileEX(DisplayIconPath) = True Then
                            Sicon = DisplayIconPath
                            flagIcon = 1
                        Else
                            If Sicon <> "" Then
                                If InitFileEX(Sicon) = True Then
                                    Sicon = Sicon
                                    flagIcon = 1
                                Else
                                    Sicon = ""
                                End If
                            End If
                        End If
                    End If
                Else
                    If Sicon <> "" Then
                        If InitFileEX(Sicon) = True Then
                            Sicon = Sicon
                            flagIcon = 1
                        Else
                            Sicon = ""
                        End If
                    End If
                End If
            End If
            DisplayIconPath = ""
            ' flagDesplayNaIme becomes 1 whenever the DisplayName value was read, even if it is
            ' empty. Later steps use 0 to mean the entry had no usable DisplayName value.
            GetValue = GetRegValue(rkn, sKey, "DisplayName", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        flagDesplayNaIme = 1
                        NaIme = LastKeyPath
                    Else
                        flagDesplayNaIme = 1
                        NaIme = Trim(GetValue)
                    End If
                Else
                    NaIme = LastKeyPath
                End If
            End If
            GetValue = GetRegValue(rkn, sKey, "Publisher", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        Pabusher = ""
                    Else
                        Pabusher = GetValue
                    End If
                Else
                    Pabusher = ""
                End If
            End If
            ' The raw value is kept here. It is copied to Scpath and formatted as a size further
            ' down.
            GetValue = GetRegValue(rkn, sKey, "EstimatedSize", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        Ssize = ""
                    Else
                        Ssize = GetValue
                    End If
                Else
                    Ssize = ""
                End If
            End If
            GetValue = GetRegValue(rkn, sKey, "DisplayVersion", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        Sversion = ""
                    Else
                        Sversion = GetValue
                    End If
                Else
                    Sversion = ""
                End If
            End If
            ' A stored InstallDate is parsed as eight digits in yyyyMMdd order. An empty or
            ' missing value falls back to the key's last-write time, which RegAPI returns in
            ' "yyyy.M.d" form. The DateTime result is converted to text when it is assigned to the
            ' String Sdate.
            GetValue = GetRegValue(rkn, sKey, "InstallDate", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        Sdate = (DateTime.ParseExact(RegAPI.GetLastTimeRegKey(rkn, sKey).Trim, "yyyy.M.d", Nothing))
                    Else
                        Sdate = (DateTime.ParseExact(GetValue.Trim, "yyyyMMdd", Nothing))
                    End If
                Else
                    Sdate = (DateTime.ParseExact(RegAPI.GetLastTimeRegKey(rkn, sKey).Trim, "yyyy.M.d", Nothing))
                End If
            End If
            ' If the parse above failed, for example because the stored value was not eight
            ' digits, Sdate is still empty and the last-write time is used instead.
            If Len(Sdate.Trim) = 0 Then
                Sdate = (DateTime.ParseExact(RegAPI.GetLastTimeRegKey(rkn, sKey).Trim, "yyyy.M.d", Nothing))
            End If
            ' sSybs starts as the SystemComponent text and is stored as the ninth record field.
            ' The NoRemove and ParentKeyName checks below can only change it while it is still
            ' "0".
            GetValue = GetRegValue(rkn, sKey, "SystemComponent", iReturnErrorSelStorm)
            If iReturnErrorSelStorm = 0 Then
                If GetValue <> "vErrorV64/32_NoName" Then
                    Dim trimmedValue As String = Trim(GetValue)
                    If trimmedValue = "" Then
                        sSybs = "0"
                    Else
                        sSybs = Trim(GetValue)
                    End If
                Else
                    sSybs = "0"
                End If
            End If
            If sSybs = "0" Then
                If PathOuns = "" Then
                    ' NoRemove is consulted only for entries that have no uninstall command.
                    GetValue = GetRegValue(rkn, sKey, "NoRemove", iReturnErrorSelStorm)
                    If iReturnErrorSelStorm = 0 Then
                        If GetValue <> "vErrorV64/32_NoName" Then
                            Dim trimmedValue As String = Trim(GetValue)
                            If trimmedValue = "" Then
                                sSybs = "0"
                            Else
                                sSybs = Trim(GetValue)
                            End If
                        Else
                            sSybs = "0"
                        End If
                    End If
                End If
            End If
            If sSybs = "0" Then
                ' Any non-empty ParentKeyName sets the flag to "1", whatever the text is.
                GetValue = GetRegValue(rkn, sKey, "ParentKeyName", iReturnErrorSelStorm)
                If iReturnErrorSelStorm = 0 Then
                    If GetValue <> "vErrorV64/32_NoName" Then
                        Dim trimmedValue As String = Trim(GetValue)
                        If trimmedValue = "" Then
                            sSybs = "0"
                        Else
                            sSybs = "1"
                        End If
                    Else
                        sSybs = "0"
                    End If
                End If
            End If
            If PathOuns = "" Then
                ' Looks up the product key under each INSTALERD base, stopping at the first base
                ' where the InstallProperties key exists, even if LocalPackage cannot be read
                ' there. The bound UBound - 2 leaves the last two array entries out of the search.
                Dim i2 As Integer = UBound(INSTALERD) - 2
                For i = 0 To i2
                    If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, INSTALERD(i) & "\Products\" & decodeMSI(GetLastKeyInPath(sKey)) & "\InstallProperties") = True Then
                        GetValue = GetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, INSTALERD(i) & "\Products\" & decodeMSI(GetLastKeyInPath(sKey)) & "\InstallProperties", "LocalPackage", iReturnErrorSelStorm)
                        If iReturnErrorSelStorm = 0 Then
                            If GetValue <> "vErrorV64/32_NoName" Then
                                ' The LocalPackage path stands in for the missing uninstall
                                ' command. FoundedKey is recorded only when no DisplayName was
                                ' read, so only that case takes the name from InstallProperties.
                                PathOuns = GetValue
                                If flagDesplayNaIme = 0 Then
                                    FlagIsFoundByProductid = 1
                                    FoundedKey = INSTALERD(i) & "\Products\" & decodeMSI(GetLastKeyInPath(sKey)) & "\InstallProperties"
                                End If
                            End If
                        End If
                        Exit For
                    End If
                Next
            End If
            ' With no DisplayName read, the name comes from the product's InstallProperties key
            ' when one was found. Otherwise, if the command contains "InstallShield Installation
            ' Information", it comes from that product's Version.ini.
            If FlagIsFoundByProductid = 1 Then
                If Len(FoundedKey) > 0 Then
                    GetValue = GetRegValue(Microsoft.Win32.RegistryHive.LocalMachine, FoundedKey, "DisplayName", iReturnErrorSelStorm)
                    If iReturnErrorSelStorm = 0 Then
                        If GetValue <> "vErrorV64/32_NoName" Then
                            Dim trimmedValue As String = Trim(GetValue)
                            If trimmedValue = "" Then
                                NaIme = LastKeyPath
                            Else
                                NaIme = Trim(GetValue)
                            End If
                        Else
                            NaIme = LastKeyPath
                        End If
                    End If
                End If
            Else
                If flagDesplayNaIme = 0 Then
                    ' Both sides are lowercased, so the folder name matches in any case.
                    If InStr(PathOuns.ToLower, "InstallShield Installation Information".ToLower) <> 0 Then
                        GetValue = GetRegValue(rkn, sKey, "ProductGuid", iReturnErrorSelStorm)
                        If iReturnErrorSelStorm = 0 Then
                            If GetValue <> "vErrorV64/32_NoName" Then
                                Dim trimmedValue As String = Trim(GetValue)
                                If trimmedValue = "" Then
                                Else
                                    If InitFileEX(AllPaths(3) & "\InstallShield Installation Information\" & GetValue & "\Version.ini") = True Then
                                        ' The current NaIme is passed as the default, so a missing
                                        ' SoftwareFriendlyName keeps the name already chosen.
                                        NaIme = Trim(Iniwork.sGetINI(AllPaths(3) & "\InstallShield Installation Information\" & GetValue & "\Version.ini", "Version", "SoftwareFriendlyName", NaIme))
                                        sSybs = "1"
                                    End If
                                End If
                            Else
                            End If
                        End If
                    End If
                End If
            End If
            ' The icon fallbacks run in order and stop at the first file that passes InitFileEX.
            ' The order is: ProductIcon under the HKCU installer products key, then under HKCR,
            ' then for MsiExec commands the ARPPRODUCTICON.EXE file and the same two registry
            ' keys, keyed by the text from CorectIstallerMSI.
            If flagIcon = 0 Then
                If InitKey(ERegistryPossibleRoots.HKEY_CURRENT_USER, "Software\Microsoft\Installer\Products\" & decodeMSI(GetLastKeyInPath(sKey))) = True Then
                    GetValue = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Microsoft\Installer\Products\" & decodeMSI(GetLastKeyInPath(sKey)), "ProductIcon", iReturnErrorSelStorm)
                    If iReturnErrorSelStorm = 0 Then
                        If GetValue <> "vErrorV64/32_NoName" Then
                            Sicon = CorectStr(GetValue)
                            If InitFileEX(Sicon) = True Then
                                flagIcon = 1
                            End If
                        End If
                    End If
                End If
            End If
            If flagIcon = 0 Then
                If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(GetLastKeyInPath(sKey))) = True Then
                    GetValue = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, "Installer\Products\" & decodeMSI(GetLastKeyInPath(sKey)), "ProductIcon", iReturnErrorSelStorm)
                    If iReturnErrorSelStorm = 0 Then
                        If GetValue <> "vErrorV64/32_NoName" Then
                            Sicon = CorectStr(GetValue)
                            If InitFileEX(Sicon) = True Then
                                flagIcon = 1
                            End If
                        End If
                    End If
                End If
            End If
            If flagIcon = 0 Then
                ' The length guard makes the seven-character Mid comparison meaningful. Both sides
                ' are lowercased, so "MSIEXEC.exe /X..." also matches.
                If Len(PathOuns) >= 7 Then
                    If Mid(LCase(Trim(PathOuns)), 1, 7) = LCase("MsiExec") Then
                        ' GetParentPath of the system directory gives its parent folder. For
                        ' example, C:\Windows\System32 becomes C:\Windows, so the file is looked
                        ' for under C:\Windows\Installer\...\ARPPRODUCTICON.EXE.
                        If InitFileEX(My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\Installer\" & CorectIstallerMSI(PathOuns) & "\ARPPRODUCTICON.EXE") = True Then
                            Sicon = My.Computer.FileSystem.GetParentPath(Environment.SystemDirectory) & "\Installer\" & CorectIstallerMSI(PathOuns) & "\ARPPRODUCTICON.EXE"
                            flagIcon = 1
                        End If
                        If flagIcon = 0 Then
                            If InitKey(ERegistryPossibleRoots.HKEY_CURRENT_USER, "Software\Microsoft\Installer\Products\" & decodeMSI(CorectIstallerMSI(PathOuns))) = True Then
                                GetValue = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Microsoft\Installer\Products\" & decodeMSI(CorectIstallerMSI((PathOuns))), "ProductIcon", iReturnErrorSelStorm)
                                If iReturnErrorSelStorm = 0 Then
                                    If GetValue <> "vErrorV64/32_NoName" Then
                                        Sicon = CorectStr(GetValue)
                                        If InitFileEX(Sicon) = True Then
                                            flagIcon = 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If flagIcon = 0 Then
                            If InitKey(ERegistryPossibleRoots.HKEY_CLASSES_ROOT, "Installer\Products\" & decodeMSI(CorectIstallerMSI(PathOuns))) = True Then
                                GetValue = GetRegValue(Microsoft.Win32.RegistryHive.ClassesRoot, "Installer\Products\" & decodeMSI(CorectIstallerMSI((PathOuns))), "ProductIcon", iReturnErrorSelStorm)
                                If iReturnErrorSelStorm = 0 Then
                                    If GetValue <> "vErrorV64/32_NoName" Then
                                        Sicon = CorectStr(GetValue)
                                        If InitFileEX(Sicon) = True Then
                                            flagIcon = 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Dim udmp As Icon = Nothing
            ' On the first hit only, the PictureBox56 image is added to both lists as the default
            ' icon, so it occupies index 0. GetFirstIconUnin keeps later hits from adding it
            ' again.
            If GetFirstIconUnin = 0 Then
                GetFirstIconUnin = 1
                Dim Bmp As Bitmap = CType(PictureBox56.Image, Bitmap)
                Dim Hicn As IntPtr = Bmp.GetHicon
                udmp = Icon.FromHandle(Hicn)
                ImageList5IconFile.Images.Add(udmp.ToBitmap)
                ImageList5IconFile2.Images.Add(udmp.ToBitmap)
            End If
            SetDefUnistIcon = 0
            ' SetDefUnistIcon = 1 makes the record use image index 0. If an entry has no usable
            ' icon and also no DisplayName value was read, it is flagged with sSybs "1".
            If Sicon = "" Or Sicon = "vErrorV32_64TwoPathFound" Or Sicon = "vErrorV64/32_NoName" Then
                SetDefUnistIcon = 1
                If flagDesplayNaIme = 0 Then
                    sSybs = "1"
                End If
            Else
                If flagIcon = 1 Then
                    ' The same bitmap is added to both lists, which keeps their indices aligned.
                    ' Both the large-icon and tile views can then use one stored index.
                    udmp = Icon.ExtractAssociatedIcon(Sicon)
                    ImageList5IconFile.Images.Add(udmp.ToBitmap)
                    ImageList5IconFile2.Images.Add(udmp.ToBitmap)
                    udmp.Dispose()
                Else
                    SetDefUnistIcon = 1
                End If
            End If
            ' Scpath keeps the raw number. The displayed size treats EstimatedSize as kilobytes,
            ' so a value of 2048 is passed to GetSize as 2097152 bytes.
            Scpath = Ssize
            If Len(Trim(Ssize)) > 0 Then
                Ssize = GetSize(Val(Ssize) * 1024)
            End If
            If SetDefUnistIcon = 0 Then
                ' This is the index of the icon just added. If the default icon was added during
                ' this same call, the count is 2 and the index is 1.
                NomPosition = ImageList5IconFile.Images.Count - 1
            Else
                NomPosition = 0
            End If
            ' The record is eleven fields joined by the separator: icon index, name, publisher,
            ' uninstall command, date, formatted size, version, raw size, sSybs, full key path and
            ' Count - 1. Count is read before Add, so the first record stores -1 and the second
            ' stores 0. The full key path is also the record's key in the collection.
            VirtualLVUninstallM.Add((NomPosition).ToString & "-.-+/‡¦‡\+-.-" & NaIme & "-.-+/‡¦‡\+-.-" & Pabusher & "-.-+/‡¦‡\+-.-" & PathOuns & "-.-+/‡¦‡\+-.-" & Sdate & "-.-+/‡¦‡\+-.-" & Ssize & "-.-+/‡¦‡\+-.-" & Sversion & "-.-+/‡¦‡\+-.-" & Scpath & "-.-+/‡¦‡\+-.-" & sSybs & "-.-+/‡¦‡\+-.-" & sRootKey & "\" & sKey & "-.-+/‡¦‡\+-.-" & VirtualLVUninstallM.Count - 1, sRootKey & "\" & sKey)
        End If
    End Sub
    ''' <summary>
    ''' Each views value from 0 to 4 selects large icons, details, list, tiles from
    ''' ImageList5IconFile, or tiles from ImageList5IconFile2. Each case checks its own menu item
    ''' and places ListView5 inside TabPage8. Nothing is returned explicitly, so callers get 0.
    ''' </summary>
    Private Function SetLVUninstalView(ByVal views As Integer) As Integer
        Select Case views
            Case 0
                ListView5.AutoArrange = True
                ListView5.LargeImageList = ImageList5IconFile2
                ListView5.View = View.LargeIcon
                Module2API.ListViewSetSpacing(ListView5, 80, 76)
                TitleToolStripMenuItem1.CheckState = CheckState.Checked
                ListView5.Left = 0
                ListView5.Width = TabPage8.Width - 1
            Case 1
                ListView5.AutoArrange = False
                ListView5.View = View.Details
                ' The first column takes the width left after the other four columns and a
                ' 30-pixel margin. For example, a 600-wide view with four 100-wide columns gives
                ' 600 - 400 - 30 = 170.
                ListView5.Columns(0).Width = ListView5.Width - ListView5.Columns(1).Width - ListView5.Columns(2).Width - ListView5.Columns(3).Width - ListView5.Columns(4).Width - 30
                DetailsToolStripMenuItem1.CheckState = CheckState.Checked
                ' Only the details view is shifted 10 pixels left and widened by 9. The other
                ' views use Left 0 and width - 1.
                ListView5.Left = -10
                ListView5.Width = TabPage8.Width + 9
            Case 2
                ListView5.AutoArrange = True
                ListView5.View = View.List
                ListToolStripMenuItem1.CheckState = CheckState.Checked
                ListView5.Left = 0
                ListView5.Width = TabPage8.Width - 1
            Case 3
                ListView5.AutoArrange = False
                ListView5.LargeImageList = ImageList5IconFile
                ' Each tile spans the view width less 28 pixels and is 33 pixels high.
                ListView5.TileSize = New System.Drawing.Size(ListView5.Width - 28, 33)
                ListView5.View = View.Tile
                SmalIconToolStripMenuItem1.CheckState = CheckState.Checked
                ListView5.Left = 0
                ListView5.Width = TabPage8.Width - 1
            Case 4
                ListView5.AutoArrange = False
                ListView5.LargeImageList = ImageList5IconFile2
                ListView5.TileSize = New System.Drawing.Size(ListView5.Width - 28, 33)
                ListView5.View = View.Tile
                LargeIconToolStripMenuItem1.CheckState = CheckState.Checked
                ListView5.Left = 0
                ListView5.Width = TabPage8.Width - 1
        End Select
        ' The choice is written to the settings file only when CydetraProgLoadComplete is 7, so calls
        ' made before that leave the saved view unchanged.
        If CydetraProgLoadComplete = 7 Then Iniwork.writeINI(AppPath() & ConfPatch, "Uninstall", "View", views.ToString, False)
        ' The layout is recomputed after every view change.
        ResizedForm()
    End Function
    Private Sub ListView5_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView5.ColumnClick
        ' The column's index is passed along with the column to the shared sorter.
        Sorters.LVSorts(ListView5, ListView5.Columns(e.Column), e.Column)
    End Sub

    ''' <summary>
    ''' Opens regedit at the selected entry's key. Any running regedit is closed first, so the newly
    ''' started one reads LastKey again.
    ''' </summary>
    Private Sub ListView5_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView5.MouseDoubleClick
        On Error Resume Next
        ' Only the first matching process is killed, because the loop exits after one.
        Dim SProc As Process() = Process.GetProcessesByName("regedit")
        For Each SP As Process In SProc
            If LCase(SP.ProcessName) = LCase("regedit") Then
                SP.Kill()
                Exit For
            End If
        Next
        'Regedit last view:
        If Convert.ToInt32(Val(GetOSv)) >= 6 Then
            ' The item's Name is the full key path, for example HKEY_LOCAL_MACHINE\Software\....
            ' On major version 6 and above the path is written as is; older versions get the "My
            ' Computer\" prefix.
            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", ListView5.Items(ListView5.SelectedIndices(0)).Name, RegistryValueKind.String)
        Else
            SetRegValue(RegistryHive.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey", "My Computer\" & ListView5.Items(ListView5.SelectedIndices(0)).Name, RegistryValueKind.String)
        End If
        ' With no selection, the SelectedIndices(0) lookup fails and the write is skipped under On
        ' Error Resume Next, but regedit still starts.
        Process.Start("regedit.exe")

    End Sub
    Private Sub ListView5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView5.SelectedIndexChanged
        UninstalllCheckSel()
    End Sub
    ''' <summary>
    ''' With exactly one item selected, this stores that item's key path and name for other handlers
    ''' and underlines CTRLname14. Any other selection count clears the stored values and restores
    ''' the regular font. It always returns True.
    ''' </summary>
    Private Function UninstalllCheckSel() As Boolean
        If ListView5.SelectedItems.Count = 1 Then
            Label31.Text = ListView5.SelectedItems(0).Text

            ' Right-aligns the label using the form width, TabLeftJ and a 42-pixel margin.
            Label31.Left = Me.Width - TabLeftJ - 42 - Label31.Width
            CurentUninstallS = ListView5.SelectedItems(0).Name.ToString
            CurentUninstallNameS = ListView5.SelectedItems(0).Text
            CTRLname14.Font = New Font(CTRLname14.Font.Name, CTRLname14.Font.Size, FontStyle.Underline)
        Else
            Label31.Text = ""
            CurentUninstallS = ""
            CurentUninstallNameS = ""
            CTRLname14.Font = New Font(CTRLname14.Font.Name, CTRLname14.Font.Size, FontStyle.Regular)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Removes list items whose registry key has disappeared, for example after an uninstall has
    ''' finished. The loop walks backwards, so removing item i does not shift the indices still to
    ''' be visited.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        On Error Resume Next
        Dim i As Integer = 0
        Dim Root As String = ""
        Dim Path As String = ""
        Dim Fullpath As String = ""
        For i = ListView5.Items.Count - 1 To 0 Step -1
            Fullpath = ListView5.Items(i).Name.ToString
            ' An item whose Name cannot be split into a root and a path is left in place.
            If RootAnadKeys(Fullpath, Root, Path) = True Then
                Select Case LCase(Root)
                    Case LCase("HKEY_LOCAL_MACHINE")
                        If InitKey(ERegistryPossibleRoots.HKEY_LOCALE_MACHINE, Path) = False Then
                            ' The item's Name, the full key path, is the key of the matching
                            ' VirtualLVUninstallM record, so the data and the view stay in step.
                            VirtualLVUninstallM.Remove(ListView5.Items(i).Name)
                            ListView5.Items(i).Remove()
                            ' Turning AutoArrange on and then off again repacks the remaining
                            ' icons while keeping manual arrangement afterwards.
                            ListView5.AutoArrange = True
                            ListView5.AutoArrange = False
                            Label31.Text = ""
                            ' The stored selection is cleared whenever an item is removed, even if
                            ' the removed item was not the selected one.
                            CurentUninstallS = ""
                            CurentUninstallNameS = ""
                        End If
                    Case LCase("HKEY_CURRENT_USER")
                        If InitKey(ERegistryPossibleRoots.HKEY_CURRENT_USER, Path) = False Then
                            VirtualLVUninstallM.Remove(ListView5.Items(i).Name)
                            ListView5.Items(i).Remove()
                            ListView5.AutoArrange = True
                            ListView5.AutoArrange = False
                            Label31.Text = ""
                            CurentUninstallS = ""
                            CurentUninstallNameS = ""
                        End If
                End Select
            End If
        Next
    End Sub
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Button25.Focus()
        If ListView5.SelectedItems.Count = 1 Then
            Me.Focus()
            Try
                If ListView5.SelectedItems.Count = 1 Then
                    ' SubItems(5) holds the command text that is run for the selected entry. If it
                    ' cannot be started, the exception is caught and the localized message
                    ' LanguageBD(265) is shown instead.
                    Dim PathFileToRun As String = ListView5.Items(ListView5.SelectedItems(0).Index).SubItems(5).Text
                    Shell(PathFileToRun, AppWinStyle.NormalFocus, False)
                    ' Starting Timer2 lets the list drop the entry once its registry key is gone.
                    Timer2.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(LanguageBD(265), MsgBoxStyle.Information, "Dorretro Cleaner")
            End Try
        End If
    End Sub
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        ' While NowIsGetUnistal is 7, text changes do not refresh the list.
        If NowIsGetUnistal = 7 Then Exit Sub
        WorkUnistalShow()
    End Sub

End Class
