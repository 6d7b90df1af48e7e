Imports System.Runtime.InteropServices

''' <summary>
''' The WinINet URL cache calls IEmod walks. Only the leading members of the cache entry that
''' IEmod reads are declared; PtrToStructure copies just those.
''' </summary>
Module WinINet

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure INTERNET_CACHE_ENTRY_INFOA
        Public dwStructSize As UInteger
        Public lpszSourceUrlName As IntPtr
        Public lpszLocalFileName As IntPtr
        Public CacheEntryType As UInteger
        Public dwUseCount As UInteger
        Public dwHitRate As UInteger
        Public dwSizeLow As UInteger
        Public dwSizeHigh As UInteger
    End Structure

    ''' <summary>
    ''' The kind of walk FindFirstUrlCacheEntry starts.
    ''' </summary>
    Public Enum CacheEntryType
        ''' <summary>All entries (search pattern NULL); IEmod sorts them by their own type.</summary>
        NORMAL_CACHE_ENTRY = &H1
    End Enum

    <DllImport("wininet.dll", SetLastError:=True, CharSet:=CharSet.Ansi, EntryPoint:="FindFirstUrlCacheEntryA")> _
    Private Function FindFirstUrlCacheEntryA(ByVal lpszUrlSearchPattern As String, ByVal lpFirstCacheEntryInfo As IntPtr, ByRef lpcbCacheEntryInfo As Integer) As IntPtr
    End Function

    <DllImport("wininet.dll", SetLastError:=True, EntryPoint:="FindNextUrlCacheEntryA")> _
    Public Function FindNextUrlCacheEntry(ByVal hEnumHandle As IntPtr, ByVal lpNextCacheEntryInfo As IntPtr, ByRef lpcbCacheEntryInfo As Integer) As Boolean
    End Function

    <DllImport("wininet.dll", SetLastError:=True, EntryPoint:="DeleteUrlCacheEntryA")> _
    Public Function DeleteUrlCacheEntry(ByVal lpszUrlName As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Starts the walk and returns its handle, IntPtr.Zero when there is none. Where wininet is
    ''' missing (off Windows) it returns IntPtr.Zero too, so the callers find no entries.
    ''' </summary>
    Public Function FindFirstUrlCacheEntry(ByVal entryType As CacheEntryType, ByVal lpFirstCacheEntryInfo As IntPtr, ByRef lpcbCacheEntryInfo As Integer) As IntPtr
        Try
            Return FindFirstUrlCacheEntryA(Nothing, lpFirstCacheEntryInfo, lpcbCacheEntryInfo)
        Catch ex As DllNotFoundException
            Return IntPtr.Zero
        End Try
    End Function
End Module
