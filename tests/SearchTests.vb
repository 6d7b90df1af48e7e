Imports Microsoft.Win32

Public Class SearchTests
    ''' <summary>
    ''' Every key a test creates sits under this one, so a single DeleteSubKeyTree in each Finally
    ''' block removes them all.
    ''' </summary>
    Private Const TestKey As String = "Software\WinAppTests\Search"

    ''' <summary>
    ''' Searches HKEY_CURRENT_USER with Form15's Start button, with key names, value names and
    ''' String data switched as given and the other kinds off; returns ListView6 as
    ''' "key|value name|data|type" rows.
    ''' </summary>
    Private Function Search(ByVal text As String, ByVal keyNames As Boolean, ByVal valueNames As Boolean, ByVal stringData As Boolean) As String()
        ' The form is driven on the program's UI thread, and the rows are copied out there before
        ' the form closes.
        Return App.Run(Function()
                           Dim f As Form15 = Global.WindowsApplication1.My.MyProject.Forms.Form15
                           f.Show()
                           f.TextBox1.Text = text
                           ' The assertions expect paths starting with hkey_current_user from this
                           ' selection.
                           f.ComboBox5.SelectedIndex = 2
                           ' Turns off every other search kind, so only the three flags below
                           ' decide what matches.
                           For Each box As CheckBox In {f.CheckBox3, f.CheckBox5, f.CheckBox6, f.CheckBox7, f.CheckBox8, f.CheckBox9}
                               box.Checked = False
                           Next
                           f.CheckBox1.Checked = keyNames
                           f.CheckBox2.Checked = valueNames
                           f.CheckBox4.Checked = stringData
                           ' The rows are read right after PerformClick returns, so the search has
                           ' to fill ListView6 before the click finishes.
                           f.Button1.PerformClick()
                           ' Each row becomes its subitems joined by "|", for example
                           ' "HKEY_CURRENT_USER\Software\WinAppTests\Search\Holder|Entry|has
                           ' needle7Q inside|String".
                           Dim rows As String() = f.ListView6.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
                           f.Close()
                           Return rows
                       End Function)
    End Function

    <Fact>
    Public Sub FindsAValueByItsData()
        Registry.CurrentUser.CreateSubKey(TestKey & "\Holder").SetValue("Entry", "has needle7Q inside", RegistryValueKind.String)
        Try
            Dim rows As String() = Search("needle7Q", False, False, True)
            Assert.Equal(1, rows.Length)
            Dim cells As String() = rows(0).Split("|"c)
            ' Compared in lower case, since the case of the listed path may differ from the case
            ' the key was created with.
            Assert.Equal("hkey_current_user\software\winapptests\search\holder", cells(0).ToLower())
            Assert.Equal({"Entry", "has needle7Q inside", "String"}, cells.Skip(1).ToArray())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
        End Try
    End Sub

    <Fact>
    Public Sub KeyNamesOnlyListsTheKeyAndNotItsValue()
        ' The value data also holds the search text, so the single row expected below shows that
        ' String data, which is off, was not searched.
        Registry.CurrentUser.CreateSubKey(TestKey & "\keyneedle7Q").SetValue("Entry", "keyneedle7Q", RegistryValueKind.String)
        Try
            Dim rows As String() = Search("keyneedle7Q", True, False, False)
            Assert.Equal(1, rows.Length)
            ' A key-name match shows "*" for value name and data, and "key" as its type.
            Assert.EndsWith("\keyneedle7q|*|*|key", rows(0).ToLower())
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
        End Try
    End Sub
End Class
