Imports System.IO
Imports System.Net
Imports System.Threading

Public Class Form13
    '1 - Описание переменных:
    Dim theResponse As HttpWebResponse 'Объект ответ
    Public writeStream As System.IO.FileStream 'Переменная записи Стрима

    Dim T77 As System.Threading.Thread = Nothing 'переменная потока для проверки обновлений
    Dim sc77 As Threading.SynchronizationContext 'объект будет хранить ссылку на текущий контекст синхронизации
    Dim T771 As System.Threading.Thread = Nothing 'переменная потока для скачивания файлов
    Dim sc771 As Threading.SynchronizationContext 'объект будет хранить ссылку на текущий контекст синхронизации
    Dim FToSave As String 'Сюда сохраняем полный путь для скачиваемого файла
    Dim FileListToDownload(0) As String 'Это переменная содержит список файлов для скачивания
    Dim ErrDownload As Integer = 0 'Тут будет детектор ошибок при скачивании файла
    Dim TypeOfUPD As Integer = 0 'Тип Обновления: 0 -в процессе обновления. 1 - ручное обновление
    Dim nRead As Integer = 0 'Переменная используется для записи прочитанных байтов
    Dim AllFileSizeWeb As Long = 0 'Сюда будет записана суммарная длина всех скачиваемых файлов, так как мы во время обновления скачиваем сразу кучу файлов и только после скачивания последнего сообщаем в прогресс бар 100 % именно по этой переменной будем определять процент
    Dim curDownFile As String = "ok" ' Переменная будет хранить текущий скачиваемый файл, чтобы после ошибки при корректном прекращении скачивания - удалять его и не замусоривать 
    Dim ProcName As String = System.Diagnostics.Process.GetCurrentProcess.ProcessName 'The program's name, taken before an update renames its file




    '2 - Закрытие формы:
    Private Sub Form13_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        'Закрываем Стримы
        If theResponse IsNot Nothing Then
            theResponse.GetResponseStream.Close()
        End If
        If writeStream IsNot Nothing Then
            writeStream.Close()
        End If
        'Закрываем Стримы

        'Если были ошибки - удаляем последний файл
        If TypeOfUPD = 1 Then
            If LCase(curDownFile) <> LCase("ok") Then
                My.Computer.FileSystem.DeleteFile(curDownFile)
            End If
        Else
            'Если были ошибки - удаляем последний файл
            If LCase(curDownFile) <> LCase("ok") Then
                'Проверяем, есть ли копия заменяемого файла с расширением *.old
                If InitFileEX(curDownFile & ".old") = True Then 'Копия есть - удаляем недокачанный файл и возвращаем копии прежнее имя
                    My.Computer.FileSystem.DeleteFile(curDownFile)
                    My.Computer.FileSystem.RenameFile(curDownFile & ".old", GetFileNameOnly(curDownFile, True))
                Else 'Копии нет
                    If InStr(LCase(curDownFile), LCase("Dorretro Cleaner.exe")) <> 0 Then 'Если это сам Dorretro Cleaner.exe, то удаляем файл
                        My.Computer.FileSystem.DeleteFile(curDownFile)
                    End If
                End If
            End If
        End If

        If Not T77 Is Nothing Then 'Если поток проверки задан, то остановим его
            T77.Abort()
            T77 = Nothing
        End If
        If Not T771 Is Nothing Then 'Если поток скачивания задан, то остановим его
            T771.Abort()
            T771 = Nothing
        End If
    End Sub
    '2 - Закрытие формы:

    '3 - Загрузка формы:
    Private Sub Form13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        On Error Resume Next
        'Перевод
        Dim cu As Control
        For Each cu In EnumerateAllControlsOnAForm(Me)
            If cu.Tag <> "" Then
                If Not Trim(LanguageBD(Val(cu.Tag))) = "" Then cu.Text = LanguageBD(Val(cu.Tag))
            End If
        Next cu
        'Перевод

        Me.TabControl1.TabPages(0).Text = LanguageBD(364)
        Me.TabControl1.TabPages(1).Text = LanguageBD(366)

        Me.ListView1.Columns(0).Text = LanguageBD(367)
        Me.ListView1.Columns(1).Text = LanguageBD(368)

        Me.SaveFileDialog1.Title = LanguageBD(379)

        'Поправим дизайн в зависимости от типа загрузки формы
        If FormUPDloadType = 0 Then
            Me.Height = 530
        Else
            Me.Height = 195
        End If

        Label3.Parent = PictureBox2
        Label4.Text = LanguageBD(362) & " " & Application.ProductVersion
        Label5.Text = LanguageBD(363) & " " & LanguageBD(382)

        'Центрируем элементы
        LinkLabel1.Left = (Me.Width \ 2) - (LinkLabel1.Width \ 2) - 12
        LinkLabel5.Left = (Me.Width \ 2) - (LinkLabel5.Width \ 2) - 12

        'Если проверка обновлений уже выполнена, то сразу показываем её результаты и ListView1.Items
        If FormUPDloadType = 0 Then
            If NeedUPD = 1 Or AvaliableUPD = 1 Then
                Timer2.Enabled = 0
                Label4.Text = LanguageBD(362) & " " & CurVerOriginal
                Label5.Text = LanguageBD(363) & " " & LastVerOriginal
                ListView1.Items.AddRange(items.ToArray)
                If NeedUPD = 0 Then
                    If AvaliableUPD = 1 Then
                        Label1.Text = LanguageBD(358)
                        TextBox1.Text = LanguageBD(365)
                    End If
                Else
                    Label1.Text = LanguageBD(357)
                    TextBox1.Text = WNew
                End If
                If AvaliableUPD = 1 Then Me.Height = 530
            End If
        End If

        'Добавляем аппгрейд для визуальных стилей Windows Vista и выше
        If CInt(Val(GetOSv)) >= 6 Then
            TabControl1.SelectedIndex = 1
            Dim aa As Object = Nothing
            aa = ListView1.Parent
            ListView1.Parent = Nothing
            ListView1.Parent = aa
            TabControl1.SelectedIndex = 0

            SetWindowTheme(Me.ListView1.Handle, "explorer", Nothing)
            'LVM_GETEXTENDEDLISTVIEWSTYLE
            Dim lvStyle As Integer = CType(SendMessage(Me.ListView1.Handle, LVM_GETEXTENDEDLISTVIEWSTYLE, CType(0, IntPtr), CType(0, IntPtr)), Integer)
            'LVS_EX_FULLROWSELECT, LVS_EX_DOUBLEBUFFER
            lvStyle = lvStyle Or LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER
            'LVM_SETEXTENDEDLISTVIEWSTYLE
            SendMessage(Me.ListView1.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, CType(0, IntPtr), CType(lvStyle, IntPtr))
        End If

    End Sub

    '3 - Загрузка формы

    '4 - Кликнули по ссылке Обновить сейчас
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        TypeOfUPD = 0 'Автоматическое обновление
        'Меняем вид формы
        Me.Height = 195
        ProgressBar1.Visible = True
        LinkLabel1.Visible = False
        Label4.Visible = False
        Label5.Visible = False
        sc771 = Threading.SynchronizationContext.Current
        Label1.Text = LanguageBD(388)

        'Это - список файлов для скачивания
        ReDim FileListToDownload(ListView1.Items.Count - 1)
        Dim IJ As Integer
        For IJ = 0 To ListView1.Items.Count - 1
            FileListToDownload(IJ) = ListView1.Items(IJ).Text
        Next IJ

        'Запускаем поток на скачку файлов
        If IsNothing(T771) Then 'Если поток еще не задан (не запущен до этого), то задаём
            T771 = New System.Threading.Thread(AddressOf vThreads771)
            T771.IsBackground = True
            T771.Start()
        End If

    End Sub
    '4 - Кликнули по ссылке Обновить сейчас

    '5 - При каждом тике таймера - снова начинаем проверку обновлений
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        'Предварительное обнуление переменных
        curstateWindows = 0
        NeedReplaceApp = 0
        items.Clear()
        NeedUPD = 0
        AvaliableUPD = 0
        WNew = ""
        CurVerOriginal = ""
        LastVerOriginal = ""
        Timer2.Enabled = 0

        sc77 = Threading.SynchronizationContext.Current
        'Запускаем поток проверки обновлений
        If IsNothing(T77) Then 'Если поток еще не задан (не запущен до этого), то задаём
            T77 = New System.Threading.Thread(AddressOf vThreads77)
            T77.IsBackground = True
            T77.Start()
        End If
    End Sub
    '5 - При каждом тике таймера - снова начинаем проверку обновлений

    '6 - Кликнули по ссылке Обновить file Setup
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error Resume Next
        SaveFileDialog1.FileName = "Dorretro Cleaner Setup.exe"
        SaveFileDialog1.Filter = LanguageBD(378) & "|*.*"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FToSave = SaveFileDialog1.FileName
            SaveFileDialog1.FileName = ""
            'Меняем вид формы
            Me.Height = 195
            ProgressBar1.Visible = True
            LinkLabel1.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            NeedReplaceApp = 0 'Отключаем проверку замены программы - при скачивании сетапа - на 0

            sc771 = Threading.SynchronizationContext.Current
            TypeOfUPD = 1 'Ручное обновление
            Label1.Text = LanguageBD(388)

            'Это - список файлов для скачивания
            ReDim FileListToDownload(0)
            FileListToDownload(0) = "http://www.software-vendor.example/download/DorreTro%20Cleaner%20Setup.exe"

            'Запускаем поток на скачку файлов
            If IsNothing(T771) Then 'Если поток еще не задан (не запущен до этого), то задаём
                T771 = New System.Threading.Thread(AddressOf vThreads771)
                T771.IsBackground = True
                T771.Start()
            End If

        End If
    End Sub
    '6 - Кликнули по ссылке Обновить file Setup

    '7 - В этой Function - получаем ДЛИНУ В БАЙТАХ определённого файла в интернете по его адресу
    Function GetFileSizeWeb(ByVal str As String) As Long
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse
        Try
            req = HttpWebRequest.Create(str)
            res = req.GetResponse
        Catch ex As Exception
            GetFileSizeWeb = 0
            Exit Function
        End Try
        Dim fileLength As Long = res.ContentLength
        res.GetResponseStream.Close()
        GetFileSizeWeb = fileLength
    End Function
    '7 - В этой Function - получаем ДЛИНУ В БАЙТАХ определённого файла в интернете по его адресу

    '8 - В этом потоке будем скачивать файлы
    Private Sub vThreads771(ByVal stateInfo As Object)
        On Error Resume Next
        Dim q As Integer
        Dim OftenUsedLen As Long
        'Здесь мы проверим, какие файлы мы будем скачивать, и какова их общая длина в байтах:
        AllFileSizeWeb = 0
        nRead = 0
        ErrDownload = 0
        curDownFile = "ok"
        If TypeOfUPD = 1 Then 'Ручное обновление
            For q = 0 To UBound(FileListToDownload)
                'Проверяем объём файлов
                OftenUsedLen = GetFileSizeWeb(FileListToDownload(q))
                If OftenUsedLen > 0 Then
                    AllFileSizeWeb = AllFileSizeWeb + OftenUsedLen
                Else
                    FileListToDownload(q) = "No_init_file_size" 'Файл не инициализирован - пропускаем его
                    AllFileSizeWeb = AllFileSizeWeb + 0
                End If
            Next q
            'Включаем прогрессбар и начинаем закачку:
            Dim DelRefresh As New ChangeTextControl(AddressOf ChangeTexts)
            Me.Invoke(DelRefresh, AllFileSizeWeb, 0, 0, 0)

            'Начинаем закачку:
            For q = 0 To UBound(FileListToDownload)
                'Делаем ссылку на файл, который сейчас будем скачивать, для использования при прерывании:
                curDownFile = FToSave 'После полного скачивания - сбрасываем эту переменную 
                StartDownload(FileListToDownload(q), FToSave)
                curDownFile = "ok"
                If ErrDownload = 1 Then
                    theResponse.GetResponseStream.Close()
                    writeStream.Close()
                    My.Computer.FileSystem.DeleteFile(FToSave)
                End If
            Next q

        Else 'Автоматическое обновление
            For q = 0 To UBound(FileListToDownload)
                'Проверяем объём файлов
                OftenUsedLen = GetFileSizeWeb(Replace("http://www.software-vendor.example/download/UPD/" & (FileListToDownload(q)), "\", "/") & ".update")
                If OftenUsedLen > 0 Then
                    AllFileSizeWeb = AllFileSizeWeb + OftenUsedLen
                Else
                    FileListToDownload(q) = "No_init_file_size" 'Файл не инициализирован - пропускаем его
                    AllFileSizeWeb = AllFileSizeWeb + 0
                End If
            Next q
            'Включаем прогрессбар и начинаем закачку:
            Dim DelRefresh2 As New ChangeTextControl(AddressOf ChangeTexts)
            Me.Invoke(DelRefresh2, AllFileSizeWeb, 0, 0, 0)

            'Начинаем закачку:
            For q = 0 To UBound(FileListToDownload)
                ' A failed file ends the update (DownloadComplete has shown it), so later files keep their copies.
                If ErrDownload = 1 Then Exit For
                If FileListToDownload(q) = "No_init_file_size" Then Continue For

                'Здесь мы смотрим - файл Dorretro Cleaner.exe не заменяется в данном обновлении, если заменяется, то поднимаем переменную заменяется и сначала скачиваем его во временный файл, затем переименовываем
                If InStr(LCase(FileListToDownload(q)), LCase("Dorretro Cleaner.exe")) And Not InStr(LCase(FileListToDownload(q)), LCase("Dorretro Cleaner.exe.config")) Then

                    NeedReplaceApp = 1 'Поднимаем переменную заменяется - будем видеть сообщение после обновления

                    'Делаем ссылку на файл, который сейчас будем скачивать, для использования при прерывании:
                    curDownFile = Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".Update"

                    StartDownload(Replace("http://www.software-vendor.example/download/UPD/" & (FileListToDownload(q)), "\", "/") & ".update", Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".Update")
                    'После полного скачивания - сбрасываем эту переменную 
                    curDownFile = "ok"
                    If ErrDownload = 0 Then
                        My.Computer.FileSystem.RenameFile(AppPath() & ProcName & ".exe", ProcName & ".exe.old")
                        My.Computer.FileSystem.RenameFile(AppPath() & ProcName & ".exe.Update", ProcName & ".exe")
                    End If
                Else
                    'Проверяем - существует ли файл с таким именем и расширением *.old, если существует - удаляем его:
                    If InitFileEX(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".old") = True Then
                        My.Computer.FileSystem.DeleteFile(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".old")
                    End If
                    'Узнаём - существует ли заменяемый файл
                    If InitFileEX(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\")) = True Then
                        My.Computer.FileSystem.RenameFile(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\"), GetFileNameOnly(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\"), True) & ".old")
                    End If
                    'Делаем ссылку на файл, который сейчас будем скачивать, для использования при прерывании:
                    curDownFile = Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\")

                    StartDownload(Replace("http://www.software-vendor.example/download/UPD/" & (FileListToDownload(q)), "\", "/") & ".update", Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\"))
                    'После полного скачивания - сбрасываем эту переменную 
                    curDownFile = "ok"
                    If ErrDownload = 0 Then
                        If InitFileEX(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".old") = True Then
                            My.Computer.FileSystem.DeleteFile(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".old")
                        End If
                    Else
                        theResponse.GetResponseStream.Close()
                        writeStream.Close()
                        My.Computer.FileSystem.RenameFile(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\") & ".old", GetFileNameOnly(Replace(AppPath() & "\" & FileListToDownload(q), "\\", "\"), True))
                    End If
                End If

            Next q

        End If

        'Выключаем форму в основном потоке
        If ErrDownload = 0 Then
            Dim DelDwnLdComplete As New DownloadCompleteCtr(AddressOf DownloadComplete)
            Me.Invoke(DelDwnLdComplete, False)
        End If

        T771 = Nothing

    End Sub
    '8 - В этом потоке будем скачивать файлы

    '9 - Здесь мы непосредственно скачиваем один файл
    Sub StartDownload(ByVal LinkToFile As String, ByVal PathForSave As String)
        Dim req As HttpWebRequest

        Dim fileLength As Long

        Try
            req = WebRequest.Create(LinkToFile)
            theResponse = req.GetResponse
        Catch ex As Exception
            ErrDownload = 1
            Dim DelDwnLdComplete As New DownloadCompleteCtr(AddressOf DownloadComplete)
            Me.Invoke(DelDwnLdComplete, True)
            Exit Sub 'выходим из подпрограммы, так как ошибка
        End Try

        fileLength = theResponse.ContentLength 'В этой переменной у нас - размер скачиваемого файла в Байтах:

        Dim DelistRefresh As New ChangeTextControl(AddressOf ChangeTexts)

        writeStream = New System.IO.FileStream((PathForSave), IO.FileMode.Create) 'Cоздаём на диске подготовительный файл для записи данных

        'Работаем с задержками
        Dim sw As New Stopwatch
        Dim speed As Double = -1
        Dim tick As Integer = 0
        'Работаем с задержками

        Do 'Цикл заполнения файла на диске
            'Операции с задержками
            sw.Start()
            'Операции с задержками

            Dim readBytes(4095) As Byte 'переменная для хранения прочитанных блоков байтов

            Try
                Dim n As Integer = theResponse.GetResponseStream.Read(readBytes, 0, 4096) 'Считыавем кол-во байт, записываем в n. Если считано 0 байт - выходим из цикла
                nRead = nRead + n

                'Пересчитываем данные из байтов в проценты и также переводим в Килобайты:
                Dim perce As Int16 = nRead * 100L / AllFileSizeWeb 'Процент выполнения
                Me.Invoke(DelistRefresh, AllFileSizeWeb, nRead, perce, speed)

                If n = 0 Then Exit Do
                writeStream.Write(readBytes, 0, n) 'Записываем в файл эти байты

                'Операции с задержками - останавливаем секундомер
                sw.Stop()
                tick += 1
                If tick >= 5 Then
                    speed = (20 * 1024) / (sw.ElapsedMilliseconds / 1000.0)
                    sw.Reset()
                    tick = 0
                End If
                'Операции с задержками - останавливаем секундомер
            Catch ex As Exception
                ErrDownload = 1
                Dim DelDwnLdComplete As New DownloadCompleteCtr(AddressOf DownloadComplete)
                Me.Invoke(DelDwnLdComplete, True)
                Exit Sub 'выходим из подпрограммы, так как ошибка
            End Try
        Loop
        theResponse.GetResponseStream.Close()
        writeStream.Close()
    End Sub

    Delegate Sub ChangeTextControl(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)

    'В этой подпрограмме мы сделаем определённые действия с Контролами в основном потоке, так как из доп.потоков это нельзя
    Sub DownloadComplete(ByVal cancelled As Boolean)
        On Error Resume Next 'Включаем игнорирование ошибок
        If cancelled = True Then
            Label1.Text = LanguageBD(361)
        Else
            If TypeOfUPD = 0 Then
                Label1.Text = LanguageBD(375)
            Else
                Label1.Text = LanguageBD(383)
            End If
            If NeedReplaceApp = 1 Then
                LinkLabel5.Visible = True
            End If
        End If
    End Sub

    Delegate Sub DownloadCompleteCtr(ByVal cancelled As Boolean)
    'Вызывается в основном потоке через делегат
    Public Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
        On Error Resume Next
        Label1.Text = LanguageBD(376) & " " & Math.Round(position / 1024, 2) & " Kb " & LanguageBD(377) & " " & Math.Round(length / 1024, 2) & " Kb" & " (" & ProgressBar1.Value & "%)"
        ProgressBar1.Value = percent
    End Sub
    '9 - Здесь мы непосредственно скачиваем один файл

    '10 - Кликнули по ссылке Обновить file Setup ZIP
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        On Error Resume Next
        SaveFileDialog1.FileName = "Dorretro Cleaner.zip"
        SaveFileDialog1.Filter = LanguageBD(378) & "|*.*"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FToSave = SaveFileDialog1.FileName
            SaveFileDialog1.FileName = ""
            'Меняем вид формы
            Me.Height = 195
            ProgressBar1.Visible = True
            LinkLabel1.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            NeedReplaceApp = 0 'Отключаем проверку замены программы - при скачивании архива - на 0

            sc771 = Threading.SynchronizationContext.Current
            TypeOfUPD = 1 'Ручное обновление
            Label1.Text = LanguageBD(388)

            'Это - список файлов для скачивания
            ReDim FileListToDownload(0)
            FileListToDownload(0) = "http://www.software-vendor.example/download/DorreTro%20Cleaner%20En.zip"

            'Запускаем поток на скачку файлов
            If IsNothing(T771) Then 'Если поток еще не задан (не запущен до этого), то задаём
                T771 = New System.Threading.Thread(AddressOf vThreads771)
                T771.IsBackground = True
                T771.Start()
            End If

        End If
    End Sub
    '10 - Кликнули по ссылке Обновить file Setup ZIP

    '11 - Кликнули по ссылке Перейти на сайт - скачать файл обновления
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        On Error Resume Next
        If LCase(CurLang) = LCase("russian.lng") Then
            System.Diagnostics.Process.Start("http://software-vendor.example/")
        Else
            System.Diagnostics.Process.Start("http://software-vendor.example/en/")
        End If
    End Sub
    '11 - Кликнули по ссылке Перейти на сайт - скачать файл обновления

    '12 - Кликнули по ссылке Закрыть Dorretro Cleaner и запустить его после обновления
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        On Error Resume Next
        System.Diagnostics.Process.Start(AppPath() & ProcName & ".exe")
        System.Diagnostics.Process.GetCurrentProcess.Kill()

    End Sub
    '12 - Кликнули по ссылке Закрыть Dorretro Cleaner и запустить его после обновления

    '13 - Здесь мы проверяем наличие обновлений:
    Private Sub vThreads77(ByVal stateInfo As Object)
        On Error Resume Next
        CheckUPD()
        T77 = Nothing
    End Sub
    '13 - Здесь мы проверяем наличие обновлений

    '14 - Проверка обновлений в данной форме (не главная проверка обновлений)
    Sub CheckUPD()
        Dim CurVer As String = ""
        Dim LastVer As String = ""
        Dim NewFileList As String = ""
        On Error Resume Next
        'На данном этапе исключение в строках не проверяем, 
        'оставляем это на совести проверки обновлений в основном потоке
        'Проверяем нет ли опять ошибок при проверке обновлений, если ошибок нет, 
        'то определяем - требуется ли обновление
        CurVerOriginal = Application.ProductVersion
        LastVerOriginal = GetLastVer()
        CurVer = CurVerOriginal.Replace(".", "")
        LastVer = LastVerOriginal.Replace(".", "")
        If Len(Trim(LastVer)) > 1 Then
            If CInt(LastVer) > CInt(CurVer) Then 'Версия выше чем та версия - которая установлена на этом ПК
                NeedUPD = 1 'Обновление возможно - ставим переменную в 1
                'Далее - проверяем - какие файлы следует обновить:
                NewFileList = GetNewFile()
                WNew = GetWathNews()
                curstateWindows = 1
            End If
        Else
            NeedUPD = 5 'Ошибка соединения с сервером или сервер обновлений отключен
        End If

        If NeedUPD = 0 Then
            NewFileList = GetNewFile()
        End If

        'Проверяем объявление об ошибке при чтении файла обновления:
        If NeedUPD = 1 Then
            If LCase(WNew) = LCase("err") Then
                NeedUPD = 6 'Ошибка при чтении файла
            End If
            If LCase(NewFileList) = LCase("err") Then
                NeedUPD = 6 'Ошибка при чтении файла
            End If
        End If

        If FormUPDloadType = 1 Then
            Dim DelCmp As New CheckCompleteCtr(AddressOf CheckComplete1)
            Me.Invoke(DelCmp, CurVerOriginal, LastVerOriginal, WNew, NewFileList, NeedUPD)
        End If

    End Sub

    Delegate Sub CheckCompleteCtr(ByVal CurVers As String, lastVers As String, Wnews As String, ListNewFile As String, NeedUpdate As Integer)
    Sub CheckComplete1(ByVal CurVers As String, lastVers As String, Wnews As String, ListNewFile As String, NeedUpdate As Integer)
        On Error Resume Next 'Включаем игнорирование ошибок
        'Если обновления доступны, то показываем ссылку для запуска обновления процедуры
        Select Case NeedUpdate
            Case 1 'Обновление возможно и требуется - у клиента старая версия программы
                NeedReplaceApp = 1 'Поднимаем переменную заменяется - будем видеть сообщение после обновления
                Label1.Text = LanguageBD(357)
                TextBox1.Text = Wnews
            Case 5 ' Чтение файла обновления невозможно
                Label1.Text = LanguageBD(380)
                Label5.Text = LanguageBD(363) & " " & LanguageBD(381)
                Exit Sub
            Case 6
                Label1.Text = LanguageBD(361)
                Label5.Text = LanguageBD(363) & " " & LanguageBD(381)
                Exit Sub
            Case Else 'Обновление не требуется
                Label1.Text = LanguageBD(356)
                TextBox1.Text = ""
        End Select

        Label4.Text = LanguageBD(362) & " " & CurVers
        Label5.Text = LanguageBD(363) & " " & lastVers

        'Заполняем Listview:
        Dim q As Integer
        Dim aDim() As String
        Dim s() As String

        aDim = Split(ListNewFile, vbCrLf)
        ListView1.Items.Clear()
        For q = 0 To UBound(aDim)
            s = Split(aDim(q), "|")
            If Len(Trim(s(2))) > 1 Then 'Проверяем - может быть файл имеет неверную контрольную сумму, в таком случае - его не добавляем в Listview
                If InitFileEX(AppPath() & "\" & Trim(s(0))) = True Then
                    'Файл существует:
                    If Not Trim(GetMD5Checksum(AppPath() & "\" & Trim(s(0)))) = Trim(s(2)) Then
                        If InStr(LCase(Trim(s(0))), LCase("Dorretro Cleaner.exe")) And Not NeedUpdate = 1 Then
                            'Без новой версии программы Dorretro Cleaner.exe не добавляем в список
                        Else
                            If InStr(LCase(Trim(s(0))), LCase("Config.set")) <> 0 Then
                                'не добавляем в список, кроме этого иных действий не предпринимаем
                            Else
                                If InStr(LCase(Trim(s(0))), LCase("Uninstall.exe")) And Not NeedUpdate = 1 Then
                                    'без новой версии программы не добавляем Uninstall.exe в ListView1
                                Else
                                    AvaliableUPD = 1
                                    Dim item As New ListViewItem
                                    item.Text = Trim(s(0))
                                    item.SubItems.Add(1).Text = Trim(s(1))
                                    item.SubItems.Add(2).Tag = Trim(s(2))
                                    item.ImageIndex = 0
                                    items.Add(item)
                                End If
                            End If
                        End If
                    End If
                Else
                    'Файл не существует, значит его точно стоит скачать, если конечно - это не файл - который мы не обновляем
                    If InStr(LCase(Trim(s(0))), LCase("Uninstall.exe")) <> 0 Then
                        'не добавляем Uninstall.exe в ListView1 - его обновление не предусмотрено
                    Else
                        If InStr(LCase(Trim(s(0))), LCase("Config.set")) <> 0 Then
                            'не добавляем в список, кроме этого иных действий не предпринимаем
                        Else
                            AvaliableUPD = 1
                            Dim item As New ListViewItem
                            item.Text = Trim(s(0))
                            item.SubItems.Add(1).Text = Trim(s(1))
                            item.SubItems.Add(2).Tag = Trim(s(2))
                            item.ImageIndex = 0
                            items.Add(item)
                        End If
                    End If
                End If

            End If
        Next q
        ListView1.Items.AddRange(items.ToArray)

        'Пишем, что есть обновления, но это не обновление самой программы
        If NeedUpdate = 0 Then
            If AvaliableUPD = 1 Then
                Label1.Text = LanguageBD(358)
                TextBox1.Text = LanguageBD(365)
            End If
        End If
        'Если есть обновления - показываем ListView, если нет - пишем, что обновления не требуется
        If AvaliableUPD = 1 Then
            If FormUPDloadType = 1 Then
                Me.Height = 530
            End If
        Else
            Label1.Text = LanguageBD(359)
        End If
        If FormUPDloadType = 1 Then
            Timer2.Enabled = 0
        End If
    End Sub
    '14 - Проверка обновлений в данной форме (не главная проверка обновлений)

End Class
