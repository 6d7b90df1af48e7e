' Holds the program's shared settings, UI resources and scan option arrays as module-level
' globals, and starts the application.
Option Explicit On
Module GlobalVar
    Public SelSettingMenu As Integer = 0

    Public SettingAPP(100) As String
    Public DeleteItemsErr As Boolean = True

    Public LVsizeDef_W As Integer
    Public LVsizeDef_H As Integer

    Public LanguageList(0) As String
    Public StartPageList(6) As String
    Public ScanFileTypeList(17), ScanFileTypeCheck(17) As String
    Public ScanHistoryList(33), ScanHistoryCheck(33) As String

    Public ScanDeleteItemThisList As Integer = 1

    Public ScanDiskList(60), ScanDiskDef(60) As String
    Public DrivePosInListScan As Integer = 60


    Public BtnNormal, BtnMove, BtnIcon As Bitmap
    Public BtnFontColor As Color
    Public IgnLogFPATH As Integer = 0

    Public jb7(2) As String

    Public Sub Main()
        ' This must run before any window is created; then Form1's default instance runs as the
        ' main form.
        Application.SetCompatibleTextRenderingDefault(False)
        Application.EnableVisualStyles()
        Application.Run(Form1)
    End Sub
End Module
