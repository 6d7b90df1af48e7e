Imports System.Runtime.InteropServices

''' <summary>
''' Window-style messages, themes and folder paths used by the lists and the start-up manager.
''' SetWindowTheme and SendMessage return 0 instead of throwing where the Windows DLL is missing
''' (uxtheme and user32 off Windows), so a missing theme never stops a list job.
''' </summary>
Module Module2API

    Public Const LVM_SETEXTENDEDLISTVIEWSTYLE As Integer = &H1036
    Public Const LVM_GETEXTENDEDLISTVIEWSTYLE As Integer = &H1037
    Public Const LVS_EX_FULLROWSELECT As Integer = &H20
    Public Const LVS_EX_DOUBLEBUFFER As Integer = &H10000
    Private Const LVM_SETICONSPACING As Integer = &H1035

    ''' <summary>
    ''' CSIDL numbers; they equal the Environment.SpecialFolder members of the same folders.
    ''' </summary>
    Public Enum Folder
        CSIDL_STARTUP = &H7
        CSIDL_COMMON_STARTUP = &H18
    End Enum

    <DllImport("uxtheme", CharSet:=CharSet.Unicode, EntryPoint:="SetWindowTheme")> _
    Private Function UxSetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function

    <DllImport("user32", EntryPoint:="SendMessageW")> _
    Private Function User32SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The HRESULT of uxtheme's SetWindowTheme; 0 where uxtheme cannot be called.
    ''' </summary>
    Public Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
        Try
            Return UxSetWindowTheme(hWnd, textSubAppName, textSubIdList)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The message's result as an Integer (the list styles fit); 0 where user32 cannot be called.
    ''' </summary>
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        Try
            Return User32SendMessage(hWnd, Msg, wParam, lParam).ToInt32()
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Return SendMessage(hWnd, Msg, New IntPtr(wParam), New IntPtr(lParam))
    End Function

    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer
        Return SendMessage(hWnd, Msg, wParam, New IntPtr(lParam))
    End Function

    ''' <summary>
    ''' The folder's path without a trailing "\"; "" where the system has no such folder.
    ''' </summary>
    Public Function GetSpecialFolderPath(ByVal CSIDL As Folder) As String
        Return Environment.GetFolderPath(CType(CSIDL, Environment.SpecialFolder))
    End Function

    ''' <summary>
    ''' The first processor's ProcessorId from WMI; "" where WMI cannot tell.
    ''' </summary>
    Public Function GetCPUid() As String
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
                For Each mo As System.Management.ManagementObject In searcher.Get()
                    Return Trim(CStr(mo("ProcessorId")))
                Next
            End Using
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Sets the icon spacing of a list in large-icon view, in pixels.
    ''' </summary>
    Public Sub ListViewSetSpacing(ByVal lv As ListView, ByVal cx As Integer, ByVal cy As Integer)
        SendMessage(lv.Handle, LVM_SETICONSPACING, 0, cy * 65536 + cx)
    End Sub
End Module
