Public Class Form15

    ''' <summary>
    ''' The search of this window, in VReg's manual mode (SearchThreadCount 101). Its SearchFound
    ''' is raised on VReg's worker thread.
    ''' </summary>
    Dim WithEvents VMRegManualFind As VReg
    ''' <summary>
    ''' 1 while Button1 runs a search. A second click, or closing the window, stops it.
    ''' </summary>
    Dim NowIsSearch As Integer = 0
    ''' <summary>
    ''' For CheckBox1 to CheckBox9 in order: their SettingAPP slot and their key in [SearchInReg]
    ''' (GetSettings reads them back).
    ''' </summary>
    Dim OptSlots() As Integer = {42, 43, 44, 41, 40, 39, 38, 37, 36}
    Dim OptKeys() As String = {"SearchInKey", "SearchInValName", "SearchWholeWords", "SearchString", "SearchDWord", "SearchQWord", "SearchExpandString", "SearchMultyString", "SearchBynary"}

    Private Sub Form15_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim i As Integer
        SetLanguage()
        For i = 0 To 8
            CType(Me.Controls("CheckBox" & (i + 1)), CheckBox).Checked = (SettingAPP(OptSlots(i)) = "1")
        Next
    End Sub

    Public Sub SetLanguage()
        On Error Resume Next
        Me.Text = LanguageBD(407)
        For Each ctrl As Control In EnumerateAllControlsOnAForm(Me)
            If ctrl.Tag <> "" Then
                If Trim(LanguageBD(Val(ctrl.Tag))) <> "" Then ctrl.Text = LanguageBD(Val(ctrl.Tag))
            End If
        Next
        If NowIsSearch = 1 Then
            Button1.Text = LanguageBD(185) 'Stop
        Else
            Button1.Text = LanguageBD(129) 'Start search
        End If
        ListView6.Columns(0).Text = LanguageBD(86) 'Key
        ListView6.Columns(1).Text = LanguageBD(84) 'Value name
        ListView6.Columns(2).Text = LanguageBD(85) 'Value data
        ListView6.Columns(3).Text = LanguageBD(92) 'Type
        ' The item text of a root is the ROOT_KEYS name that Button1 searches.
        ComboBox5.Items.Clear()
        ComboBox5.Items.Add(LanguageBD(200)) ' "All Root"
        ComboBox5.Items.Add("HKEY_CLASSES_ROOT")
        ComboBox5.Items.Add("HKEY_CURRENT_USER")
        ComboBox5.Items.Add("HKEY_LOCAL_MACHINE")
        ComboBox5.Items.Add("HKEY_USERS")
        ComboBox5.Items.Add("HKEY_CURRENT_CONFIG")
        ComboBox5.SelectedIndex = CInt(Val(SettingAPP(35)))
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Clearing the list for a language change leaves no selection; that is not saved.
        If ComboBox5.SelectedIndex < 0 Then Exit Sub
        SettingAPP(35) = ComboBox5.SelectedIndex.ToString
        writeINI(AppPath() & ConfPatch, "SearchInReg", "Root", SettingAPP(35), False)
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged
        ' The number in the box's name picks its slot: CheckBox1 is index 0.
        Dim i As Integer = CInt(Mid(sender.Name, 9)) - 1
        If sender.Checked Then SettingAPP(OptSlots(i)) = "1" Else SettingAPP(OptSlots(i)) = "0"
        writeINI(AppPath() & ConfPatch, "SearchInReg", OptKeys(i), SettingAPP(OptSlots(i)), False)
    End Sub

    ''' <summary>
    ''' Searches the chosen root, or with "All Root" the five roots one after the other, for the
    ''' text in TextBox1. Key names (CheckBox1), value names (CheckBox2) and the data of the value
    ''' kinds ticked in CheckBox4 to CheckBox9; CheckBox3 compares whole strings. DoSearch keeps
    ''' the window's messages flowing, so a click while it runs comes back here and stops it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        If NowIsSearch = 1 Then
            NowIsSearch = 0
            VMRegManualFind.StopSearch()
            Exit Sub
        End If
        NowIsSearch = 1
        Button1.Text = LanguageBD(185)
        Label3.Text = ""
        ListView6.Items.Clear()
        Dim i As Integer
        For i = 1 To ComboBox5.Items.Count - 1
            If NowIsSearch = 0 Then Exit For
            If ComboBox5.SelectedIndex = 0 Or ComboBox5.SelectedIndex = i Then
                VMRegManualFind = New VReg
                VMRegManualFind.RootKey = [Enum].Parse(GetType(VReg.ROOT_KEYS), ComboBox5.Items(i).ToString)
                VMRegManualFind.SubKey = ""
                VMRegManualFind.SearchString = TextBox1.Text
                If CheckBox3.Checked Then VMRegManualFind.SearchFlags = VReg.SEARCH_FLAGS.WHOLE_STRING Else VMRegManualFind.SearchFlags = 0
                VMRegManualFind.RecurseSearch = True
                VMRegManualFind.SearchWithoutKeys = False
                ' The values of the root itself go through the SearchFlags pass, which knows none
                ' of the switches below.
                VMRegManualFind.SearchWithoutValue = True
                VMRegManualFind.ScanKey = CheckBox1.Checked
                VMRegManualFind.ScanName = CheckBox2.Checked
                ' The data test runs only for the kinds switched on, so with no kind ticked no
                ' data is compared.
                VMRegManualFind.ScanVal = True
                VMRegManualFind.StringS = CheckBox4.Checked
                VMRegManualFind.DwordS = CheckBox5.Checked
                VMRegManualFind.QwordS = CheckBox6.Checked
                VMRegManualFind.ExpandStringS = CheckBox7.Checked
                VMRegManualFind.MultyStringS = CheckBox8.Checked
                VMRegManualFind.BinaryS = CheckBox9.Checked
                VMRegManualFind.SearchThreadCount = 101
                VMRegManualFind.DoSearch()
            End If
        Next
        NowIsSearch = 0
        Button1.Text = LanguageBD(129)
        Label3.Text = LanguageBD(241) & " " & LanguageBD(164) & " " & ListView6.Items.Count
    End Sub

    ''' <summary>
    ''' One row per hit: key, value name, value data, type. Key-name hits come as "*", "*", "Key".
    ''' </summary>
    Private Sub VMRegManualFind_SearchFound(ByVal sRootKey As String, ByVal sKey As String, ByVal sValueName As String, ByVal sValue As Object, ByVal lFound As VReg.FOUND_WHERE, ByVal vType As String) Handles VMRegManualFind.SearchFound
        On Error Resume Next
        If ListView6.InvokeRequired Then
            ListView6.Invoke(New Action(Of String, String, String, Object, VReg.FOUND_WHERE, String)(AddressOf VMRegManualFind_SearchFound), sRootKey, sKey, sValueName, sValue, lFound, vType)
            Exit Sub
        End If
        With ListView6.Items.Add(sRootKey & "\" & sKey)
            .SubItems.Add(sValueName)
            .SubItems.Add(CStr(sValue))
            .SubItems.Add(vType)
        End With
    End Sub

    Private Sub Form15_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        NowIsSearch = 0
        If VMRegManualFind IsNot Nothing Then VMRegManualFind.StopSearch()
    End Sub

End Class
