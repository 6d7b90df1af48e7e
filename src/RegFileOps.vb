Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' Registry file operations of the Registry Backup window (Form12) and the registry optimizer
''' (Form11): hive sizes, hive save and replace, .reg export and import, the restart script and the
''' restart itself.
''' </summary>
Module RegFileOps

#Region "Windows calls"
    <StructLayout(LayoutKind.Sequential, Pack:=4)>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public Luid As Long
        Public Attributes As Integer
    End Structure

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Function OpenProcessToken(ByVal ProcessHandle As IntPtr, ByVal DesiredAccess As Integer, ByRef TokenHandle As IntPtr) As Boolean
    End Function
    <DllImport("advapi32.dll", SetLastError:=True, CharSet:=CharSet.Unicode, EntryPoint:="LookupPrivilegeValueW")>
    Private Function LookupPrivilegeValue(ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As Long) As Boolean
    End Function
    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Function AdjustTokenPrivileges(ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Boolean, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Integer, ByVal PreviousState As IntPtr, ByVal ReturnLength As IntPtr) As Boolean
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, EntryPoint:="RegOpenKeyExW")>
    Private Function RegOpenKeyEx(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As IntPtr) As Integer
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, EntryPoint:="RegSaveKeyW")>
    Private Function RegSaveKey(ByVal hKey As IntPtr, ByVal lpFile As String, ByVal lpSecurityAttributes As IntPtr) As Integer
    End Function
    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, EntryPoint:="RegReplaceKeyW")>
    Private Function RegReplaceKey(ByVal hKey As IntPtr, ByVal lpSubKey As String, ByVal lpNewFile As String, ByVal lpOldFile As String) As Integer
    End Function
    <DllImport("advapi32.dll")>
    Private Function RegCloseKey(ByVal hKey As IntPtr) As Integer
    End Function
    <DllImport("kernel32.dll")>
    Private Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function
    <DllImport("user32.dll", SetLastError:=True)>
    Private Function ExitWindowsEx(ByVal uFlags As Integer, ByVal dwReason As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Returned by SaveKey and ReplaceKey when the Windows registry calls do not exist (Mono).
    ''' </summary>
    Private Const REG_CALL_MISSING As Integer = -1

    ''' <summary>
    ''' Turns on one privilege (SeBackupPrivilege, SeRestorePrivilege, SeShutdownPrivilege) in this
    ''' process's token. Throws DllNotFoundException where advapi32 does not exist.
    ''' </summary>
    Private Sub EnablePrivilege(ByVal sName As String)
        Dim hToken As IntPtr
        ' TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY
        If Not OpenProcessToken(Process.GetCurrentProcess().Handle, &H28, hToken) Then Exit Sub
        Dim tp As TOKEN_PRIVILEGES
        tp.PrivilegeCount = 1
        tp.Attributes = &H2         ' SE_PRIVILEGE_ENABLED
        If LookupPrivilegeValue(Nothing, sName, tp.Luid) Then AdjustTokenPrivileges(hToken, False, tp, 0, IntPtr.Zero, IntPtr.Zero)
        CloseHandle(hToken)
    End Sub
#End Region

    ''' <summary>
    ''' Size in bytes of a hive file; 0 when the file is missing or cannot be read.
    ''' </summary>
    Public Function GetRegSize(ByVal sFile As String) As Integer
        On Error Resume Next
        GetRegSize = 0
        GetRegSize = FileLen(sFile)
    End Function

    ''' <summary>
    ''' Size in bytes of a backup file (.Backup, .jBackup, .reg); 0 when it is missing.
    ''' </summary>
    Public Function GetRegSize2(ByVal sFile As String) As Integer
        Return GetRegSize(sFile)
    End Function

    ''' <summary>
    ''' Saves the hive root subKey of root (HKEY_LOCAL_MACHINE or HKEY_USERS handle) to sFile, which
    ''' must not exist yet. The saved hive holds no free space, so it is the compacted copy. Returns
    ''' the Windows error code (0 = done) or REG_CALL_MISSING.
    ''' </summary>
    Public Function SaveKey(ByVal subKey As String, ByVal sFile As String, ByVal root As Integer) As Integer
        Try
            EnablePrivilege("SeBackupPrivilege")
            Dim hKey As IntPtr
            ' REG_OPTION_BACKUP_RESTORE, KEY_READ
            SaveKey = RegOpenKeyEx(New IntPtr(root), subKey, &H4, &H20019, hKey)
            If SaveKey <> 0 Then Exit Function
            SaveKey = RegSaveKey(hKey, sFile, IntPtr.Zero)
            RegCloseKey(hKey)
        Catch ex As TypeLoadException       ' DllNotFoundException, EntryPointNotFoundException
            Return REG_CALL_MISSING
        End Try
    End Function

    ''' <summary>
    ''' Puts the saved hive newFile in place of the hive root subKey at the next start; the replaced
    ''' hive is kept as oldFile. Returns the Windows error code (0 = done) or REG_CALL_MISSING.
    ''' </summary>
    Public Function ReplaceKey(ByVal subKey As String, ByVal newFile As String, ByVal oldFile As String, ByVal root As Integer) As Integer
        Try
            EnablePrivilege("SeBackupPrivilege")
            EnablePrivilege("SeRestorePrivilege")
            Return RegReplaceKey(New IntPtr(root), subKey, newFile, oldFile)
        Catch ex As TypeLoadException
            Return REG_CALL_MISSING
        End Try
    End Function

    ''' <summary>
    ''' Restarts the computer (EWX_REBOOT) so that replaced hives load. Does nothing where the
    ''' Windows calls do not exist.
    ''' </summary>
    Public Sub ShutDown()
        Try
            EnablePrivilege("SeShutdownPrivilege")
            ' Reason: planned, operating system reconfiguration.
            ExitWindowsEx(&H2, &H80020004)
        Catch ex As TypeLoadException
        End Try
    End Sub

    ''' <summary>
    ''' Writes Data\DorreTro Cleaner.vbs, a script that starts this program with sArg.
    ''' </summary>
    Public Sub CreateSCVB(ByVal sArg As String)
        On Error Resume Next
        Dim q As String = Chr(34)
        File.WriteAllText(AppPath() & "Data\DorreTro Cleaner.vbs", "CreateObject(" & q & "WScript.Shell" & q & ").Run " & q & q & q & Application.ExecutablePath & q & q & " " & sArg & q & ", 1, False" & vbCrLf, Encoding.Unicode)
    End Sub

#Region ".reg files"
    ''' <summary>
    ''' The root key named by the first part of "HKEY_...\sub"; Nothing for an unknown name.
    ''' </summary>
    Private Function RegRoot(ByVal sKey As String) As RegistryKey
        Select Case UCase(Split(sKey, "\")(0))
            Case "HKEY_LOCAL_MACHINE" : Return Registry.LocalMachine
            Case "HKEY_CURRENT_USER" : Return Registry.CurrentUser
            Case "HKEY_USERS" : Return Registry.Users
            Case "HKEY_CLASSES_ROOT" : Return Registry.ClassesRoot
            Case "HKEY_CURRENT_CONFIG" : Return Registry.CurrentConfig
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the key sKey ("HKEY_..." or "HKEY_...\sub") with all its subkeys and values to sFile in
    ''' regedit's format (Windows Registry Editor Version 5.00, UTF-16).
    ''' </summary>
    Public Sub ExportRegistryNT(ByVal sFile As String, ByVal sKey As String)
        Try
            Dim rk As RegistryKey = RegRoot(sKey)
            If sKey.Contains("\") Then rk = rk.OpenSubKey(sKey.Substring(sKey.IndexOf("\") + 1))
            If rk Is Nothing Then Exit Sub
            Using sw As New StreamWriter(sFile, False, Encoding.Unicode) With {.NewLine = vbCrLf}
                sw.WriteLine("Windows Registry Editor Version 5.00")
                sw.WriteLine()
                ExportKey(sw, rk, sKey)
            End Using
        Catch
        End Try
    End Sub

    Private Sub ExportKey(ByVal sw As StreamWriter, ByVal rk As RegistryKey, ByVal sKey As String)
        sw.WriteLine("[" & sKey & "]")
        For Each sName As String In rk.GetValueNames()
            Dim v As Object = rk.GetValue(sName, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
            Dim kind As RegistryValueKind = rk.GetValueKind(sName)
            Dim sData As String
            Dim b() As Byte
            ' A string with a line break would break the line format, so it goes as hex(1).
            If kind = RegistryValueKind.String AndAlso CStr(v).IndexOfAny(New Char() {vbCr, vbLf}) < 0 Then
                sData = Chr(34) & RegEscape(CStr(v)) & Chr(34)
            ElseIf kind = RegistryValueKind.DWord Then
                sData = "dword:" & CInt(v).ToString("x8")
            Else
                Select Case kind
                    Case RegistryValueKind.String, RegistryValueKind.ExpandString : b = Encoding.Unicode.GetBytes(CStr(v) & vbNullChar)
                    Case RegistryValueKind.MultiString : b = Encoding.Unicode.GetBytes(String.Join(vbNullChar, CType(v, String())) & vbNullChar & vbNullChar)
                    Case RegistryValueKind.QWord : b = BitConverter.GetBytes(CLng(v))
                    Case Else : b = If(TypeOf v Is Byte(), CType(v, Byte()), New Byte() {})
                End Select
                ' Binary is plain hex:, the other kinds carry their type number: hex(2), hex(7), hex(b).
                sData = If(kind = RegistryValueKind.Binary, "hex:", "hex(" & Hex(Math.Max(CInt(kind), 0)).ToLower() & "):") & BitConverter.ToString(b).Replace("-", ",").ToLower()
            End If
            sw.WriteLine(If(sName = "", "@", Chr(34) & RegEscape(sName) & Chr(34)) & "=" & sData)
        Next
        sw.WriteLine()
        For Each sSub As String In rk.GetSubKeyNames()
            Try
                Using rs As RegistryKey = rk.OpenSubKey(sSub)
                    If rs IsNot Nothing Then ExportKey(sw, rs, sKey & "\" & sSub)
                End Using
            Catch ex As Exception When TypeOf ex Is Security.SecurityException OrElse TypeOf ex Is UnauthorizedAccessException
                ' Keys this user may not read (SAM, SECURITY) are left out, as regedit does.
            End Try
        Next
    End Sub

    Private Function RegEscape(ByVal s As String) As String
        Return s.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34))
    End Function

    ''' <summary>
    ''' Reads the quoted text whose first character is at ix (after the opening quote), undoing \\
    ''' and \"; ix ends one past the closing quote.
    ''' </summary>
    Private Function ReadQuoted(ByVal sLine As String, ByRef ix As Integer) As String
        Dim sText As New StringBuilder
        Do While sLine(ix) <> Chr(34)
            If sLine(ix) = "\" Then ix = ix + 1
            sText.Append(sLine(ix))
            ix = ix + 1
        Loop
        ix = ix + 1
        Return sText.ToString()
    End Function

    ''' <summary>
    ''' Applies a .reg file in regedit's format to the registry: creates its keys and sets their
    ''' values. Lines it cannot apply are skipped.
    ''' </summary>
    Public Sub ImportRegistry(ByVal sFile As String)
        Dim rk As RegistryKey = Nothing
        Dim sLine As String = ""
        If Not File.Exists(sFile) Then Exit Sub
        For Each sPart As String In File.ReadAllLines(sFile)
            ' A hex list that goes on in the next line ends with ",\".
            sLine = sLine & sPart.Trim()
            If sLine.EndsWith(",\") Then sLine = sLine.TrimEnd("\"c) : Continue For
            Try
                If sLine.StartsWith("[") And sLine.EndsWith("]") Then
                    If rk IsNot Nothing Then rk.Close()
                    rk = Nothing
                    Dim sKey As String = sLine.Substring(1, sLine.Length - 2)
                    rk = RegRoot(sKey)
                    If sKey.Contains("\") Then rk = rk.CreateSubKey(sKey.Substring(sKey.IndexOf("\") + 1))
                ElseIf rk IsNot Nothing And (sLine.StartsWith("@=") Or sLine.StartsWith(Chr(34))) Then
                    ImportValue(rk, sLine)
                End If
            Catch
            End Try
            sLine = ""
        Next
        If rk IsNot Nothing Then rk.Close()
    End Sub

    ''' <summary>
    ''' Sets one value line ("name"=data or @=data) in rk.
    ''' </summary>
    Private Sub ImportValue(ByVal rk As RegistryKey, ByVal sLine As String)
        Dim ix As Integer = 1
        Dim sName As String = If(sLine.StartsWith("@"), "", ReadQuoted(sLine, ix))
        Dim sData As String = sLine.Substring(ix + 1)
        If sData.StartsWith(Chr(34)) Then
            rk.SetValue(sName, ReadQuoted(sData, 1), RegistryValueKind.String)
        ElseIf sData.StartsWith("dword:") Then
            rk.SetValue(sName, Convert.ToInt32(sData.Substring(6), 16), RegistryValueKind.DWord)
        ElseIf sData.StartsWith("hex") Then
            Dim sType As String = If(sData.StartsWith("hex("), sData.Substring(4, sData.IndexOf(")") - 4), "3")
            Dim sHex As String = sData.Substring(sData.IndexOf(":") + 1)
            Dim b() As Byte = If(sHex = "", New Byte() {}, sHex.Split(","c).Select(Function(h) Convert.ToByte(h, 16)).ToArray())
            Dim sText As String = Encoding.Unicode.GetString(b).TrimEnd(CChar(vbNullChar))
            Select Case Convert.ToInt32(sType, 16)
                Case 1 : rk.SetValue(sName, sText, RegistryValueKind.String)
                Case 2 : rk.SetValue(sName, sText, RegistryValueKind.ExpandString)
                Case 4 : rk.SetValue(sName, BitConverter.ToInt32(b, 0), RegistryValueKind.DWord)
                Case 7 : rk.SetValue(sName, If(sText = "", New String() {}, sText.Split(CChar(vbNullChar))), RegistryValueKind.MultiString)
                Case 11 : rk.SetValue(sName, BitConverter.ToInt64(b, 0), RegistryValueKind.QWord)
                Case Else : rk.SetValue(sName, b, RegistryValueKind.Binary)
            End Select
        End If
    End Sub
#End Region

End Module
