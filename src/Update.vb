Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Security.Cryptography


''' <summary>
''' Checks a web server for a newer application version and builds a list of files that differ from
''' the local install. StartCheckUpdate resets the shared public state and runs CheckUPD on a
''' background thread, and that thread clears T77 when it finishes. CheckUPD downloads the latest
''' version string, compares it with the running version, and fetches the language-specific file
''' list and news text. CheckComplete then compares each listed file's MD5 with the local copy and
''' fills items, AvaliableUPD and EndCheckUPD, which other code reads after the check.
''' </summary>
Module Update
Public FormUPDloadType As Integer = 0 '0-clean 1-update
Private T77 As System.Threading.Thread = Nothing
Public ShowUPDwindow As Integer = 0
Private sc77 As System.Threading.SynchronizationContext
Private version As String

''' <summary>
''' Set to 1 by CheckUPD only when the server version is newer than the running one.
''' </summary>
Public curstateWindows As Integer = 0 '0 init
''' <summary>
''' Set to 1 when CheckComplete receives NeedUpdate = 1, and it lets the main executable and
''' Uninstall.exe enter the list.
''' </summary>
Public NeedReplaceApp As Integer = 0
''' <summary>
''' Filled from the background thread with one entry per file to download: the relative path as
''' Text, the second list field as a subitem, and the expected MD5 as the Tag of another subitem.
''' </summary>
Public items As New List(Of ListViewItem)()
Public NeedUPD As Integer = 0 '0-checknot 1-yes 5-err
Public AvaliableUPD As Integer = 0
Public WNew As String = ""
Public CurVerOriginal As String = ""
Public LastVerOriginal As String = ""
''' <summary>
''' Set to 1 only at the end of CheckComplete, so it stays unchanged when the check fails with 5 or
''' when FormUPDloadType is 1.
''' </summary>
Public EndCheckUPD As Integer = 0

Function GetLastVer() As String
Try
Dim getR As String="http://updates.example/download/UPD/LastVer.txt"
Dim requestVerLast As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(getR.ToString()), System.Net.HttpWebRequest)
Dim responseVerLast As System.Net.HttpWebResponse = CType(requestVerLast.GetResponse(), System.Net.HttpWebResponse)
Dim streamVerLast As Stream = responseVerLast.GetResponseStream()
' The upper bound is 100000, so the buffer holds 100001 bytes, and any larger response is cut off
' once the buffer is full.
Dim bndDataVerLast() As Byte = New [Byte](100000) {}
Dim reaVerLast As Integer = bndDataVerLast.Length
Dim totreadVerLast As Integer = 0
' Reads until the stream ends or the buffer is full, and each read advances the offset and shrinks
' the remaining count.
While reaVerLast > 0
    Dim rV As Integer = streamVerLast.Read(bndDataVerLast, totreadVerLast, reaVerLast)
          If rV = 0 Then
      Exit While
       End If
       totreadVerLast += rV
       reaVerLast -= rV
     End While
     responseVerLast.Close()
     ' The whole buffer is passed, unread bytes included, so the trailing zero bytes must be
     ' removed by ByteArrayToString.
     Return ByteArrayToString(bndDataVerLast)
Catch ex As Exception
' An empty result makes CheckUPD set NeedUPD to 5, because the dot-stripped string is too short.
Return ""
End Try
End Function

Function GetWathNews() As String
Try
Dim getR As String
Select Case LCase(CurLang)
Case LCase("russian.lng")
getR="http://updates.example/download/UPD/LastVerNews_ru.txt"
Case LCase("ukrainian.lng")
getR="http://updates.example/download/UPD/LastVerNews_ua.txt"
Case Else
getR="http://updates.example/download/UPD/LastVerNews.txt"
End Select
Dim requestVerLast As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(getR.ToString()), System.Net.HttpWebRequest)
Dim responseVerLast As System.Net.HttpWebResponse = CType(requestVerLast.GetResponse(), System.Net.HttpWebResponse)
Dim streamVerLast As Stream = responseVerLast.GetResponseStream()
Dim bndDataVerLast() As Byte = New [Byte](100000) {}
Dim reaVerLast As Integer = bndDataVerLast.Length
Dim totreadVerLast As Integer = 0
While reaVerLast > 0
    Dim rV As Integer = streamVerLast.Read(bndDataVerLast, totreadVerLast, reaVerLast)
          If rV = 0 Then
      Exit While
       End If
       totreadVerLast += rV
       reaVerLast -= rV
     End While
     responseVerLast.Close()
     Return ByteArrayToString(bndDataVerLast)
Catch ex As Exception
' CheckUPD looks for the literal "err" to flag a failed check.
Return "err"
End Try
End Function


Function GetNewFile() As String
Try
Dim getR As String
Select Case LCase(CurLang)
Case LCase("russian.lng")
getR="http://updates.example/download/UPD/LastVerFile_ru.txt"
Case LCase("ukrainian.lng")
getR="http://updates.example/download/UPD/LastVerFile_ua.txt"
Case Else
getR="http://updates.example/download/UPD/LastVerFile.txt"
End Select
Dim requestVerLast As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(getR.ToString()), System.Net.HttpWebRequest)
Dim responseVerLast As System.Net.HttpWebResponse = CType(requestVerLast.GetResponse(), System.Net.HttpWebResponse)
Dim streamVerLast As Stream = responseVerLast.GetResponseStream()
Dim bndDataVerLast() As Byte = New [Byte](100000) {}
Dim reaVerLast As Integer = bndDataVerLast.Length
Dim totreadVerLast As Integer = 0
While reaVerLast > 0
    Dim rV As Integer = streamVerLast.Read(bndDataVerLast, totreadVerLast, reaVerLast)
          If rV = 0 Then
      Exit While
       End If
       totreadVerLast += rV
       reaVerLast -= rV
     End While
     responseVerLast.Close()
     Return ByteArrayToString(bndDataVerLast)
Catch ex As Exception
Return "err"
End Try
End Function

Public Function ByteArrayToString(ByVal bytArray As Byte()) As String
On Error Resume Next
Dim S As String

   ' The bytes are decoded as UTF-16 little-endian, so the server files must be stored in that
   ' encoding.
   S = Encoding.Unicode.GetString(bytArray)
   S = Replace(S, vbNullChar, "")

   ' Drops one '?' (code 63) from each end. On an empty string these calls raise errors that On
   ' Error Resume Next skips, so an empty string comes back.
   If Asc(Mid$(S, Len(S), 1)) = 63 Then S = Left(S, Len(S) - 1)
   If Asc(Mid$(S, 1, 1)) = 63 Then S = Right(S, Len(S) - 1)

   ByteArrayToString = Trim(S)
End Function

Private Function IsInsideAppPath(ByVal relName As String) As Boolean
Try
    ' The trailing separator keeps a sibling folder whose name merely starts with the app folder
    ' name from passing the prefix test.
    Dim basePath As String = Path.GetFullPath(AppPath & "\")
    ' For example, "..\x.dll" resolves outside the base folder and returns False. Names with
    ' invalid path characters throw and also return False.
    Dim fullPath As String = Path.GetFullPath(AppPath & "\" & relName)
    Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
Catch ex As Exception
    Return False
End Try
End Function

Public Function GetMD5Checksum(filePath As String) As String
Try
Dim provider As New MD5CryptoServiceProvider
Dim fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

provider.ComputeHash(fs)
fs.Close()
Dim rb As Byte() = provider.Hash()
Dim sb As New System.Text.StringBuilder()

For Each b As Byte In rb
    ' Gives 32 uppercase hex characters, and CheckComplete compares them to the list's hash with a
    ' case-sensitive <>.
    sb.Append(String.Format("{0:X2}", b))
Next
Return sb.ToString()
Catch ex As Exception
Return ""
End Try
End Function
Public Function StartCheckUpdate() As Boolean
On Error Resume Next
    ' While a check thread is running, T77 is set, so a second call returns at once.
    If Not IsNothing(T77) Then Exit Function
    curstateWindows = 0
    NeedReplaceApp = 0
    items.Clear()
    NeedUPD = 0
    AvaliableUPD = 0
    WNew = ""
    CurVerOriginal = ""
    LastVerOriginal = ""
    sc77 = SynchronizationContext.Current
    ' The thread calls vThreads77 with no argument, so stateInfo is Nothing.
    T77 = New Threading.Thread(AddressOf vThreads77)
    T77.IsBackground = True
    T77.Start()
End Function
Private Sub vThreads77(ByVal stateInfo As Object)
On Error Resume Next
    CheckUPD()
' Clearing T77 after the check lets StartCheckUpdate start a new one.
T77 = Nothing
End Sub

Sub CheckUPD()
Dim LastVerTrim As String=""
Dim FileList As String= ""
On Error Resume Next
CurVerOriginal = Application.ProductVersion
LastVerOriginal = GetLastVer()
LastVerTrim = LastVerOriginal.Replace(".", "")
' A version such as "2.1.0" becomes "210". An empty or one-character result counts as a failed
' download.
If Len(Trim(LastVerTrim)) > 1 Then
   ' Compares field by field, so "2.10.0" is newer than "2.9.5", although a plain string
   ' comparison would order them the other way.
   If New Version(Trim(LastVerOriginal)).CompareTo(New Version(Trim(CurVerOriginal))) > 0 Then
      NeedUPD = 1
      FileList = GetNewFile()
      WNew = GetWathNews()
      curstateWindows=1
   End If
Else
   NeedUPD = 5
End If


' When no newer version exists, the file list is still fetched so changed or missing files can be
' offered.
If NeedUPD = 0 Then
   FileList = GetNewFile()
End If
If LCase(WNew) = LCase("err") Then
NeedUPD = 5
End If
If LCase(FileList) = LCase("err") Then
NeedUPD = 5
End If

' With FormUPDloadType 1 the check only sets the version fields and NeedUPD, and no file list is
' built.
If FormUPDloadType = 1 Then Exit Sub
CheckComplete(CurVerOriginal, LastVerOriginal, WNew, FileList, NeedUPD)

End Sub

Sub CheckComplete(CurVers As String, lastVers As String, Wnews As String, ListNewFile As String, NeedUpdate As Integer)
'Switch Type command update
On Error Resume Next
Select Case NeedUpdate
Case 1
NeedReplaceApp = 1
Case 5
Exit Sub
End Select

Dim itf As Integer
' Each line has the form path|field|md5, and lines are separated by CRLF.
Dim SplitVals() As String = Split(ListNewFile, vbNewLine)
Dim SplVals() As String

    If CheckAutoUPDLastFile = 1 Then
            '/////////////////////////////////////////////////////start Update
            For itf = 0 To UBound(SplitVals)
                SplVals = Split(SplitVals(itf), "|")
                ' Only entries with a hash longer than one character whose path stays inside
                ' AppPath are considered.
                If Len(Trim(SplVals(2))) > 1 AndAlso IsInsideAppPath(Trim(SplVals(0))) Then
                    If InitFileEX(AppPath & "\" & Trim(SplVals(0))) Then
                        Dim LocalMD5 As String = Trim(GetMD5Checksum(AppPath & "\" & Trim(SplVals(0))))
                        If LocalMD5 <> Trim(SplVals(2)) Then
                            ' A changed main executable or Uninstall.exe is listed only when a
                            ' newer version exists, and a changed Config.set is never listed.
                            ' Matching is by substring in lowercase.
                            If InStr(LCase(Trim(SplVals(0))), LCase("Dorretro Cleaner.exe")) And Not NeedUpdate=1 Then
                            ElseIf InStr(LCase(Trim(SplVals(0))), LCase("Config.set")) Then
                            ElseIf InStr(LCase(Trim(SplVals(0))), LCase("Uninstall.exe")) And Not NeedUpdate=1 Then
                            Else
                            AvaliableUPD = 1
                                Dim item = New ListViewItem()
                                item.Text = Trim(SplVals(0))
                                item.SubItems.Add(1).Text = Trim(SplVals(1))
                                item.SubItems.Add(2).Tag = Trim(SplVals(2))
                                item.ImageIndex = 0
                                items.Add(item)
                            End If
                        End If
                    Else
                        ' Missing files are listed unless they are Uninstall.exe or Config.set,
                        ' and no hash comparison is needed for them.
                        If InStr(LCase(Trim(SplVals(0))), LCase("Uninstall.exe")) Then
                        ElseIf InStr(LCase(Trim(SplVals(0))), LCase("Config.set")) Then
                        Else
                            AvaliableUPD = 1
                            Dim item = New ListViewItem()
                            item.Text = Trim(SplVals(0))
                            item.SubItems.Add(1).Text = Trim(SplVals(1))
                            item.SubItems.Add(2).Tag = Trim(SplVals(2))
                            item.ImageIndex = 0
                            items.Add(item)
                        End If
                    End If
                End If
            Next itf
    End If
EndCheckUPD = 1
End Sub



End Module
