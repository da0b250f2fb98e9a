' Lets the user sign in, search for songs, queue hits and download each as an MP3 file on a
' background thread, and hides to a tray icon when minimized. Extract adds each search hit to
' listSearch, cmdAdd copies the selected hit to the listDown queue, and threadTask fetches the
' head of that queue, writes it to disk and removes it. The download thread and the UI share dpr,
' dprmax, curfile and stopdflag, and ShowProgress and RemoveFinishedSong use Invoke to run on the
' UI thread. Queues can be saved to and loaded from text files, one song per line with sep between
' name and value.
Imports System.IO
Imports System.Net
Public Class frmMain

    '// ---------------------------------------------------------------
    '#        &   Публичные переменные, затрагиваемые функциями
    Public sep As String = ":::"
    ''' <summary>
    ''' True while the form is on screen; showHide and frmMain_Resize read it and flip it.
    ''' </summary>
    Public showf As Boolean
    ''' <summary>
    ''' Set by cmdStopDownload and cleared by cmdStartDownload; threadTask checks it before each
    ''' read and drops the current song when it is set.
    ''' </summary>
    Public stopdflag As Boolean = False

    ''' <summary>
    ''' Поток для загрузки файлов
    ''' </summary>
    Dim trd As Threading.Thread
    ''' <summary>
    ''' Written by the download thread and read by ShowProgress on the UI thread.
    ''' </summary>
    Public dpr, dprmax As Integer
    ''' <summary>
    ''' Holds the song being fetched or a status text, and is shown in lblCur, in the tray tooltip
    ''' and in the balloon.
    ''' </summary>
    Public curfile As String
    '-----------------------------------------------------------------


    '// ---------------------------------------------------------------
    '#        &   Создание формы, запуск информации
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '$ Задание переменной видимости формы
        showf = True
        lblHeader.Text = "Вход"

        '$ переменные
        loadSettings()
        loadRegSettings()

    End Sub

    Private Sub cmdEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnter.Click

        ' The e-mail is stored only when chkSave is ticked; otherwise an empty value overwrites
        ' any saved one before the credentials go to Authorize.
        If chkSave.Checked = True Then
            SaveSettings("email", txtEmail.Text)
        Else
            SaveSettings("email", "")
        End If

        '$ Авторизация
        Authorize(txtEmail.Text, txtPass.Text)

    End Sub

    '-----------------------------------------------------------

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Me.lblShow.Text = "Идёт поиск. Найдено файлов: 0"
        ' DoEvents repaints the label now, because Search runs on the UI thread and the form does
        ' not redraw until it returns.
        Application.DoEvents()

        ' Clearing stopflag lets a new search run after an earlier one was stopped with cmdStop.
        stopflag = False
        listSearch.Items.Clear()
        ' The button stays disabled while Search runs and is enabled again once it returns.
        cmdSearch.Enabled = False

        Search(txtSearch.Text)

        cmdSearch.Enabled = True

        lblShow.Text = "Поиск закончен. Найдено файлов: " & listSearch.Items.Count
    End Sub

    Public Sub Extract(ByVal src As String, ByVal perf As String, ByVal title As String)
        '// ---------------------------------------------------------------
        '#        # Добавляет в список очередь на загрузку по найденным данным.
        '/                  Удаляет лишние символы
        On Error Resume Next
        Dim checkstr As String
        Dim flag As Boolean = True

        ' The entry text is performer and title with HTML tags stripped and entities decoded,
        ' joined by " - ", e.g. "A &amp; B" and "<b>Song</b>" give "A & B - Song".
        checkstr = nonUnicode(StringFunctions.RemoveHTMLTags(perf)) & " - " & nonUnicode(StringFunctions.RemoveHTMLTags(title))

        '$ Проверяем стоит ли галочка на чек боксе "исключать дубликаты"
        If frmSettings.chbDuplicate.CheckState = CheckState.Checked And listSearch.Items.Count > 0 Then
            '$ Цикл перебирает файлы на наличие идентичной записи
            For i As Integer = 0 To listSearch.Items.Count - 1
                ' Duplicates are matched case-insensitively against the text of every listed
                ' entry, so "a - b" and "A - B" count as the same.
                If listSearch.Items.Item(i).ToString.ToLower = checkstr.ToLower Then
                    flag = False
                    Exit For
                End If
            Next
        End If

        If frmSettings.chbInclude.CheckState = CheckState.Checked Then
            ' With chbInclude ticked, an entry is kept only if its text contains curKey, case
            ' ignored.
            If InStr(checkstr.ToLower, curKey.ToLower) = 0 Then
                flag = False
            End If
        End If

        If flag Then
            listSearch.Items.Add(New songs(nonUnicode(StringFunctions.RemoveHTMLTags(perf)) & " - " & nonUnicode(StringFunctions.RemoveHTMLTags(title)), src))
        End If

        lblShow.Text = "Идёт поиск. Найдено файлов: " & listSearch.Items.Count
    End Sub

    ''' <summary>
    ''' Decoding runs only when the text has both "&amp;" and ";", e.g. "Tom &amp;amp; Jerry"
    ''' becomes "Tom &amp; Jerry"; any other text is returned unchanged.
    ''' </summary>
    Public Function nonUnicode(ByVal str As String) As String
        '$// ---------------------------------------------------------------
        '#        #   Преобразовывает  UnicodeCharacters в String
        '/                  &#0398; -> Ǝ
        '$ Ищем знак "&"
        If InStr(str, "&") > 0 And InStr(str, ";") > 0 Then
            '$ Заменяем коды на сами знаки
            str = WebUtility.HtmlDecode(str)
        End If

        Return str
    End Function
    '-----------------------------------------------------------
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        ' Raises the flag that cmdSearch_Click clears before each search and re-enables the search
        ' button at once.
        stopflag = True
        cmdSearch.Enabled = True
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        On Error Resume Next
        ' With no selection the add raises an error that On Error Resume Next ignores, so the
        ' queue is unchanged.
        listDown.Items.Add(listSearch.SelectedItem)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        listDown.Items.Remove(listDown.SelectedItem)
    End Sub

    Private Sub cmdStopDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopDownload.Click

        ' Only raises the flag; threadTask sees it before its next read, so the stop takes effect
        ' between chunks.
        stopdflag = True

    End Sub

    Private Sub cmdStartDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartDownload.Click
        stopdflag = False
        ' A download already running goes on with the queue; a second thread would fetch the
        ' same song.
        If trd IsNot Nothing AndAlso trd.IsAlive Then Exit Sub
        trd = New Threading.Thread(AddressOf threadTask)
        trd.IsBackground = True
        trd.Start()
        ' The download thread always takes item 0, so reordering stays off until dpr returns
        ' to 0.
        cmdUp.Enabled = False
        cmdDown.Enabled = False
    End Sub

    Public Sub threadTask()
        ' A failed request, read or write ends the downloads; the song stays queued.
        On Error GoTo failed
        Do While listDown.Items.Count > 0
            ' The head of the queue is taken each time; it leaves the queue only after its file is
            ' written.
            Dim song As songs = listDown.Items(0)

            Dim len As Integer
            Dim total As Integer
            Dim link As String = MakeLink(song.GetVal)

            curfile = song.ToString
            Dim stream As System.IO.Stream

            Dim request As HttpWebRequest = WebRequest.Create(link)

            Dim response As HttpWebResponse = request.GetResponse

            stream = response.GetResponseStream
            dprmax = response.ContentLength
            ' The whole file is held in this buffer before anything is written. Reading stops when
            ' the stream ends or the buffer is full, so at most buffer.Length bytes are saved.
            Dim buffer(15000000) As Byte

            len = buffer.Length
            total = 0

            ' Each Read fills the buffer from offset total and asks for at most the len bytes
            ' still free, e.g. after 4096 bytes of the 15000001-byte buffer the next read starts
            ' at 4096 with room for 14995905.
            While len > 0
                If stopdflag = True Then
                    dpr = 0
                    curfile = "Загрузка отменена"
                    ShowProgress()
                    stream.Close()
                    ' Leaves before any file is written, so the stopped song stays at the head of
                    ' the queue.
                    Exit Sub
                End If
                Dim n As Integer = stream.Read(buffer, total, len)
                If n = 0 Then
                    Exit While
                End If
                total += n
                len -= n
                dpr = total
                ShowProgress()
            End While

            Dim fnam As String = song.ToString

            ' Characters that Windows file names cannot hold are removed, so "AC/DC - Who?"
            ' becomes "ACDC - Who".
            fnam = Replace(fnam, "/", "")
            fnam = Replace(fnam, "\", "")
            fnam = Replace(fnam, "|", "")
            fnam = Replace(fnam, "<", "")
            fnam = Replace(fnam, ">", "")
            fnam = Replace(fnam, ":", "")
            fnam = Replace(fnam, "*", "")
            fnam = Replace(fnam, "?", "")
            fnam = Replace(fnam, ControlChars.Quote, "")

            ' FileMode.Create overwrites an existing file of the same name.
            Dim output As New FileStream(downloadPath & "\" & fnam & ".mp3", FileMode.Create, FileAccess.Write)

            output.Write(buffer, 0, total)
            stream.Close()
            output.Close()

            ' The finished song itself is removed, wherever it stands now, and only once it is
            ' saved, so a song that failed stays queued.
            If listDown.Items.Count > 0 Then RemoveFinishedSong(song)


        Loop
        ' Reached once the queue is empty; dpr = 0 makes ShowProgress turn reordering back on.
        curfile = "Всё загружено."
        dpr = 0
        ShowProgress()
        Exit Sub
failed:
        curfile = "Сбой при загрузке."
        ' Setting dpr to 0 here also re-enables cmdUp and cmdDown through ShowProgress, as after a
        ' normal finish.
        dpr = 0
        ShowProgress()
    End Sub

    ''' <summary>
    ''' The value is split on commas and fields 1, 2 and 3 (counted from zero) fill the host number,
    ''' the user path and the file name, with apostrophes removed from the name, e.g.
    ''' "x,12,345,'abc'" gives host cs12, segment u345 and file abc.mp3. A value with fewer than
    ''' four fields raises an error, which sends threadTask to failed.
    ''' </summary>
    Private Function MakeLink(ByVal str As String) As String
        Dim parts() As String = Split(str, ",")
        parts(3) = Replace(parts(3), "'", "")

        Return "http://cs" & parts(1) & ".vkontakte.ru/u" & parts(2) & "/audio/" & parts(3) & ".mp3"
    End Function

    Private Sub ShowProgress()
        ' On the download thread, Invoke runs this same method on the UI thread and waits for it
        ' to finish.
        If Me.InvokeRequired Then
            Dim x As New MethodInvoker(AddressOf ShowProgress)
            Me.Invoke(x)
        Else

            ' A server that sends no length gives dprmax = -1; the bytes read then stand for it.
            dbar.Maximum = Math.Max(dprmax, dpr)
            dbar.Value = dpr

            lblCur.Text = "Загружается: " & curfile
            If dpr > 0 Then
                ' The percentage is bytes read over the bar maximum, e.g. 1000000 of 4000000 gives
                ' 25.
                tray.Text = curfile & " - " & Math.Round(100 / dbar.Maximum * dpr) & "%"
            Else
                ' dpr = 0 marks a finished, stopped or failed download, so the reorder buttons
                ' come back on.
                tray.Text = "Всё загружено"
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            End If
        End If
    End Sub

    Private Sub RemoveFinishedSong(ByVal song As songs)
        ' Follows the same Invoke pattern as ShowProgress, with Action(Of songs) carrying the song
        ' to the UI thread.
        If Me.InvokeRequired Then
            Dim x As New Action(Of songs)(AddressOf RemoveFinishedSong)
            Me.Invoke(x, song)
        Else
            listDown.Items.Remove(song)

            ' The balloon appears only while the form is hidden and chbPopup is unticked.
            If Me.Visible = False And frmSettings.chbPopup.CheckState = CheckState.Unchecked Then
                tray.BalloonTipTitle = "Файл загружен"
                tray.BalloonTipText = curfile
                tray.ShowBalloonTip(100)
            End If
        End If

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        listDown.Items.Clear()
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        If fbDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtPath.Text = fbDialog.SelectedPath
            ' The chosen folder is stored under the "path" setting.
            SaveSettings("path", txtPath.Text)
        End If
    End Sub

    Private Sub showHide()
        ' The toggle follows showf rather than Visible; showing also restores WindowState to
        ' Normal, so a minimized form comes back on screen.
        If showf = True Then
            Me.Hide()
            showf = False
        ElseIf showf = False Then
            Me.Show()
            Me.WindowState = FormWindowState.Normal
            showf = True
        End If
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        '$// ---------------------------------------------------------------
        '#        #   Скрытие формы
        '/                  Скрывает форму при сворачивании проги
        If Me.WindowState = FormWindowState.Minimized And showf Then
            ' Minimizing sends the form to the tray. showf must follow every hide and show, or
            ' showHide flips the wrong way. A form that showHide is showing again can still read
            ' as minimized for a moment; it is not hidden again.
            Me.Hide()
            showf = False
        End If

    End Sub

    Private Sub tray_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tray.MouseClick
        '$// ---------------------------------------------------------------
        '#        $   Вызов контекстного меню и разворачивание из трея
        If e.Button = Windows.Forms.MouseButtons.Left Then
            showHide()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            contMenu.Show()
        End If
    End Sub

    Private Sub ПоказатьСкрытьToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ПоказатьСкрытьToolStripMenuItem.Click
        showHide()
    End Sub

    Private Sub ВыходToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ВыходToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub cmdListAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListAdvance.Click

        ' The list menu opens at the mouse pointer's screen position.
        listMenu.Show(New Drawing.Point(Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y))

    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Dim fname As String

        If dlgSave.ShowDialog = DialogResult.OK Then
            fname = dlgSave.FileName


            SaveFile(fname)

        End If
    End Sub

    ''' <summary>
    ''' Each queued song becomes one line of its text, sep and its value, the format LoadFile reads
    ''' back.
    ''' </summary>
    Private Sub SaveFile(ByVal fpath As String)
        On Error Resume Next

        Dim fs As System.IO.StreamWriter = System.IO.File.CreateText(fpath)
        Dim song As songs
        With listDown.Items
            For i As Integer = 0 To .Count - 1
                song = listDown.Items(i)
                fs.WriteLine(song.ToString & sep & song.GetVal)

            Next
        End With
        fs.Close()

        ' Under On Error Resume Next, Err keeps the last error of any statement above, so one
        ' failed line marks the whole save as failed.
        If Err.Number = 0 Then
            MsgBox("Список сохранён")
        Else
            MsgBox("Список не сохранён: " & Err.Description)
        End If
    End Sub

    Private Sub mnuLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoad.Click
        Dim fname As String

        If dlgOpen.ShowDialog = DialogResult.OK Then
            fname = dlgOpen.FileName

            LoadFile(fname)

        End If
    End Sub

    ''' <summary>
    ''' Appends to the queue without clearing it; each line splits on sep, e.g. "A - B:::x,1,2,3"
    ''' gives text "A - B" and value "x,1,2,3".
    ''' </summary>
    Private Sub LoadFile(ByVal fpath As String)
        On Error Resume Next
        Dim fields() As String

        Dim fs As System.IO.StreamReader = System.IO.File.OpenText(fpath)

        ' A file that could not be opened leaves fs empty; its EndOfStream would fail at each turn.
        Do Until fs Is Nothing OrElse fs.EndOfStream = True

            Dim Line As String = fs.ReadLine
            fields = Split(Line, sep)
            ' A line without sep has no fields(1). The error is ignored and that line is skipped.
            listDown.Items.Add(New songs(fields(0), fields(1)))

        Loop
        fs.Close()

        ' fs is empty only when the file could not be opened.
        If fs Is Nothing Then
            MsgBox("Список не загружен")
        Else
            MsgBox("Список загружен")
        End If

    End Sub


    ''' <summary>
    ''' Moves the selected song up one place by removing and reinserting it, and keeps it selected;
    ''' the top song stays where it is.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim selectedItem As Object = listDown.SelectedItem
        If Not IsNothing(selectedItem) Then
            Dim indexOfItem As Integer = listDown.Items.IndexOf(selectedItem)
            If indexOfItem <> 0 Then
                listDown.Items.RemoveAt(indexOfItem)
                indexOfItem -= 1
                listDown.Items.Insert(indexOfItem, selectedItem)
                listDown.SelectedIndex = indexOfItem
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of cmdUp_Click; the last song cannot move further down.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim selectedItem As Object = listDown.SelectedItem
        If Not IsNothing(selectedItem) Then
            Dim indexOfItem As Integer = listDown.Items.IndexOf(selectedItem)
            If indexOfItem < listDown.Items.Count - 1 Then
                listDown.Items.RemoveAt(indexOfItem)
                indexOfItem += 1
                listDown.Items.Insert(indexOfItem, selectedItem)
                listDown.SelectedIndex = indexOfItem
            End If
        End If
    End Sub

    Private Sub txtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        ' Enter in the search box starts a search as the button does.
        If e.KeyChar = ControlChars.Cr Then
            cmdSearch_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub txtPass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        ' Enter in the password box signs in as the button does.
        If e.KeyChar = ControlChars.Cr Then
            cmdEnter_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub contMnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles contMnuSave.Click
        ' The context menu items reuse the main menu handlers, so both share one dialog and one
        ' file format.
        mnuSave_Click(sender, e)
    End Sub

    Private Sub contMnuLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles contMnuLoad.Click
        mnuLoad_Click(sender, e)
    End Sub

    Private Sub lblSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSettings.Click
        frmSettings.Show()
    End Sub

    Private Sub contMnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles contMnuSettings.Click
        frmSettings.Show()
    End Sub

    Private Sub contMnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles contMnuAbout.Click
        frmAbout.Show()
    End Sub

    Private Sub lblAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAbout.Click
        frmAbout.Show()
    End Sub
End Class
