''' <summary>
''' STAND-IN for outside code. The real USBLib reads the serial numbers of USB drives; it is not
''' to be had here. This stand-in finds no device, so the USB part of the licence's hardware match
''' (Module1.CheckHardware) never matches.
''' </summary>
Namespace USBLib
    Public Class USB
        Public Class USBDevice
            Public SerialNumber As String = ""
            Public Product As String = ""
        End Class

        ''' <summary>
        ''' The USB device of a drive letter such as "E:"; always Nothing here (no device found).
        ''' </summary>
        Public Shared Function FindDriveLetter(ByVal driveLetter As String) As USBDevice
            Return Nothing
        End Function
    End Class
End Namespace
