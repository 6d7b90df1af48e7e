Imports System.IO
Imports System.Text

''' <summary>
''' Reads and writes the INI files (settings, languages, backup headers) in managed code. A file
''' is written in UTF-16, because SaveRegBackUP appends its backup lines to the same files in that
''' encoding; it is read in the encoding its byte order mark names, else in the ANSI code page.
''' Lines that are not the entry being written are kept as they are.
''' </summary>
Module Iniwork

    ''' <summary>
    ''' Sets key=value in [section], creating the file and the section when missing. With delete
    ''' True the key's line is removed instead. Like the Windows call it replaces, it reports no
    ''' error: a file that cannot be read or written is left as it is.
    ''' </summary>
    Public Sub writeINI(ByVal sFile As String, ByVal sSection As String, ByVal sKey As String, ByVal sValue As String, ByVal delete As Boolean)
        Try
            Dim lines As List(Of String) = ReadIni(sFile)
            Dim secStart As Integer = FindSection(lines, sSection)
            If secStart < 0 Then
                If delete Then Exit Sub
                lines.Add("[" & sSection & "]")
                secStart = lines.Count - 1
            End If
            ' A new key goes after the last non-blank line of the section.
            Dim insertAt As Integer = secStart + 1
            Dim i As Integer = secStart + 1
            Do While i < lines.Count
                If IsSection(lines(i)) Then Exit Do
                If IsKey(lines(i), sKey) Then
                    If delete Then lines.RemoveAt(i) Else lines(i) = sKey & "=" & sValue
                    File.WriteAllLines(sFile, lines, Encoding.Unicode)
                    Exit Sub
                End If
                If Trim(lines(i)) <> "" Then insertAt = i + 1
                i += 1
            Loop
            If delete Then Exit Sub
            lines.Insert(insertAt, sKey & "=" & sValue)
            File.WriteAllLines(sFile, lines, Encoding.Unicode)
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    ''' <summary>
    ''' The value of key in [section], trimmed; sDefault when the file, the section or the key is
    ''' missing. Section and key names are compared without regard to case.
    ''' </summary>
    Public Function sGetINI(ByVal sFile As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
        Try
            Dim lines As List(Of String) = ReadIni(sFile)
            Dim i As Integer = FindSection(lines, sSection)
            If i < 0 Then Return sDefault
            For i = i + 1 To lines.Count - 1
                If IsSection(lines(i)) Then Exit For
                If IsKey(lines(i), sKey) Then Return Trim(Mid(lines(i), InStr(lines(i), "=") + 1))
            Next
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
        Return sDefault
    End Function

    ''' <summary>
    ''' The key names of [section] in file order; an empty array when there are none.
    ''' </summary>
    Public Function sGetINIAllKeyInSection(ByVal sFile As String, ByVal sSection As String) As String()
        Dim keys As New List(Of String)
        Try
            Dim lines As List(Of String) = ReadIni(sFile)
            Dim i As Integer = FindSection(lines, sSection)
            If i >= 0 Then
                For i = i + 1 To lines.Count - 1
                    If IsSection(lines(i)) Then Exit For
                    If InStr(lines(i), "=") > 1 Then keys.Add(Trim(Left(lines(i), InStr(lines(i), "=") - 1)))
                Next
            End If
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
        Return keys.ToArray()
    End Function

    Private Function ReadIni(ByVal sFile As String) As List(Of String)
        Dim lines As New List(Of String)
        If File.Exists(sFile) Then lines.AddRange(File.ReadAllLines(sFile, Encoding.Default))
        Return lines
    End Function

    Private Function IsSection(ByVal line As String) As Boolean
        Return LTrim(line).StartsWith("[")
    End Function

    ''' <summary>
    ''' Index of the "[section]" line, or -1.
    ''' </summary>
    Private Function FindSection(ByVal lines As List(Of String), ByVal sSection As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(Trim(lines(i)), "[" & Trim(sSection) & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Function IsKey(ByVal line As String, ByVal sKey As String) As Boolean
        Dim eq As Integer = InStr(line, "=")
        Return eq > 0 AndAlso String.Equals(Trim(Left(line, eq - 1)), Trim(sKey), StringComparison.OrdinalIgnoreCase)
    End Function
End Module
