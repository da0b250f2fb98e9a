Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' The window's jobs that need no site: start, queue, list file, settings, e-mail, about, tray.
Public Class WindowTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with the program's registry
    ''' key gone and a timer that closes any message box.
    ''' </summary>
    Public Sub New()
        ClearRegistry()
        CloseMessageBoxes()
    End Sub

    ''' <summary>
    ''' OpenSubKey gives Nothing when the key is missing, so this is only used after the program has
    ''' written its settings.
    ''' </summary>
    Private Function AppKey() As RegistryKey
        Return Registry.CurrentUser.OpenSubKey("Software\VKAudio")
    End Function

    <Fact>
    Public Sub StartLoadsTheSavedEmailAndFolder()
        Dim main As frmMain = StartProgram()
        ' With the key cleared there is no saved e-mail or folder, so the form starts with an
        ' empty e-mail, an unchecked save box and C: as the folder.
        Assert.Equal("", main.txtEmail.Text)
        Assert.False(main.chkSave.Checked)
        Assert.Equal("C:", main.txtPath.Text)

        ' "Обзор..." keeps the chosen folder with SaveSettings("path", ...).
        SaveSettings("email", "ivan@example.com")
        SaveSettings("path", "/tmp/music")
        ' StartProgram disposes the old forms, so the new main form reads the registry values
        ' afresh.
        main = StartProgram()
        Assert.Equal("ivan@example.com", main.txtEmail.Text)
        ' The save box comes up checked because an e-mail was found.
        Assert.True(main.chkSave.Checked)
        Assert.Equal("/tmp/music", main.txtPath.Text)
        ' Nobody has logged in yet, so the login panel shows and the search window stays hidden.
        Assert.Equal("Вход", main.lblHeader.Text)
        Assert.True(main.panLogin.Visible)
        Assert.False(main.PanWindow.Visible)
    End Sub

    <Fact>
    Public Sub SaveEmailKeepsItForTheNextStart()
        UseSite()
        Dim main As frmMain = StartProgram()
        main.txtEmail.Text = "maria@example.com"
        main.chkSave.Checked = True
        ' No password is typed. Only whether the e-mail is kept is checked here, not the login.
        main.cmdEnter.PerformClick()
        Assert.Equal("maria@example.com", StartProgram().txtEmail.Text)

        main = StartProgram()
        main.chkSave.Checked = False
        ' Unchecking the box before Enter removes the kept e-mail, so the next start shows an
        ' empty field.
        main.cmdEnter.PerformClick()
        Assert.Equal("", StartProgram().txtEmail.Text)
    End Sub

    <Fact>
    Public Sub QueueButtonsMoveTheSelectedSongs()
        Dim main As frmMain = StartProgram()
        LogIn(main, "qwerty")
        For Each name As String In {"A - 1", "B - 2", "C - 3"}
            ' The first argument is what the list shows (ToString). The second is what GetVal
            ' returns.
            main.listSearch.Items.Add(New songs(name, "1," & name))
        Next
        ' Nothing selected: nothing is added.
        main.cmdAdd.PerformClick()
        Assert.Equal(0, main.listDown.Items.Count)
        For i As Integer = 0 To 2
            main.listSearch.SelectedIndex = i
            main.cmdAdd.PerformClick()
        Next
        ' Joins the shown names so that the queue's order can be compared as one string.
        Dim order As Func(Of String) = Function() String.Join("|", main.listDown.Items.Cast(Of Object)())

        main.listDown.SelectedIndex = 0
        main.cmdUp.PerformClick()
        main.listDown.SelectedIndex = 2
        ' Up on the first item and Down on the last leave the order unchanged, and index 2 stays
        ' selected.
        main.cmdDown.PerformClick()
        Assert.Equal("A - 1|B - 2|C - 3", order())
        ' C at index 2 moves up one place: A, C, B.
        main.cmdUp.PerformClick()
        Assert.Equal("A - 1|C - 3|B - 2", order())
        main.listDown.SelectedIndex = 0
        ' A at index 0 moves down: C, A, B. The selection follows A to index 1, so Remove then
        ' takes A.
        main.cmdDown.PerformClick()
        Assert.Equal("C - 3|A - 1|B - 2", order())
        Assert.Equal(1, main.listDown.SelectedIndex)

        main.cmdRemove.PerformClick()
        Assert.Equal("C - 3|B - 2", order())
        main.cmdClear.PerformClick()
        Assert.Equal(0, main.listDown.Items.Count)
    End Sub

    <Fact>
    Public Sub QueueIsSavedToAndLoadedFromAListFile()
        Dim main As frmMain = StartProgram()
        main.listDown.Items.Add(New songs("Queen - Love Song 3", "3,103,2003,'3a7f7eff',153"))
        main.listDown.Items.Add(New songs("Кино - Группа крови", "107,102,2003,'3a8c09e5',182"))
        Dim list As String = Path.GetTempFileName()
        CallFormMember(main, "SaveFile", list)
        ' The line added by hand has no separator, so loading skips it and only the two saved
        ' songs come back.
        File.AppendAllText(list, "a line without the separator" & vbCrLf)

        ' A new start empties the queue, so everything listed comes from the file.
        main = StartProgram()
        CallFormMember(main, "LoadFile", list)
        Dim loaded As List(Of songs) = main.listDown.Items.Cast(Of songs)().ToList()
        Assert.Equal({"Queen - Love Song 3", "Кино - Группа крови"}, loaded.Select(Function(s) s.ToString()))
        ' Both the shown name and the value survive the round trip, Cyrillic included.
        Assert.Equal({"3,103,2003,'3a7f7eff',153", "107,102,2003,'3a8c09e5',182"}, loaded.Select(Function(s) s.GetVal()))

        ' The loaded list is saved over its own file again; then into a folder that is not there.
        CallFormMember(main, "SaveFile", list)
        ' LastMessage is filled by the closing timer from the message box's text.
        Assert.Equal("Список сохранён", LastMessage)
        CallFormMember(main, "SaveFile", Path.Combine(list & ".missing", "list.vka"))
        ' Only the start is matched, because the message may carry more text after it.
        Assert.StartsWith("Список не сохранён", LastMessage)
        ' A list that cannot be opened is told of, and nothing waits on it.
        CallFormMember(main, "LoadFile", list & ".missing")
        Assert.Equal("Список не загружен", LastMessage)
        File.Delete(list)
    End Sub

    <Fact>
    Public Sub SettingsAreKeptForTheNextStart()
        Dim main As frmMain = StartProgram()
        ' A link label has no PerformClick, so OnClick is raised through reflection.
        Click(main.lblSettings)
        Assert.True(Forms.frmSettings.Visible)
        Forms.frmSettings.chbDuplicate.Checked = True
        Forms.frmSettings.chbPopup.Checked = True
        Forms.frmSettings.cmdSetSave.PerformClick()
        Assert.False(Forms.frmSettings.Visible)
        ' Saving hides the window and writes each box as "1" or "0" under the program's key.
        Assert.Equal("1", AppKey().GetValue("duplicate"))

        main = StartProgram()
        ' The boxes on the fresh start come from the registry. Include was saved unchecked.
        Assert.True(Forms.frmSettings.chbDuplicate.Checked)
        Assert.False(Forms.frmSettings.chbInclude.Checked)
        Assert.True(Forms.frmSettings.chbPopup.Checked)

        ' "Отмена" closes the window and keeps nothing.
        main.contMnuSettings.PerformClick()
        Assert.True(Forms.frmSettings.Visible)
        Forms.frmSettings.chbInclude.Checked = True
        ' Cancel hides the window without writing, so include keeps the "0" saved earlier.
        Forms.frmSettings.cmdSetCancel.PerformClick()
        Assert.False(Forms.frmSettings.Visible)
        Assert.Equal("0", AppKey().GetValue("include"))
    End Sub

    <Fact>
    Public Sub AboutOpensAndCloses()
        Dim main As frmMain = StartProgram()
        Click(main.lblAbout)
        Assert.True(Forms.frmAbout.Visible)
        ' The close button only hides the form, so the context menu can show the same default
        ' instance again.
        Forms.frmAbout.cmdAboutClose.PerformClick()
        Assert.False(Forms.frmAbout.Visible)
        main.contMnuAbout.PerformClick()
        Assert.True(Forms.frmAbout.Visible)
    End Sub

    <Fact>
    Public Sub TrayHidesAndShowsTheWindow()
        Dim main As frmMain = StartProgram()
        main.WindowState = FormWindowState.Minimized
        ' Minimizing hides the window through its own event handling, so messages are pumped until
        ' it is gone.
        PumpUntil(Function() Not main.Visible)

        ' The tray menu item shows the window again and brings it back to Normal.
        main.ПоказатьСкрытьToolStripMenuItem.PerformClick()
        PumpUntil(Function() main.WindowState = FormWindowState.Normal)
        Assert.True(main.Visible)
        main.ПоказатьСкрытьToolStripMenuItem.PerformClick()
        Assert.False(main.Visible)
        ' The tray icon has no control to click, so its handler is called with a left-button
        ' event.
        CallFormMember(main, "tray_MouseClick", main.tray, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.True(main.Visible)

        main.ВыходToolStripMenuItem.PerformClick()
        ' Exit from the tray menu disposes the main form.
        Assert.True(main.IsDisposed)
    End Sub

End Class
