Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' The last-write time of a registry key, which the .NET registry classes do not give.
''' </summary>
Module RegAPI

    <DllImport("advapi32.dll", CharSet:=CharSet.Unicode, EntryPoint:="RegQueryInfoKeyW")> _
    Private Function RegQueryInfoKey(ByVal hKey As SafeHandles.SafeRegistryHandle, ByVal lpClass As IntPtr, ByVal lpcchClass As IntPtr, ByVal lpReserved As IntPtr, ByVal lpcSubKeys As IntPtr, ByVal lpcbMaxSubKeyLen As IntPtr, ByVal lpcbMaxClassLen As IntPtr, ByVal lpcValues As IntPtr, ByVal lpcbMaxValueNameLen As IntPtr, ByVal lpcbMaxValueLen As IntPtr, ByVal lpcbSecurityDescriptor As IntPtr, ByRef lpftLastWriteTime As Long) As Integer
    End Function

    ''' <summary>
    ''' The key's last-write date as "yyyy.M.d" (local time), or "" where the key is missing or
    ''' the registry cannot tell.
    ''' </summary>
    Public Function GetLastTimeRegKey(ByVal hive As RegistryHive, ByVal key As String) As String
        Try
            Using rk As RegistryKey = RegistryKey.OpenBaseKey(hive, RegistryView.Default).OpenSubKey(key)
                Dim ft As Long
                If rk IsNot Nothing AndAlso RegQueryInfoKey(rk.Handle, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, ft) = 0 Then
                    Return DateTime.FromFileTime(ft).ToString("yyyy.M.d", Globalization.CultureInfo.InvariantCulture)
                End If
            End Using
        Catch ex As Exception
        End Try
        Return ""
    End Function
End Module
