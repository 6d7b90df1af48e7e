' Turns registry search hits into list rows for two panes: software keys under HKCU and HKLM, and
' startup entries. Each key from the first software search goes to InitOthersRegObect. When that
' returns True and ScanSoftwareControl is 1, a second search starts on the key, and its hits build
' rows from the key's path. When it returns False and ScanSoftwareControl is 0, a row is added
' directly. Every software row goes into ListView3 and ManualSoftInitCheck in one step, so both
' lists keep the same order and Names. Startup hits fill ListView4, each row with its own image in
' ImageList5ForSrartUp.
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles each key reported by the first software search. Only HKEY_CURRENT_USER and
    ''' HKEY_LOCAL_MACHINE roots are handled; any other root adds nothing.
    ''' </summary>
    Private Sub VMRegSoftwareKeySet_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegSoftwareKeySet.SearchFound
        Dim itemOut As String
        Dim groupOut As String
        Dim subkey As String
        Dim subkeyTREE As String
        Dim subkeyTREEIndex As Integer

        ' With On Error Resume Next, a failing statement is skipped and the handler carries on
        ' with the next one.
        On Error Resume Next
        ' The comparison ignores case, so "SOFTWARE\Microsoft" is skipped as well. These five
        ' container keys never become rows or start a second search.
        If LCase(sKey) = LCase("Software\Classes") Or LCase(sKey) = LCase("Software\Microsoft") Or LCase(sKey) = LCase("Software\Wow6432Node") Or LCase(sKey) = LCase("Software\Wow6432Node\Classes") Or LCase(sKey) = LCase("Software\Wow6432Node\Microsoft") Then Exit Sub
        Select Case sRootKey
            Case "HKEY_CURRENT_USER"
                ' A True result counts toward the label refresh below. Only this branch increments
                ' FastGetItemSoftKey.
                If InitOthersRegObect("HKEY_CURRENT_USER", sKey, False, 0) Then
                    FastGetItemSoftKey = FastGetItemSoftKey + 1

                    ' The second search uses the found key as its base, matches key names with an
                    ' empty search string and does not recurse. Its hits arrive in
                    ' VMRegSoftwareKeySet2_SearchFound.
                    If ScanSoftwareControl = 1 Then
                        VMRegSoftwareKeySet2.RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
                        VMRegSoftwareKeySet2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                        VMRegSoftwareKeySet2.SubKey = sKey
                        VMRegSoftwareKeySet2.SearchString = ""
                        VMRegSoftwareKeySet2.RecurseSearch = False
                        VMRegSoftwareKeySet2.SearchWithoutKeys = False
                        VMRegSoftwareKeySet2.SearchWithoutValue = True
                        VMRegSoftwareKeySet2.SearchThreadCount = 0
                        VMRegSoftwareKeySet2.DoSearch()
                    End If

                Else
                    'Add Item for all user
                    If ScanSoftwareControl = 0 Then
                        Dim win64bit As Integer
                        Dim pointsINLEN As Integer
                        win64bit = 0
                        subkeyTREE = sKey
                        ' On 64-bit Windows, a key under "Software\Wow6432Node" is marked as the
                        ' 32-bit view. The check takes the first 20 characters, the length of that
                        ' prefix, and compares them without case.
                        If isWin64() Then
                            pointsINLEN = Len("Software\Wow6432Node")
                            If LCase(Mid$(subkeyTREE, 1, pointsINLEN)) = LCase("Software\Wow6432Node") Then
                                win64bit = 64
                                subkeyTREE = "Software" & Mid$(subkeyTREE, pointsINLEN + 1, Len(subkeyTREE) - pointsINLEN)
                            End If
                        End If
                        ' The row text comes from the language table. The second column gets only
                        ' the last key of the path.
                        itemOut = LanguageBD(5)
                        subkey = GetLastKeyInPath(sKey)
                        groupOut = "HKCU"
                        ' Image index 0 marks HKCU rows; the HKLM branch uses 1.
                        subkeyTREEIndex = 0
                        If win64bit = 64 Then groupOut = groupOut & "*32 Bit"
                        ' The new row is always last, so Count - 1 is its index. That index is
                        ' written into Tag as "index|root\key" and into Name.
                        ListView3.Items.Add(itemOut, subkeyTREEIndex)
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = subkey
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = groupOut
                        ListView3.Items(ListView3.Items.Count - 1).Tag = ListView3.Items.Count - 1 & "|" & sRootKey & "\" & sKey
                        ListView3.Items(ListView3.Items.Count - 1).Name = ListView3.Items.Count - 1
                        ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1

                        ' The matching row in ManualSoftInitCheck gets the same columns. It adds
                        ' the image index and the full path as text columns 3 and 4.
                        ManualSoftInitCheck.Items.Add(itemOut)
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(1).Text = subkey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(2).Text = groupOut
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(3).Text = subkeyTREEIndex
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(4).Text = sRootKey & "\" & sKey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Tag = ManualSoftInitCheck.Items.Count - 1 & "|" & sRootKey & "\" & sKey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Name = ManualSoftInitCheck.Items.Count - 1
                    End If


                End If

            Case "HKEY_LOCAL_MACHINE"
                If InitOthersRegObect("HKEY_LOCAL_MACHINE", sKey, False, 0) Then
                    FastGetItemSoftKey = FastGetItemSoftKey + 1

                    If ScanSoftwareControl = 1 Then
                        VMRegSoftwareKeySet2.RootKey = VReg.ROOT_KEYS.HKEY_LOCAL_MACHINE
                        VMRegSoftwareKeySet2.SearchFlags = VReg.SEARCH_FLAGS.KEY_NAME
                        VMRegSoftwareKeySet2.SubKey = sKey
                        VMRegSoftwareKeySet2.SearchString = ""
                        VMRegSoftwareKeySet2.RecurseSearch = False
                        VMRegSoftwareKeySet2.SearchWithoutKeys = False
                        VMRegSoftwareKeySet2.SearchWithoutValue = True
                        VMRegSoftwareKeySet2.SearchThreadCount = 0
                        VMRegSoftwareKeySet2.DoSearch()
                    End If

                Else
                    'Add Item for all user
                    If ScanSoftwareControl = 0 Then
                        Dim win64bit As Integer
                        Dim pointsINLEN As Integer
                        win64bit = 0
                        subkeyTREE = sKey
                        If isWin64() Then
                            pointsINLEN = Len("Software\Wow6432Node")
                            If LCase(Mid$(subkeyTREE, 1, pointsINLEN)) = LCase("Software\Wow6432Node") Then
                                win64bit = 64
                                subkeyTREE = "Software" & Mid$(subkeyTREE, pointsINLEN + 1, Len(subkeyTREE) - pointsINLEN)
                            End If
                        End If
                        itemOut = LanguageBD(5)
                        subkey = GetLastKeyInPath(sKey)
                        groupOut = "HKLM"
                        ' Mirrors the HKCU branch, with group "HKLM" and image index 1.
                        subkeyTREEIndex = 1
                        If win64bit = 64 Then groupOut = groupOut & "*32 Bit"
                        ListView3.Items.Add(itemOut, subkeyTREEIndex)
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = subkey
                        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = groupOut
                        ListView3.Items(ListView3.Items.Count - 1).Tag = ListView3.Items.Count - 1 & "|" & sRootKey & "\" & sKey
                        ListView3.Items(ListView3.Items.Count - 1).Name = ListView3.Items.Count - 1
                        ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1

                        ManualSoftInitCheck.Items.Add(itemOut)
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(1).Text = subkey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(2).Text = groupOut
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(3).Text = subkeyTREEIndex
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(4).Text = sRootKey & "\" & sKey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Tag = ManualSoftInitCheck.Items.Count - 1 & "|" & sRootKey & "\" & sKey
                        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Name = ManualSoftInitCheck.Items.Count - 1
                    End If

                End If

        End Select

        ' The label is refreshed once per 55 counted keys, then the counter restarts at 0. Any
        ' remainder below 55 does not refresh it here.
        If FastGetItemSoftKey >= 55 Then
            FastGetItemSoftKey = 0

            ToolStripLabel4.Text = LanguageBD(164) & " " & ManualSoftInitCheck.Items.Count & " | " & LanguageBD(162) & " " & ManualSoftInitCheck.CheckedItems.Count

        End If

    End Sub
    ''' <summary>
    ''' Carries a check mark of ListView3 to its row in ManualSoftInitCheck, which the backup and the
    ''' delete read. The two rows share their Name.
    ''' </summary>
    Private Sub ListView3_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView3.ItemChecked
        On Error Resume Next
        ' Name is a String, so this looks the row up by key rather than by position. It works
        ' because both rows got the same index text as their Name.
        ManualSoftInitCheck.Items(e.Item.Name).Checked = e.Item.Checked
    End Sub
    ''' <summary>
    ''' Handles the hits of the second, one-level search and adds one row per hit. Unlike the first
    ''' handler, it makes no InitOthersRegObect check.
    ''' </summary>
    Private Sub VMRegSoftwareKeySet2_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegSoftwareKeySet2.SearchFound
        Dim itemOut As String
        Dim groupOut As String
        Dim subkeyTREE As String
        Dim firstPoint As Integer
        Dim subkey As String
        Dim subkeyTREEIndex As Integer
        Dim win64bit As Integer
        Dim pointsINLEN As Integer
        On Error Resume Next
        ' If the path starts with "Software\Wow6432Node", the prefix is folded back to "Software"
        ' for parsing. The 32-bit mark is kept for the group column.
        win64bit = 0
        subkeyTREE = sKey
        If isWin64() Then
            pointsINLEN = Len("Software\Wow6432Node")
            If LCase(Mid$(subkeyTREE, 1, pointsINLEN)) = LCase("Software\Wow6432Node") Then
                win64bit = 64
                subkeyTREE = "Software" & Mid$(subkeyTREE, pointsINLEN + 1, Len(subkeyTREE) - pointsINLEN)
            End If
        End If


        itemOut = ""
        groupOut = ""
        pointsINLEN = 0
        ' Splits the folded path at its first two backslashes. For
        ' "Software\Wow6432Node\Acme\Tool", the path becomes "Software\Acme\Tool" and the
        ' backslashes sit at 8 and 13. itemOut = Mid(s, 10, 4) = "Acme".
        pointsINLEN = subkeyTREE.IndexOf("\")
        If pointsINLEN > 0 Then
            firstPoint = subkeyTREE.IndexOf("\", pointsINLEN + 1)
            If firstPoint > 0 Then
                itemOut = Mid$(subkeyTREE, pointsINLEN + 1 + 1, firstPoint - pointsINLEN - 1)
            End If
        End If
        ' Takes everything after the second backslash, so the example gives "Tool". With only one
        ' backslash, firstPoint is -1, itemOut stays empty, and groupOut becomes the whole path.
        groupOut = Mid$(subkeyTREE, firstPoint + 1 + 1, Len(subkeyTREE) - firstPoint)
        subkey = ""

        Select Case sRootKey
            Case "HKEY_CURRENT_USER"
                subkey = "HKCU"

                subkeyTREEIndex = 0

            Case "HKEY_LOCAL_MACHINE"
                subkey = "HKLM"

                subkeyTREEIndex = 1

        End Select
        ' Columns are swapped relative to the first handler: here the second column holds the
        ' remaining path and the third holds the hive label.
        If win64bit = 64 Then subkey = subkey & "*32 Bit"

        ' The row goes into both lists, using the same index in Tag and Name as in the first
        ' handler.
        ListView3.Items.Add(itemOut, subkeyTREEIndex)
        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(1).Text = groupOut
        ListView3.Items(ListView3.Items.Count - 1).SubItems.Add(2).Text = subkey
        ListView3.Items(ListView3.Items.Count - 1).Tag = ListView3.Items.Count - 1 & "|" & sRootKey & "\" & sKey
        ListView3.Items(ListView3.Items.Count - 1).Name = ListView3.Items.Count - 1
        ListView3.Items(ListView3.Items.Count - 1).IndentCount = 1

        ManualSoftInitCheck.Items.Add(itemOut)
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(1).Text = groupOut
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(2).Text = subkey
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(3).Text = subkeyTREEIndex
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).SubItems.Add(4).Text = sRootKey & "\" & sKey
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Tag = ManualSoftInitCheck.Items.Count - 1 & "|" & sRootKey & "\" & sKey
        ManualSoftInitCheck.Items(ManualSoftInitCheck.Items.Count - 1).Name = ManualSoftInitCheck.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Adds one ListView4 row per startup value found. The location column shows the hive and the
    ''' last key, for example "HKCU\Run", plus "*32 Bit" for the Wow6432Node view.
    ''' </summary>
    Private Sub VMRegStartUPRunKey_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegStartUPRunKey.SearchFound
        Dim subkeyTREE As String
        Dim subkey As String = ""
        Dim KeyFileValue As String
        Dim win64bit As Integer
        Dim xIcon As Icon = Nothing
        On Error Resume Next
        win64bit = 0
        subkeyTREE = sKey
        If isWin64() Then
            Dim pointsINLEN As Integer
            pointsINLEN = Len("Software\Wow6432Node")
            If LCase(Mid$(subkeyTREE, 1, pointsINLEN)) = LCase("Software\Wow6432Node") Then
                win64bit = 64
            End If
        End If
        Select Case sRootKey
            Case "HKEY_CURRENT_USER"
                subkey = "HKCU\" & GetLastKeyInPath(sKey)
            Case "HKEY_LOCAL_MACHINE"
                subkey = "HKLM\" & GetLastKeyInPath(sKey)


        End Select
        If win64bit = 64 Then subkey = subkey & "*32 Bit"


        ' The value is cleaned by CorectStr before the file test. The row still shows the raw
        ' sValue.
        KeyFileValue = CorectStr(sValue)
        ' When InitFileEX accepts the path, the file's associated icon is stored as a bitmap.
        ' Dispose frees the icon once it has been copied.
        If InitFileEX(KeyFileValue) Then
            xIcon = Icon.ExtractAssociatedIcon(KeyFileValue)
            ImageList5ForSrartUp.Images.Add(xIcon.ToBitmap)
            xIcon.Dispose()

        Else

            ' Otherwise the first image of ImageList2 is added, so one image is still added per
            ' row.
            ImageList5ForSrartUp.Images.Add(ImageList2.Images(0))
        End If
        ' The image just added is last in the list, so Count - 1 is this row's image index.
        ListView4.Items.Add(sValueName, ImageList5ForSrartUp.Images.Count - 1)
        ListView4.Items(ListView4.Items.Count - 1).SubItems.Add(1).Text = sValue
        ListView4.Items(ListView4.Items.Count - 1).SubItems.Add(2).Text = subkey

        ListView4.Items(ListView4.Items.Count - 1).IndentCount = 1
        ' Unlike the software pane, this label is refreshed on every hit.
        ToolStripLabel5.Text = LanguageBD(164) & " " & ListView4.Items.Count & " | " & LanguageBD(162) & " " & ListView4.CheckedItems.Count

    End Sub

End Class
