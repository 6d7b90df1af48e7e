Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks one key found by the history category (a FileExts key). The three searchers that
    ''' History creates walk the values of its OpenWithList, OpenWithProgids and UserChoice subkeys
    ''' in HKEY_CURRENT_USER, and their SearchFound handlers report the broken entries.
    ''' </summary>
    Public Function CheckHistory(ByVal sRootKey As String, ByVal sKey As String)
        On Error Resume Next
        Dim Finders() As VReg = {VMRegHistoryWithList, VMRegHistoryWithProgID, VMRegHistoryUserChoice}
        Dim SubKeys() As String = {"\OpenWithList", "\OpenWithProgids", "\UserChoice"}
        Dim i As Integer
        ' Like CheckMedia, the search always runs under CurrentUser, the hive the handlers read.
        For i = 0 To 2
            Finders(i).RootKey = VReg.ROOT_KEYS.HKEY_CURRENT_USER
            Finders(i).SearchFlags = VReg.SEARCH_FLAGS.VALUE_NAME
            Finders(i).SubKey = sKey & SubKeys(i)
            Finders(i).SearchString = ""
            Finders(i).RecurseSearch = False
            ' Only the values of the subkey itself are reported.
            Finders(i).SearchWithoutKeys = True
            Finders(i).SearchWithoutValue = False
            Finders(i).DoSearch()
        Next
    End Function

    ''' <summary>
    ''' Called after Form2's "Start a new search now": runs the registry scan again the way the
    ''' scan button does.
    ''' </summary>
    Public Sub RescanRegIfNeed()
        ScanButton_Click(ScanButton, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Checks every registry result. AutoScanErrInitCheck holds all of them, also the rows that
    ''' the ComboBox10 filter keeps out of ListView1, and DeleteErrors reads its check marks.
    ''' </summary>
    Public Sub SellAllVirtualListReg()
        On Error Resume Next
        For Each Itm As ListViewItem In AutoScanErrInitCheck.Items
            Itm.Checked = True
        Next
        ToolStripLabel1.Text = LanguageBD(164) & " " & AutoScanErrInitCheck.Items.Count & " | " & LanguageBD(162) & " " & AutoScanErrInitCheck.CheckedItems.Count
    End Sub

    ''' <summary>
    ''' Applies header image 0 to 10 (Form14's ComboBox1; 0 is the designer's image). Header 1
    ''' shows no icons; the others show Button5 to Button8, or only Button5 when SettingAPP(53)
    ''' asks for one icon. ResizedForm then places LinkLabel5 beside them.
    ''' </summary>
    Public Sub SetHeaders(ByVal ImageH As String)
        On Error Resume Next
        ' Kept from the first call, which GetSettings makes before any other header is set.
        Static DefHeader1 As Image = PictureBox1.BackgroundImage
        Static DefHeader3 As Image = PictureBox3.BackgroundImage
        Dim Heads() As Image = {Nothing, My.Resources.GlassBlue, My.Resources.MatteBlue, My.Resources.MatteBlue2, My.Resources.MatteGreen, My.Resources.matteGreen2, My.Resources.BtnFlatGreen1, My.Resources.BtnFlatGreen2, My.Resources.BtnFlatBlue, My.Resources.MatteGray2, My.Resources.MatteGray3}
        Dim Index As Integer = CInt(Val(ImageH))
        If Index < 1 Or Index > 10 Then
            PictureBox1.BackgroundImage = DefHeader1
            PictureBox3.BackgroundImage = DefHeader3
        Else
            PictureBox1.BackgroundImage = Heads(Index)
            PictureBox3.BackgroundImage = Heads(Index)
        End If
        Button5.Visible = (Index <> 1)
        Button6.Visible = (Index <> 1 And SettingAPP(53) <> "1")
        Button7.Visible = Button6.Visible
        Button8.Visible = Button6.Visible
        ResizedForm()
    End Sub

    ''' <summary>
    ''' Applies button style 0 to 8 (Form14's ComboBox2): the images the buttons paint with
    ''' (BtnNormal, and BtnMove under the mouse), the icon image and the caption colour. Other
    ''' values give style 0.
    ''' </summary>
    Public Sub SetButtons(ByVal BtnStyle As String)
        On Error Resume Next
        Dim Normal() As Bitmap = {My.Resources.bt1a, My.Resources.StyleBTN1, My.Resources.StyleBTN2, My.Resources.BtnFlatGray, My.Resources.BtnFlatGreen, My.Resources.BtnFlatBlue, My.Resources.MatteGray2, My.Resources.StyleBTN1, My.Resources.StyleBTN2}
        Dim Move() As Bitmap = {My.Resources.bt1b, My.Resources.StyleBTN1b, My.Resources.StyleBTN2b, My.Resources.BtnFlatGray2, My.Resources.BtnFlatGreen2, My.Resources.BtnFlatBlue2, My.Resources.MatteGray3, My.Resources.BtnFlatGray, My.Resources.BtnFlatGray2}
        Dim Index As Integer = CInt(Val(BtnStyle))
        If Index < 0 Or Index > 8 Then Index = 0
        BtnNormal = Normal(Index)
        BtnMove = Move(Index)
        BtnIcon = My.Resources.IconBTN1
        ' The green, blue and dark grey styles take white captions, the light ones black.
        If Index >= 4 And Index <= 6 Then BtnFontColor = Color.White Else BtnFontColor = Color.Black
        For Each Btn As Button In {ScanButton, Button39, Button40, Button25}
            Btn.BackgroundImage = BtnNormal
            Btn.ForeColor = BtnFontColor
        Next
    End Sub

    ''' <summary>
    ''' Last step of SetLanguage: the captions have new lengths, so the labels and links placed
    ''' beside them are laid out again.
    ''' </summary>
    Public Sub AdaptControls()
        On Error Resume Next
        ResizedForm()
    End Sub

    ''' <summary>
    ''' Returns a copy of Img with every pixel moved toward TintColor by Amount (0 keeps the
    ''' image, 1 gives the plain colour); the alpha channel is kept. Used to grey out disabled
    ''' start-up entries.
    ''' </summary>
    Public Function Tint(ByVal Img As Image, ByVal TintColor As Color, ByVal Amount As Single) As Image
        Dim Bmp As New Bitmap(Img)
        Dim P As Color
        For y As Integer = 0 To Bmp.Height - 1
            For x As Integer = 0 To Bmp.Width - 1
                P = Bmp.GetPixel(x, y)
                Bmp.SetPixel(x, y, Color.FromArgb(P.A, CInt(P.R + (CInt(TintColor.R) - P.R) * Amount), CInt(P.G + (CInt(TintColor.G) - P.G) * Amount), CInt(P.B + (CInt(TintColor.B) - P.B) * Amount)))
            Next
        Next
        Return Bmp
    End Function
End Class
