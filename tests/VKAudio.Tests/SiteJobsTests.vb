Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

' Log in, search and download, through the site's stand-in.
Public Class SiteJobsTests

    Public Sub New()
        ClearRegistry()
        CloseMessageBoxes()
    End Sub

    ' A new download folder, chosen as "Обзор..." keeps it.
    Private Function UseNewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vkaudio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        SaveSettings("path", folder)
        Return folder
    End Function

    ' Logs in, searches for "love" and queues the results at the given places.
    Private Sub QueueLoveSongs(ByVal main As frmMain, ByVal ParamArray places As Integer())
        LogIn(main, "qwerty")
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        For Each index As Integer In places
            main.listSearch.SelectedIndex = index
            main.cmdAdd.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub RightPasswordShowsTheSearchPanel()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        Assert.Equal("Вы вошли как ivan@example.com", main.lblHeader.Text)
        Assert.False(main.panLogin.Visible)
        Assert.True(main.PanWindow.Visible)
        Assert.True(main.contMnuSave.Enabled)
        Assert.True(main.contMnuLoad.Enabled)

        ' A password with the form's own signs in it reaches the site as typed.
        main = StartProgram()
        main.txtEmail.Text = "petr@example.com"
        main.txtPass.Text = "a+b&c=d"
        main.cmdEnter.PerformClick()
        Assert.Equal("Вы вошли как petr@example.com", main.lblHeader.Text)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim main As frmMain = StartProgram()
        LogIn(main, "wrong")
        Assert.Equal("Неверный пароль.", main.lblHeader.Text)
        Assert.True(main.panLogin.Visible)
        Assert.False(main.contMnuSave.Enabled)
    End Sub

    <Fact>
    Public Sub SearchListsEveryPage()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        Dim shown As List(Of String) = main.listSearch.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
        Assert.Equal(106, shown.Count)
        Assert.Equal("Elvis Presley - Love Song 1", shown(0))
        ' The last match stands on the second result page, and its title had a tag in it.
        Assert.Equal("Whitney Houston - I Will Always Love You", shown(105))
        Assert.Equal("Поиск закончен. Найдено файлов: 106", main.lblShow.Text)
    End Sub

    <Fact>
    Public Sub StopEndsTheSearchBetweenPages()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        ' "Остановить" is pressed once the first page is listed; the search pumps messages
        ' before it asks for the next page.
        Dim stopper As New Timer With {.Interval = 50}
        AddHandler stopper.Tick, Sub()
                                     If main.listSearch.Items.Count >= 100 Then main.cmdStop.PerformClick()
                                 End Sub
        stopper.Start()
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        stopper.Stop()
        Assert.Equal(100, main.listSearch.Items.Count)
    End Sub

    <Fact>
    Public Sub SearchOptionsFilterTheList()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        Forms.frmSettings.chbDuplicate.Checked = True
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        Assert.Equal(105, main.listSearch.Items.Count)

        Forms.frmSettings.chbDuplicate.Checked = False
        Forms.frmSettings.chbInclude.Checked = True
        main.txtSearch.Text = "Love Song"
        main.cmdSearch.PerformClick()
        Assert.Equal(105, main.listSearch.Items.Count)
        Assert.All(main.listSearch.Items.Cast(Of Object)(), Sub(o) Assert.Contains("love song", o.ToString().ToLower()))
    End Sub

    <Fact>
    Public Sub SearchShowsCyrillicAndCodedSigns()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        main.txtSearch.Text = "кино"
        main.cmdSearch.PerformClick()
        Assert.Equal({"Кино - Группа крови"}, main.listSearch.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
        ' Signs that the page sends as codes (&#233;, &amp;) are shown as themselves.
        main.txtSearch.Text = "Jay-Z"
        main.cmdSearch.PerformClick()
        Assert.Equal({"Beyoncé & Jay-Z - Déjà Vu"}, main.listSearch.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
    End Sub

    <Fact>
    Public Sub DownloadWritesEachQueuedSong()
        Dim folder As String = UseNewFolder()
        Dim main As frmMain = StartProgram()
        QueueLoveSongs(main, 2, 105)
        Dim queued As List(Of songs) = main.listDown.Items.Cast(Of songs)().ToList()
        ' A longer file of the same name is there from before, and "Начать" is clicked twice.
        File.WriteAllBytes(Path.Combine(folder, queued(0).ToString() & ".mp3"), New Byte(9999) {})
        Dim thread As Reflection.FieldInfo = GetType(frmMain).GetField("trd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        main.cmdStartDownload.PerformClick()
        Dim first As Object = thread.GetValue(main)
        ' The first download waits for this thread to show its progress: it still runs, and no
        ' second one fetches the same song.
        main.cmdStartDownload.PerformClick()
        Assert.Same(first, thread.GetValue(main))
        main.Hide()
        PumpUntil(Function() main.listDown.Items.Count = 0 AndAlso main.lblCur.Text = "Загружается: Всё загружено.")

        For Each song As songs In queued
            ' operate(ID,SERVER,OWNER,'FILE',DURATION) gives the song's address on its file server.
            Dim f As String() = song.GetVal().Split(","c)
            Dim served As Byte() = New WebClient().DownloadData("http://cs" & f(1) & ".vkontakte.ru/u" & f(2) & "/audio/" & f(3).Trim("'"c) & ".mp3")
            Assert.Equal(served, File.ReadAllBytes(Path.Combine(folder, song.ToString() & ".mp3")))
        Next
        Assert.Equal("Всё загружено", main.tray.Text)
        ' The window was hidden, so a balloon told of the last song.
        Assert.Equal("Whitney Houston - I Will Always Love You", main.tray.BalloonTipText)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub StoppedOrFailedDownloadKeepsTheSongQueued()
        Dim folder As String = UseNewFolder()
        Dim main As frmMain = StartProgram()
        QueueLoveSongs(main, 0)
        ' Stop pressed while the song is fetched, twice: the download thread's next read sees it.
        For i As Integer = 1 To 2
            main.cmdStopDownload.PerformClick()
            main.threadTask()
            Assert.Equal(1, main.listDown.Items.Count)
            Assert.Equal("Загружается: Загрузка отменена", main.lblCur.Text)
        Next
        ' A new start fetches it after all; with pop-ups switched off no balloon tells of it.
        Forms.frmSettings.chbPopup.Checked = True
        main.cmdStartDownload.PerformClick()
        main.Hide()
        PumpUntil(Function() main.listDown.Items.Count = 0)
        Assert.True(File.Exists(Path.Combine(folder, "Elvis Presley - Love Song 1.mp3")))
        Assert.Equal("", main.tray.BalloonTipText)

        ' A song that its file server does not have ends the downloads, and stays queued.
        main.listDown.Items.Add(New songs("Nobody - Nothing", "1,101,1,'missing',1"))
        main.threadTask()
        Assert.Equal("Загружается: Сбой при загрузке.", main.lblCur.Text)
        Assert.Equal(1, main.listDown.Items.Count)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub RemovingTheSongBeingFetchedKeepsTheNextOne()
        Dim folder As String = UseNewFolder()
        Dim main As frmMain = StartProgram()
        QueueLoveSongs(main, 0, 1)
        ' "Убрать из очереди" on the first song while its bytes come in.
        AddHandler main.lblCur.TextChanged, Sub()
                                                If main.lblCur.Text = "Загружается: Elvis Presley - Love Song 1" Then
                                                    main.listDown.SelectedIndex = 0
                                                    main.cmdRemove.PerformClick()
                                                End If
                                            End Sub
        main.cmdStartDownload.PerformClick()
        PumpUntil(Function() main.lblCur.Text = "Загружается: Всё загружено.")
        Assert.True(File.Exists(Path.Combine(folder, "The Beatles - Love Song 2.mp3")))
        Assert.Equal(0, main.listDown.Items.Count)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SongOfUnknownLengthIsSaved()
        Dim folder As String = UseNewFolder()
        Dim main As frmMain = StartProgram()
        ' A file server that sends no length: the file ends where it closes the connection.
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim data As Byte() = Enumerable.Repeat(CByte(7), 9000).ToArray()
        Dim serving As Task = Task.Run(Sub()
                                           Using client As TcpClient = server.AcceptTcpClient()
                                               Dim stream As NetworkStream = client.GetStream()
                                               Dim reader As New StreamReader(stream)
                                               Do Until reader.ReadLine() = ""
                                               Loop
                                               Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf)
                                               stream.Write(head, 0, head.Length)
                                               stream.Write(data, 0, data.Length)
                                           End Using
                                       End Sub)
        WebRequest.DefaultWebProxy = New WebProxy("http://" & server.LocalEndpoint.ToString())
        main.listDown.Items.Add(New songs("Nobody - No Length", "1,101,1,'nolength',1"))
        main.threadTask()
        serving.Wait()
        server.Stop()
        Assert.Equal(data, File.ReadAllBytes(Path.Combine(folder, "Nobody - No Length.mp3")))
        Assert.Equal(0, main.listDown.Items.Count)
        Directory.Delete(folder, True)
    End Sub

End Class
