''' <summary>
''' A dialog for adding user-defined file extensions. On load it localizes its caption and any
''' tagged controls from LanguageBD. Its button checks a semicolon-separated list and rejects the
''' whole list if any entry has a forbidden filename character, ends in a built-in extension, or
''' lacks text after its first dot. Otherwise it writes each entry under DCUserFileType in
''' Data\Config.set, appends it to Form14.ListView10, and closes. Typing enables the button only for
''' non-blank input.
''' </summary>
Public Class Form18


    Private Sub Form18_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Errors while localizing are skipped so that one bad control does not stop the rest.
        On Error Resume Next


        Dim cTl As Control
        Me.Text = LanguageBD(127)

        For Each cTl In EnumerateAllControlsOnAForm(Me)
            If cTl.Tag <> "" Then
                ' The tag's numeric value is the LanguageBD index, and a blank translation leaves
                ' the designer text in place.
                If Trim(LanguageBD(Val(cTl.Tag))) <> "" Then cTl.Text = LanguageBD(Val(cTl.Tag))
            End If
        Next cTl


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Any runtime error goes to R1, which closes the dialog without a message.
        On Error GoTo R1

        If InStr(TextBox1.Text, "\") Or InStr(TextBox1.Text, "/") _
        Or InStr(TextBox1.Text, ":") Or InStr(TextBox1.Text, "<") _
        Or InStr(TextBox1.Text, ">") Or InStr(TextBox1.Text, "*") _
        Or InStr(TextBox1.Text, "|") Or InStr(TextBox1.Text, "?") _
        Or InStr(TextBox1.Text, Chr(34)) Then


            MessageBox.Show(LanguageBD(433), "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub                      '违禁字符

        End If

        Dim Pieces() As String = Split(".exe;.dll;.ocx;.sys;.386;.adv;.ani;.bcd;.cpl;.cur;.dev;.ico;.lnk;.ini;.vxd;.doc;.docx;.fla;.xls;.xlsx;.xml;.htm;.html;.csv;.pdf;.xltm;.xltx;.mht;.mhtml;.xlsb;.xlsm;.prm;.docm;.dotx;.bat;.rtf;.wps;.gif;.bmp;.jpg;.psd;.bas;.vbp;.frm;.ctl;.bin;.mp3;.wav;.ogg;.wma;.avi;.mpg;.png;.cls;.ctx;.res;.vob;.chm;.theme;.msstyles;.mid;.oca;.dat;.scr;.msc;.inf;.acm;.ax;.h;.ime;.nls;.manifest;.hlp;.vbs;.rom;.rs;.drv;.cab;.zip;.rar;.tar;.img;.sln;.suo;.cd;.vb;.resx;.vbproj;.user;.settings;.myapp;.config;.cs;.csproj;.vspscc;.pfx;.7z", ";")

        Dim Pieces1() As String

        Dim i As Integer
        Dim xCount As Integer

        Pieces1 = Split(TextBox1.Text, ";")

        If Not Pieces1 Is Nothing Then

            For i = 0 To UBound(Pieces1)
                Pieces1(i) = Replace(Trim(Pieces1(i)), "=", ":")

                For xCount = 0 To UBound(Pieces)
                    ' For example, "abc.exe" ends with ".exe" and is refused, while "exe" is
                    ' shorter than ".exe" and is not tested.
                    If Len(Pieces1(i)) >= Len(Pieces(xCount)) Then
                        If (Pieces1(i)).ToLower.EndsWith((Pieces(xCount)).ToLower) Then
                            MessageBox.Show(LanguageBD(434), "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If
                Next xCount

                xCount = InStr(Pieces1(i), ".")
                ' The entry passes only if it has a dot with text after the first one: ".foo"
                ' gives 1 < 4, while "x." (2 = 2) and "abc" (0) fall through to message 435.
                If (Len(Pieces1(i)) > xCount) And xCount > 0 Then Continue For

                MessageBox.Show(LanguageBD(435), "DorreTro Cleaner", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            Next i


            ' Nothing is saved until every entry has passed the loop above.
            For i = 0 To UBound(Pieces1)
                If Len(Trim(Pieces1(i))) > 0 Then
                    writeINI(AppPath() + "Data\Config.set", "DCUserFileType", Pieces1(i), "0", False)

                    Form14.ListView10.Items.Add(Pieces1(i), 3)
                    Form14.ListView10.Items(Form14.ListView10.Items.Count - 1).IndentCount = 1
                End If
            Next i


            Me.Close()
            Exit Sub

        End If

R1:

        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        If Len(Trim(TextBox1.Text)) > 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

    End Sub
End Class
