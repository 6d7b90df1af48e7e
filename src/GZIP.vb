' Compresses byte arrays and files with GZipStream and reverses the process. The file helpers load
' the whole file into memory, pass it through CompressByte or DecompressByte, and write the result
' in one call. DecompressByte sizes its output from the four-byte length field near the end of the
' data, where CompressByte's output layout places it.
Option Explicit On
Imports System.IO
Imports System.IO.Compression
Module GZIP
    Public Function CompressByte(ByVal byteSource() As Byte) As Byte()
        Dim output As Byte()
        Dim ms As New MemoryStream
        ' leaveOpen is True, so disposing the GZipStream flushes the final block and trailer into
        ' ms without closing it, and ms can then be read back below.
        Dim zip As New GZipStream(ms, CompressionMode.Compress, True)
        zip.Write(byteSource, 0, byteSource.Length)
        zip.Dispose()

        ms.Position = 0
        ' ReDim output(n) makes n+1 elements, so the array ends with one zero byte after the gzip
        ' data; e.g. a 30-byte stream yields 31 bytes.
        ReDim output(CInt(ms.Length))
        ms.Read(output, 0, output.Length)
        ms.Dispose()

        CompressByte = output
    End Function

    Public Function DecompressByte(ByVal byteCompressed() As Byte) As Byte()
        Try
            Dim output() As Byte
            Dim ms As New MemoryStream(byteCompressed)
            Dim zip As New GZipStream(ms, CompressionMode.Decompress)

            Dim intSizeOrigBuffer As Integer
            Dim intSizeOrig(3) As Byte

            ' Because of that extra trailing byte, the gzip length field sits at Length-5 to
            ' Length-2; an input shorter than five bytes throws here, and the method returns
            ' Nothing.
            ms.Position = ms.Length - 5                   '最后4字节
            ms.Read(intSizeOrig, 0, 4)
            intSizeOrigBuffer = BitConverter.ToInt32(intSizeOrig, 0)
            ms.Position = 0
            ReDim output(intSizeOrigBuffer - 1)
            Dim intRead As Integer = 0
            ' Loops because a single Read may return fewer bytes than requested; a 0 return ends
            ' the loop with the remaining bytes left zero.
            Do While intRead < intSizeOrigBuffer
                Dim intCount As Integer = zip.Read(output, intRead, intSizeOrigBuffer - intRead)
                If intCount = 0 Then Exit Do
                intRead += intCount
            Loop

            zip.Dispose()
            ms.Dispose()

            Return output
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' On any exception the function ends without a Return and so yields False; DeCompressFile
    ''' behaves the same, including when DecompressByte returns Nothing.
    ''' </summary>
    Public Function CompressFile(ByVal InputFile As String, ByVal OutFile As String) As Boolean
        Try
            Dim ByteSource() As Byte
            Dim ByteCompressed() As Byte

            ByteSource = File.ReadAllBytes(InputFile)
            ByteCompressed = CompressByte(ByteSource)
            File.WriteAllBytes(OutFile, ByteCompressed)
            Return True
        Catch ex As Exception

        End Try
    End Function

    Public Function DeCompressFile(ByVal InputFile As String, ByVal OutFile As String) As Boolean
        Try
            Dim ByteSource() As Byte


            ByteSource = DecompressByte(File.ReadAllBytes(InputFile))
            File.WriteAllBytes(OutFile, ByteSource)
            Return True
        Catch ex As Exception

        End Try
    End Function
End Module
