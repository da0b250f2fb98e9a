Imports System.IO
Imports System.Net
Imports Xunit

' Log in, search and download, through the site's stand-in.
Public Class SiteJobsTests

    Public Sub New()
        ClearRegistry()
        CloseMessageBoxes()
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
    Public Sub CyrillicQueryFindsItsSong()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        main.txtSearch.Text = "кино"
        main.cmdSearch.PerformClick()
        Assert.Equal({"Кино - Группа крови"}, main.listSearch.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
    End Sub

    <Fact>
    Public Sub DownloadWritesEachQueuedSong()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vkaudio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        SaveSettings("path", folder)
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        For Each index As Integer In {2, 105}
            main.listSearch.SelectedIndex = index
            main.cmdAdd.PerformClick()
        Next
        Dim queued As List(Of songs) = main.listDown.Items.Cast(Of songs)().ToList()
        main.Button3.PerformClick()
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
    Public Sub StoppedDownloadKeepsTheSongQueued()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vkaudio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        SaveSettings("path", folder)
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        main.txtSearch.Text = "love"
        main.cmdSearch.PerformClick()
        main.listSearch.SelectedIndex = 0
        main.cmdAdd.PerformClick()
        ' Stop pressed while the song is fetched, twice: the download thread's next read sees it.
        For i As Integer = 1 To 2
            main.cmdStopp.PerformClick()
            main.threadTask()
            Assert.Equal(1, main.listDown.Items.Count)
            Assert.Equal("Загружается: Загрузка отменена", main.lblCur.Text)
        Next
        ' A new start fetches it after all; with pop-ups switched off no balloon tells of it.
        Forms.frmSettings.chbPopup.Checked = True
        main.Button3.PerformClick()
        main.Hide()
        PumpUntil(Function() main.listDown.Items.Count = 0)
        Assert.True(File.Exists(Path.Combine(folder, "Elvis Presley - Love Song 1.mp3")))
        Assert.Equal("", main.tray.BalloonTipText)
        Directory.Delete(folder, True)
    End Sub

End Class
