' Checks a Start Menu ordering key under the current user and, when its Programs subfolder exists
' in none of the searched folders, adds the key to ListView1.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Function CheckStartMenu(ByVal RootKey As String, ByVal SKey As String)
        On Error Resume Next
        Dim SearchKeys As String = ""
        Dim SK1 As String = ""
        Dim lSKey = 0, SkeyOrg As String
        ' Nothing happens unless the key exists under HKEY_CURRENT_USER; RootKey only appears in
        ' the displayed path.
        If CheckKeyExist(ERegistryPossibleRoots.HKEY_CURRENT_USER, SKey) Then
            If InStr(1, LCase(SKey), LCase("Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\")) Then
                ' This counts the characters after the base path ending in Programs; the Start
                ' Menu2 base is one character longer.
                lSKey = Len(SKey) - Len("Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu2\Programs")
            Else
                lSKey = Len(SKey) - Len("Software\Microsoft\Windows\CurrentVersion\Explorer\MenuOrder\Start Menu\Programs")
            End If
            SearchKeys = ""
            ' Dropping one character skips the backslash after Programs, so "...\Start
            ' Menu\Programs\Games" gives lSKey 6 and SearchKeys "Games".
            SearchKeys = Strings.Right(SKey, lSKey - 1)
            ' The entry is listed as obsolete only when this folder is missing from the user's
            ' Start Menu, the user's Programs folder and the shared Programs folder.
            If Not InitFileEX2(DecodeEnvironmentPath(Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "\" & SearchKeys)) And Not InitFileEX2(DecodeEnvironmentPath(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\" & SearchKeys)) And Not InitFileEX2(DecodeEnvironmentPath(commonProgramsPath & "\" & SearchKeys)) Then
                ListViewName = ListView1
                AddItem("", SearchKeys, "" & RootKey & "\" & SKey, LanguageBD(4), 17)
            End If
        End If
    End Function
End Class
