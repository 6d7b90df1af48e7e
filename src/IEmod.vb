' Walks the WinINet URL cache entry by entry with FindFirstUrlCacheEntry and
' FindNextUrlCacheEntry. delurlcache deletes the entries whose source URL matches a string, and
' GetURLCache collects entries of one kind. Both walks follow the same pattern: a size probe, an
' unmanaged buffer sized from it, a per-entry read of INTERNET_CACHE_ENTRY_INFOA, and regrowth
' when the next entry needs more room. GetURLCache hands each kept entry to AddData, which queues
' a list item in TempArr9 and adds its size to AllSizeF.
Option Explicit On
Imports System.Runtime.InteropServices
Module IEmod
    ''' <summary>
    ''' Set to 1 to end GetURLCache's walk at the next entry; that loop pumps UI events, so a
    ''' handler can set it mid-walk.
    ''' </summary>
    Public StopIEsEARCH As Integer = 0

    Public Const ERROR_CACHE_FIND_FAIL As Integer = &H0
    Public Const ERROR_CACHE_FIND_SUCCESS As Integer = &H1
    Public Const ERROR_FILE_NOT_FOUND As Integer = &H2
    Public Const ERROR_ACCESS_DENIED As Integer = &H5&
    Public Const ERROR_INSUFFICIENT_BUFFER As Integer = 122
    Public Const MAX_PATH As Integer = &H104&
    Public Const MAX_CACHE_ENTRY_INFO_SIZE As Integer = &H1000&
    Public Const LMEM_FIXED As Integer = &H0
    Public Const LMEM_ZEROINIT As Integer = &H40&
    Public Const LPTR As Integer = (LMEM_FIXED Or LMEM_ZEROINIT)

    Public Const NORMAL_CACHE_ENTRY As Long = &H200001&
    Public Const EDITED_CACHE_ENTRY As Integer = &H8&
    Public Const TRACK_OFFLINE_CACHE_ENTRY As Integer = &H10&
    Public Const TRACK_ONLINE_CACHE_ENTRY As Integer = &H20&
    Public Const STICKY_CACHE_ENTRY As Integer = &H40&
    Public Const SPARSE_CACHE_ENTRY As Integer = &H10000&
    Public Const COOKIE_CACHE_ENTRY As Integer = &H100000&
    Public Const URLHISTORY_CACHE_ENTRY As Integer = &H200000&


    Public Const URLCACHE_FIND_DEFAULT_FILTER As Integer = NORMAL_CACHE_ENTRY Or COOKIE_CACHE_ENTRY Or URLHISTORY_CACHE_ENTRY Or TRACK_OFFLINE_CACHE_ENTRY Or TRACK_ONLINE_CACHE_ENTRY Or STICKY_CACHE_ENTRY

    Private Declare Function FindCloseUrlCache Lib "wininet.dll" (ByVal hEnumHandle As IntPtr) As Boolean

    ''' <summary>
    ''' Deletes each cache entry whose source URL equals xurl exactly, stopping early when
    ''' StopDelFile is 1; it has no explicit Return, so callers get 0.
    ''' </summary>
    Public Function delurlcache(ByVal xurl As String) As Integer
        Dim CacheFileSize As Int64 = 0
        Dim lpdwCacheEntryInfoBuffer As Integer = 0
        Dim lpdwCacheEntryInfoSize As Integer = 0
        Dim ptr As IntPtr = IntPtr.Zero
        Dim lpCacheEntry As INTERNET_CACHE_ENTRY_INFOA
        Dim res As IntPtr = IntPtr.Zero
        Dim RetVal As Boolean = False

        ' Size probe: with no buffer and a size of 0, the call fails and writes the entry size it
        ' needs into lpdwCacheEntryInfoBuffer.
        res = FindFirstUrlCacheEntry(CacheEntryType.NORMAL_CACHE_ENTRY, IntPtr.Zero, lpdwCacheEntryInfoBuffer)
        ' A non-null handle together with last error 259 (no more items) is treated as nothing to
        ' walk; any other outcome goes on to allocate.
        If (Not (res.Equals(IntPtr.Zero))) And (259).Equals(Marshal.GetLastWin32Error) Then


        Else
            lpdwCacheEntryInfoSize = lpdwCacheEntryInfoBuffer
            ptr = Marshal.AllocHGlobal(lpdwCacheEntryInfoSize)
            res = FindFirstUrlCacheEntry(CacheEntryType.NORMAL_CACHE_ENTRY, ptr, lpdwCacheEntryInfoBuffer)

            If res <> 0 Then
                Do
                    If StopDelFile = 1 Then
                        Exit Do
                    End If

                    lpCacheEntry = CType(Marshal.PtrToStructure(ptr, GetType(INTERNET_CACHE_ENTRY_INFOA)), INTERNET_CACHE_ENTRY_INFOA)
                    ' Reset to the allocated size before each next call, because the previous call
                    ' may have lowered it to that entry's size.
                    lpdwCacheEntryInfoBuffer = lpdwCacheEntryInfoSize

                    If (Marshal.PtrToStringAnsi(lpCacheEntry.lpszSourceUrlName) = xurl) Then
                        RetVal = DeleteUrlCacheEntry(lpCacheEntry.lpszSourceUrlName)
                    End If
                    RetVal = FindNextUrlCacheEntry(res, ptr, lpdwCacheEntryInfoBuffer)

                    ' Error 259 ends the walk; if the call instead reports a larger required size,
                    ' the buffer is regrown and the same entry is fetched again, e.g. 4096
                    ' allocated and 4300 required grows the buffer to 4300.
                    If (Not (RetVal)) And ((259).Equals(Marshal.GetLastWin32Error)) Then
                        Exit Do
                    ElseIf (Not (RetVal)) And (lpdwCacheEntryInfoBuffer > lpdwCacheEntryInfoSize) Then
                        lpdwCacheEntryInfoSize = lpdwCacheEntryInfoBuffer
                        ptr = Marshal.ReAllocHGlobal(ptr, New IntPtr(lpdwCacheEntryInfoSize))
                        RetVal = FindNextUrlCacheEntry(res, ptr, lpdwCacheEntryInfoBuffer)
                    End If
                Loop
                FindCloseUrlCache(res)
            End If
            Marshal.FreeHGlobal(ptr)
        End If
    End Function

    ''' <summary>
    ''' type selects which kind of entry is collected; icons and text become each item's image index
    ''' and first-column text. The function returns 1 whether or not any entries were found.
    ''' </summary>
    Public Function GetURLCache(ByVal lview As ListView, ByVal type As String, ByVal icons As Integer, ByVal text As String)
        Dim CacheFileSize As Int64 = 0
        Dim lpdwCacheEntryInfoBuffer As Integer = 0
        Dim lpdwCacheEntryInfoSize As Integer = 0
        Dim ptr As IntPtr = IntPtr.Zero
        Dim lpCacheEntry As INTERNET_CACHE_ENTRY_INFOA
        Dim res As IntPtr = IntPtr.Zero
        Dim RetVal As Boolean = False

        res = FindFirstUrlCacheEntry(CacheEntryType.NORMAL_CACHE_ENTRY, IntPtr.Zero, lpdwCacheEntryInfoBuffer)
        If (Not (res.Equals(IntPtr.Zero))) And (259).Equals(Marshal.GetLastWin32Error) Then
            Return 1
        Else
            lpdwCacheEntryInfoSize = lpdwCacheEntryInfoBuffer
            ptr = Marshal.AllocHGlobal(lpdwCacheEntryInfoSize)
            res = FindFirstUrlCacheEntry(CacheEntryType.NORMAL_CACHE_ENTRY, ptr, lpdwCacheEntryInfoBuffer)

            If res <> 0 Then
                Do
                    ' Lets pending UI events run on each iteration, which is how StopIEsEARCH can
                    ' change while this loop runs.
                    Application.DoEvents()
                    If StopIEsEARCH = 1 Then
                        Exit Do
                    End If

                    lpCacheEntry = CType(Marshal.PtrToStructure(ptr, GetType(INTERNET_CACHE_ENTRY_INFOA)), INTERNET_CACHE_ENTRY_INFOA)
                    lpdwCacheEntryInfoBuffer = lpdwCacheEntryInfoSize

                    Dim fulllpath = Marshal.PtrToStringAnsi(lpCacheEntry.lpszSourceUrlName)
                    If Not IntPtr.Zero.Equals(lpCacheEntry.lpszSourceUrlName) Then
                        ' Any exception while reading or adding one entry is swallowed, so only
                        ' that entry is skipped.
                        Try
                            Dim fsourceurlname As String = Marshal.PtrToStringAnsi(lpCacheEntry.lpszSourceUrlName)
                            Dim cachetype As String = lpCacheEntry.CacheEntryType.ToString()
                            Dim cachesize As Int64 = lpCacheEntry.dwSizeLow
                            Dim cachehit As String = lpCacheEntry.dwUseCount.ToString()

                            ' 2097153 is &H200001, the value of NORMAL_CACHE_ENTRY here, and
                            ' 1048577 is &H100001, COOKIE_CACHE_ENTRY Or 1. "83" keeps the first
                            ' kind, "82" the second, "81" every other kind, and any other type
                            ' value adds nothing.
                            Select Case type
                                Case "83"
                                    If cachetype = "2097153" Then AddData(lview, fsourceurlname, cachesize, cachetype, icons, text)
                                Case "82"
                                    If cachetype = "1048577" Then AddData(lview, fsourceurlname, cachesize, cachetype, icons, text)
                                Case "81"
                                    If cachetype <> "2097153" And cachetype <> "1048577" Then AddData(lview, fsourceurlname, cachesize, cachetype, icons, text)
                            End Select
                        Catch
                        End Try
                    End If

                    RetVal = FindNextUrlCacheEntry(res, ptr, lpdwCacheEntryInfoBuffer)

                    If (Not (RetVal)) And ((259).Equals(Marshal.GetLastWin32Error)) Then
                        Exit Do
                    ElseIf (Not (RetVal)) And (lpdwCacheEntryInfoBuffer > lpdwCacheEntryInfoSize) Then
                        lpdwCacheEntryInfoSize = lpdwCacheEntryInfoBuffer
                        ptr = Marshal.ReAllocHGlobal(ptr, New IntPtr(lpdwCacheEntryInfoSize))
                        RetVal = FindNextUrlCacheEntry(res, ptr, lpdwCacheEntryInfoBuffer)
                    End If
                Loop While RetVal
                FindCloseUrlCache(res)
            End If
            Marshal.FreeHGlobal(ptr)
            Return 1
        End If
    End Function
    ''' <summary>
    ''' Builds a checked, indented ListViewItem for one cache entry, stores the byte count as text
    ''' in its tags, queues the item in TempArr9 and adds the size to AllSizeF.
    ''' </summary>
    Public Sub AddData(ByVal lview As ListView, ByVal fsourceurlname As String, ByVal cachesize As Int64, ByVal ftype As String, ByVal icons As Integer, ByVal text As String)
        Dim cachesize2 As Int64
        Select Case ftype
            ' Entries of kind 2097153 are sized at two bytes per URL character instead of by file
            ' size; e.g. a 40-character URL counts as 80 bytes.
            Case "2097153"
                cachesize2 = Len(fsourceurlname) * 2
            Case "1048577"
                cachesize2 = cachesize
            Case Else
                cachesize2 = cachesize
        End Select

        Dim itmX As ListViewItem = New ListViewItem(text, icons)
        itmX.SubItems.Add(fsourceurlname)
        itmX.SubItems.Add(GetSize(cachesize2))
        itmX.SubItems(1).Tag = "IE"
        itmX.SubItems(2).Tag = cachesize2.ToString
        itmX.Tag = cachesize2.ToString
        itmX.IndentCount = 1
        itmX.Checked = True
        ' Grows TempArr9 by one and writes the item one slot before the new end, so the last slot
        ' stays empty after each call; e.g. UBound 0 becomes 1 and the item lands at index 0.
        ReDim Preserve TempArr9(UBound(TempArr9) + 1)
        TempArr9(UBound(TempArr9) - 1) = itmX

        AllSizeF += cachesize2
    End Sub
End Module
