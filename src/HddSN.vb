' Reads text fields from a disk's 512-byte identify block through the SMART receive-drive-data
' device control. The three public getters each pass a field selector to CmnGetHDData. It picks a
' byte window, opens a device handle according to the platform code in mvarPlatform, addresses the
' drive held in mvarCurrentDrive (set through CurrentDrive), sends the request and decodes the
' window. Nothing is cached, so every getter call opens, queries and closes the device again.
Imports System.Runtime.InteropServices

'HDD硬件信息类
''' <summary>
''' Reads the model number, serial number and firmware revision of a physical disk from its ATA
''' IDENTIFY DEVICE data, using the SMART receive-drive-data IOCTL.
''' </summary>
Public Class HddSN
    'Win32 API函数和数据结构
    Private Const INVALID_HANDLE_VALUE As Integer = -1
    Private Const VER_PLATFORM_WIN32S As Integer = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
    Private Const VER_PLATFORM_WIN32_NT As Integer = 2

    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128), VBFixedString(128)> Dim szCSDVersion As String
    End Structure

    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" _
 (ByVal lpVersionInformation As OSVERSIONINFO) As Integer

    Private Declare Auto Function CreateFile Lib "kernel32.dll" Alias "CreateFile" (ByVal lpFileName As _
     String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, _
     ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As _
     Integer, ByVal dwFlagsAndAttributes As Integer, _
     ByVal hTemplateFile As IntPtr) As IntPtr

    <DllImport("kernel32.dll")> Private Shared Function CloseHandle(ByVal hObject As Integer) As Integer
    End Function

    '用于SMART IO（SENDCMDOUTPARAMS中的ircDriveRegs成员值为DFP_RECEIVE_DRIVE_DATA）
    Private Const DFP_RECEIVE_DRIVE_DATA As Integer = &H7C088

    '用于SMART IO
    <DllImport("kernel32.dll", SetLastError:=True)> Private Shared Function DeviceIoControl(ByVal hDevice As Integer, _
     ByVal dwIoControlCode As Integer, <[In]()> ByRef lpInBuffer As SENDCMDINPARAMS, _
     ByVal nInBufferSize As Integer, <[In](), Out()> ByRef lpOutBuffer As SENDCMDOUTPARAMS, _
     ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, _
     ByVal lpOverlapped As Integer) As Integer
    End Function

    <DllImport("kernel32.dll")> Public Shared Sub ZeroMemory(ByRef addr As Object, ByVal size As Int32)
    End Sub
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Public Shared Sub CopyMemory(ByVal destination As IntPtr, ByVal source As IntPtr, ByVal length As UInteger)
    End Sub

    'SMART IO用
    Private Const FILE_SHARE_READ As Integer = &H1
    Private Const FILE_SHARE_WRITE As Integer = &H2
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const OPEN_EXISTING As Integer = 3
    Private Const CREATE_NEW As Integer = 1


    Private Declare Function GetLastError Lib "kernel32" () As Long


    Private Structure DRIVERSTATUS
        Dim bDriverError As Byte
        Dim bIDEError As Byte
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)> Dim bReserved() As Byte
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)> Dim dwReserved() As Integer
    End Structure

    'BYTE IDE寄存器用
    Private Structure IDEREGS
        Dim bFeaturesReg As Byte
        Dim bSectorCountReg As Byte
        Dim bSectorNumberReg As Byte
        Dim bCylLowReg As Byte
        Dim bCylHighReg As Byte
        Dim bDriveHeadReg As Byte
        Dim bCommandReg As Byte
        Dim bReserved As Byte
    End Structure

    '用于功能DFP_RECEIVE_DRIVE_DATA (with SMART IO)
    Private Structure SENDCMDINPARAMS
        Dim cBufferSize As Integer
        Dim irDriveRegs As IDEREGS
        Dim bDriveNumber As Byte
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=25)> Dim bReserved() As Byte
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4)> Dim dwReserved() As Integer
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Dim bBuffer() As Byte
    End Structure


    '硬盘信息类型 (外部用)
    Public Enum HDINFO
        HD_MODEL_NUMBER
        HD_SERIAL_NUMBER
        HD_FIRMWARE_REVISION
    End Enum

    ''' <summary>
    ''' Receives the driver status followed by the 512-byte identify block that CmnGetHDData slices;
    ''' bBuffer index 0 is the block's first byte.
    ''' </summary>
    Private Structure SENDCMDOUTPARAMS
        Dim cBufferSize As Integer
        Dim DriverStatus As DRIVERSTATUS
        <MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=512)> Dim bBuffer() As Byte    '512-size
    End Structure

    ''' <summary>
    ''' Physical drive index used both in the device path and in the drive/head register; it
    ''' defaults to 0, so an untouched instance queries PhysicalDrive0.
    ''' </summary>
    Private mvarCurrentDrive As Integer
    ''' <summary>
    ''' Set only by Class_Initialize, to "32S", "W95", "W98", "WNT" or "Unk"; CmnGetHDData chooses
    ''' how to open the device from it.
    ''' </summary>
    Private mvarPlatform As String

    Public Sub New()
    End Sub
    '------------------------------------------------------------------------
    '获得硬盘的模式号
    Public Function GetModelNumber() As String
        Return CmnGetHDData(HDINFO.HD_MODEL_NUMBER)
    End Function
    '获得硬盘的序列号
    Public Function GetSerialNumber() As String
        Return CmnGetHDData(HDINFO.HD_SERIAL_NUMBER)
    End Function
    '获得硬盘的固件版本
    Public Function GetFirmwareRevision() As String
        Return CmnGetHDData(HDINFO.HD_FIRMWARE_REVISION)
    End Function
    '------------------------------------------------------------------------
    '当前的硬盘(0-3):主1从1主2从2
    Public Property CurrentDrive() As Integer
        Get
            Return mvarCurrentDrive
        End Get
        Set(ByVal Value As Integer)
            ' Accepts 0 to 25; any other value raises error 10000 and leaves the stored drive
            ' unchanged.
            If Value < 0 Or Value > 25 Then Err.Raise(10000, , "Illegal drive number")
            mvarCurrentDrive = Value
        End Set
    End Property
    '当前硬盘信息
    Public ReadOnly Property Platform() As String
        Get
            Return mvarPlatform
        End Get
    End Property
    '------------------------------------------------------------------------

    Private Sub Class_Initialize()
        ' Maps the OS platform id to a short code: id 1 with minor version 0 gives "W95", id 1
        ' otherwise "W98", id 2 "WNT", id 0 "32S", and any other id leaves "Unk".
        Dim osProperty As New OSVERSIONINFO

        ' GetVersionEx reads this size field first to know which structure layout it was given.
        osProperty.dwOSVersionInfoSize = Len(osProperty)
        GetVersionEx(osProperty)

        mvarPlatform = "Unk"

        Select Case osProperty.dwPlatformId
            Case VER_PLATFORM_WIN32S
                mvarPlatform = "32S"
            Case VER_PLATFORM_WIN32_WINDOWS
                If osProperty.dwMinorVersion = 0 Then
                    mvarPlatform = "W95"
                Else
                    mvarPlatform = "W98"
                End If
            Case VER_PLATFORM_WIN32_NT
                mvarPlatform = "WNT"
        End Select
    End Sub


    ''' <summary>
    ''' Returns one trimmed ASCII field from the identify block. It opens a handle, fills the IDE
    ''' registers, sends one identify request and decodes the chosen byte range two bytes at a time.
    ''' </summary>
    Private Function CmnGetHDData(ByVal hdi As HDINFO) As String
        Dim hVxD As Integer
        Dim hDrive As Integer
        Dim udtSciIn As New SENDCMDINPARAMS
        Dim udtSciOut As New SENDCMDOUTPARAMS
        Dim Result As String
        Dim DataStart As Integer
        Dim DataLen As Integer
        Dim I As Integer

        ' Without kernel32 (Mono off Windows) no drive answers: no data, as when Windows refuses
        ' the drive handle.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return ""

        ' Byte windows in the identify block: serial number bytes 20–39, firmware revision 46–53,
        ' model number 54–93 (e.g. model ends at 54 + 40 - 1 = 93).
        Select Case hdi
            Case HDINFO.HD_MODEL_NUMBER
                DataStart = 54
                DataLen = 40
            Case HDINFO.HD_SERIAL_NUMBER
                DataStart = 20
                DataLen = 20
            Case HDINFO.HD_FIRMWARE_REVISION
                DataStart = 46
                DataLen = 8
            Case Else
                Err.Raise(10001, "Illegal HD Data type")
        End Select

        'Class_Initialize()の判断結果によってモジュール内部変数mvarPlatformを初期化
        'mvarPlatformを読み込んでプラットフォームを判断し、
        Select Case mvarPlatform
            'Windows NT/2000/XPの場合はCreateFileAPIを用いてデバイスのファイル・ハンドルを得る
            Case "WNT"
                ' NT-family systems open the physical drive path with read/write access and shared
                ' read/write; e.g. CurrentDrive 2 opens \\.\PhysicalDrive2.
                hVxD = CreateFile("\\.\PhysicalDrive" & mvarCurrentDrive, _
                     GENERIC_READ Or GENERIC_WRITE, _
                     FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                     0, _
                     OPEN_EXISTING, _
                     0, _
                     0 _
                )
                'Windows 95/98の場合はVxD経由でデバイスのファイル・ハンドルを得る
            Case "W95", "W98"
                ' Win9x systems open the SMART VxD device instead of the disk; the drive is then
                ' chosen only through bDriveNumber and the drive/head register.
                hVxD = CreateFile("\\.\Smartvsd", _
                     0, _
                     0, _
                     0, _
                     CREATE_NEW, _
                     0, _
                     0 _
                )
            ' Any other platform string, including "Unk", "32S" and an unset value, takes the same
            ' physical-drive path as NT.
            Case Else
                hVxD = CreateFile("\\.\PhysicalDrive" & mvarCurrentDrive, _
                     GENERIC_READ Or GENERIC_WRITE, _
                     FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                     0, _
                     OPEN_EXISTING, _
                     0, _
                     0 _
                )
        End Select


        ' The IntPtr handle is narrowed to Integer to match the declared DeviceIoControl and
        ' CloseHandle; a zero handle raises error 10003 before any request is sent.
        If hVxD = 0 Then Err.Raise(10003, , "Error on CreateFile")
        hDrive = hVxD

        ' cBufferSize matches the 512-byte bBuffer of SENDCMDOUTPARAMS, so one full identify block
        ' is requested.
        udtSciIn.bDriveNumber = mvarCurrentDrive
        udtSciIn.cBufferSize = 512

        With udtSciIn.irDriveRegs
            ' Odd drive numbers set the device-select bit in the drive/head register (&HB0) and
            ' even ones leave it clear (&HA0); e.g. drive 1 gives &HB0 and drive 2 gives &HA0.
            If (mvarCurrentDrive And 1) Then
                .bDriveHeadReg = &HB0
            Else
                .bDriveHeadReg = &HA0
            End If
            ' &HEC is the ATA IDENTIFY DEVICE command, asking for one 512-byte sector of identify
            ' data.
            .bCommandReg = &HEC
            .bSectorCountReg = 1
            .bSectorNumberReg = 1

        End With


        Call DeviceIoControl(hDrive, DFP_RECEIVE_DRIVE_DATA, udtSciIn, Marshal.SizeOf(udtSciIn), udtSciOut, Marshal.SizeOf(udtSciOut), 0, 0)


        Result = ""

        ' ATA strings store two characters per 16-bit word with the bytes swapped, so byte I+1 is
        ' emitted before byte I; e.g. bytes &H42, &H41 at 54–55 give "AB". The first zero byte
        ' ends the field early.
        For I = DataStart To DataStart + DataLen - 1 Step 2
            If udtSciOut.bBuffer(I + 1) = 0 Then Exit For
            Result = Result & Chr(udtSciOut.bBuffer(I + 1))
            If udtSciOut.bBuffer(I) = 0 Then Exit For
            Result = Result & Chr(udtSciOut.bBuffer(I))

        Next

        CloseHandle(hDrive)

        ' Trim drops the space padding that fills out fixed-length ATA fields.
        Return Trim(Result)

    End Function

End Class
