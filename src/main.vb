Imports System.Net
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Pairs a display title with a link; ToString returns only the title, so any control that shows
''' items through ToString lists titles, and GetVal gives back the link.
''' </summary>
Public Class songs
    Private m_title As String
    Private m_link As String

    Public Sub New(ByVal title As String, ByVal link As String)
        m_title = title
        m_link = link
    End Sub

    Public Overrides Function ToString() As String
        Return m_title
    End Function

    Public Function GetVal() As String
        Return m_link
    End Function
End Class

Module functions

    ''' <summary>
    ''' Request and Response are shared by Authorize, Search and opensurl, and each call replaces
    ''' them; a Search therefore ends with Response pointing at the last page opensurl fetched.
    ''' </summary>
    Dim Request As HttpWebRequest
    Dim Response As HttpWebResponse
    Public saveEmail As String
    Public downloadPath As String
    Public curKey As String
    ''' <summary>
    ''' The four session cookie values stay empty until Authorize parses them from the login reply;
    ''' Search and opensurl send all four back in every Cookie header.
    ''' </summary>
    Public remixchk As String = ""
    Public remixmid As String = ""
    Public remixemail As String = ""
    Public remixpass As String = ""
    ''' <summary>
    ''' Search checks this before each page and stops paging once it is True; opensurl sets it when
    ''' a page reports no results.
    ''' </summary>
    Public stopflag As Boolean = False


    ''' <summary>
    ''' Reads the remembered email and download path from HKCU\Software\VKAudio into the module
    ''' fields and frmMain; if the key is missing, the failing statements are skipped under Resume
    ''' Next, the strings stay Nothing and the empty defaults below apply.
    ''' </summary>
    Public Sub loadSettings()
        On Error Resume Next

        Dim regRootKey As RegistryKey
        Dim regSoftwareKey As RegistryKey
        Dim regMyAppKey As RegistryKey
        Dim strPath As String
        Dim strEmail As String


        regRootKey = Registry.CurrentUser
        regSoftwareKey = regRootKey.OpenSubKey("Software", False)
        regMyAppKey = regSoftwareKey.OpenSubKey("VKAudio", False)

        strPath = regMyAppKey.GetValue("downloadPath")
        strEmail = regMyAppKey.GetValue("email")

        ' Comparing a String to Nothing with = is also true for "", so both a missing and an empty
        ' value end up as "".
        If strEmail = Nothing Then
            saveEmail = ""
        Else
            saveEmail = strEmail
        End If

        If strPath = Nothing Then
            downloadPath = ""
        Else
            downloadPath = strPath
        End If

        If Not String.IsNullOrEmpty(saveEmail) Then
            frmMain.txtEmail.Text = saveEmail
            frmMain.chkSave.Checked = True
            ' With a remembered email, the password box takes tab index 1 and the email box drops
            ' out of the Tab order.
            frmMain.txtPass.TabIndex = 1
            frmMain.txtEmail.TabStop = False
        Else
            frmMain.txtEmail.Text = ""
            frmMain.chkSave.Checked = False
            frmMain.txtEmail.TabIndex = 1
        End If


        If Not String.IsNullOrEmpty(downloadPath) Then
            frmMain.txtPath.Text = downloadPath
        Else
            ' The "C:" default only fills the text box; downloadPath itself stays "".
            frmMain.txtPath.Text = "C:"
        End If


        regMyAppKey.Close()
        regSoftwareKey.Close()


    End Sub

    ''' <summary>
    ''' arg selects the value to write: "email" or "path", anything else writes nothing but still
    ''' flushes; only "path" also updates the in-memory downloadPath. CreateSubKey opens the key if
    ''' it exists and creates it otherwise.
    ''' </summary>
    Public Sub SaveSettings(ByVal arg As String, ByVal val As String)
        On Error Resume Next

        Dim regRootKey As RegistryKey
        Dim regSoftwareKey As RegistryKey
        Dim regMyAppKey As RegistryKey

        regRootKey = Registry.CurrentUser

        regSoftwareKey = regRootKey.OpenSubKey("Software", True)
        regMyAppKey = regSoftwareKey.CreateSubKey("VKAudio")

        If arg = "email" Then
            regMyAppKey.SetValue("email", val)
        End If

        If arg = "path" Then
            regMyAppKey.SetValue("downloadPath", val)
            downloadPath = val
        End If

        regMyAppKey.Flush()
        regMyAppKey.Close()
        regSoftwareKey.Close()


    End Sub

    Public Sub Authorize(ByVal email As String, ByVal pass As String)
        On Error Resume Next

        Dim data As Byte()
        Dim sCookie As String = ""
        Dim arrCookies As String

        frmMain.lblHeader.Text = "Запрос послан. Ожидаем ответ..."
        ' Lets the label repaint before the blocking request below.
        Application.DoEvents()

        Request = WebRequest.Create("http://vkontakte.ru/login.php")
        Request.Method = "POST"
        Request.UserAgent = "User-Agent: Mozilla/5.0 (Windows; U; Windows NT 5.1; en-US; rv:1.8.1.10) Gecko/20071115 Firefox/2.0.0.10"
        Request.Accept = "text/html"
        Request.Headers.Add("Accept-Language", "en-us,en;q=0.5")
        Request.Headers.Add("Accept-Charset", "utf-8")
        Request.Referer = "http://vkontakte.ru/index.php"


        sCookie = "remixlang=0; remixchk=5"
        Request.Headers.Add(HttpRequestHeader.Cookie, sCookie)
        Request.ContentType = "application/x-www-form-urlencoded"
        ' Redirects are off so the Set-Cookie header read below belongs to the login reply itself,
        ' not to the page it redirects to.
        Request.AllowAutoRedirect = False

        Dim parameters As String = "email=" & urlencode(email) & "&pass=" & urlencode(pass)

        ' The body is encoded with code page 1251, the same one urlencode uses for the values.
        data = System.Text.Encoding.GetEncoding(1251).GetBytes(parameters)
        Request.ContentLength = data.Length
        Request.GetRequestStream.Write(data, 0, data.Length)

        Response = Request.GetResponse

        Response.Close()

        arrCookies = ""

        If Not String.IsNullOrEmpty(Response.Headers.Item("Set-Cookie")) Then
            arrCookies = Response.Headers.Item("Set-Cookie")
        End If

        If arrCookies <> "" Then

            If InStr(arrCookies, Replace(email, "@", "%40")) > 0 Then

                If InStr(arrCookies, "remixchk=") > 0 Then
                    ' Takes the text after the 9-character "remixchk=" and cuts it before the next
                    ' ";"; for "remixchk=5; path=/" this gives "5". The three blocks below work
                    ' the same way, with prefixes of 9, 11 and 10 characters.
                    remixchk = Mid(arrCookies, InStr(arrCookies, "remixchk=") + 9)

                    remixchk = Mid(remixchk, 1, InStr(remixchk, ";") - 1)

                End If


                If InStr(arrCookies, "remixmid=") > 0 Then
                    remixmid = Mid(arrCookies, InStr(arrCookies, "remixmid=") + 9)

                    remixmid = Mid(remixmid, 1, InStr(remixmid, ";") - 1)

                End If

                If InStr(arrCookies, "remixemail=") > 0 Then
                    remixemail = Mid(arrCookies, InStr(arrCookies, "remixemail=") + 11)

                    remixemail = Mid(remixemail, 1, InStr(remixemail, ";") - 1)

                End If

                If InStr(arrCookies, "remixpass=") > 0 Then
                    remixpass = Mid(arrCookies, InStr(arrCookies, "remixpass=") + 10)

                    remixpass = Mid(remixpass, 1, InStr(remixpass, ";") - 1)

                End If


                ' The UI switches to the search panel only when all four values are present;
                ' otherwise the login panel stays and no message is shown.
                If remixchk <> "" And remixemail <> "" And remixmid <> "" And remixpass <> "" Then

                    ' remixemail is stored URL-encoded, so %40 is turned back into @ for display.
                    frmMain.lblHeader.Text = "Вы вошли как " & Replace(remixemail, "%40", "@")
                    frmMain.lblShow.Text = "Введите фразу для поиска"
                    frmMain.panLogin.Visible = False
                    frmMain.PanWindow.Visible = True
                    frmMain.contMnuSave.Enabled = True
                    frmMain.contMnuLoad.Enabled = True

                End If

            Else
                frmMain.lblHeader.Text = "Неверный пароль."
                MsgBox("Неверный пароль. Пробуйте ещё раз.", MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox("Сбой при подключении.", MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' POSTs the query once to read the total hit count from the summary block, then has opensurl
    ''' fetch result pages in steps of 100 until the count is passed or stopflag is set.
    ''' </summary>
    Public Sub Search(ByVal key As String)
        On Error Resume Next

        curKey = key

        Dim data As Byte()
        Dim sCookie As String = ""
        Dim reader As StreamReader
        Dim response_str As String

        Dim resultCount As Integer
        Dim summar As String
        Dim summaryWords() As String
        Dim i As Integer
        Dim tmpstr As String

        Request = WebRequest.Create("http://vkontakte.ru/audiosearch.php")
        Request.Method = "POST"
        Request.UserAgent = "User-Agent: Mozilla/5.0 (Windows; U; Windows NT 5.1; en-US; rv:1.8.1.10) Gecko/20071115 Firefox/2.0.0.10"
        Request.Accept = "text/html"
        Request.Headers.Add("Accept-Language", "en-us,en;q=0.5")
        Request.Headers.Add("Accept-Charset", "windows - 1251")
        Request.Referer = "http://vkontakte.ru/audio.php"


        sCookie = "remixlang=0; remixemail=" & remixemail & "; remixchk=" & remixchk & "; remixmid=" & remixmid & "; remixpass=" & remixpass & "; audio_vol=80"
        Request.Headers.Add(HttpRequestHeader.Cookie, sCookie)
        Request.ContentType = "application/x-www-form-urlencoded"
        Request.AllowAutoRedirect = False

        Dim parameters As String = "act=search&add=1&gid=0&q=" & urlencode(key)


        data = System.Text.Encoding.GetEncoding(1251).GetBytes(parameters)
        Request.ContentLength = data.Length
        Request.GetRequestStream.Write(data, 0, data.Length)

        Response = Request.GetResponse
        reader = New StreamReader(Response.GetResponseStream, System.Text.Encoding.GetEncoding(1251))

        response_str = reader.ReadToEnd()
        ' The pages below take Response over, so this answer is closed here or its connection stays taken.
        reader.Close()


        If InStr(response_str, "<div class=""summary"">") > 0 Then

            ' Cutting the text to start at the summary div makes the first "</div" found next the
            ' one that closes it.
            response_str = Mid(response_str, InStr(response_str, "<div class=""summary"">"))

            ' The summary text runs from just after the 21-character opening tag up to that
            ' "</div".
            summar = Mid(response_str, InStr(response_str, "<div class=""summary"">") + 21, InStr(response_str, "</div") - (InStr(response_str, "<div class=""summary"">") + 21))

            summaryWords = Split(summar, " ")
            ' The count is taken from the second space-separated word: for a summary "X 250 Y",
            ' resultCount is 250 and the loop runs i = 0, 100 and 200.
            resultCount = Val(summaryWords(1))

            For i = 0 To resultCount Step 100

                ' Lets the UI run between pages, which gives stopflag a chance to change before
                ' the next request.
                Application.DoEvents()

                If stopflag Then
                    Exit Sub
                End If

                tmpstr = "/audiosearch.php?act=search&q=" & key & "&add=1&st=" & i
                ' opensurl fetches the page starting at offset i and hands each of its entries to
                ' frmMain.Extract.
                opensurl(tmpstr, key, i, resultCount)
            Next


        End If

        ' By now Response is the reply of the last page opensurl fetched, or the search reply when
        ' no page was fetched.
        Response.Close()

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Percent-encodes every byte of the code page 1251 form, not only reserved characters; for
    ''' example, "a b" gives bytes 61, 20 and 62 and becomes "%61%20%62". An empty string gives "".
    ''' </summary>
    Private Function urlencode(ByVal str As String) As String
        Dim hexStr As String = ""
        Dim i As Integer

        Dim Bytes As Byte()

        Bytes = System.Text.Encoding.GetEncoding(1251).GetBytes(str)

        For i = 0 To Bytes.Count - 1
            hexStr &= "%" & Hex(Bytes(i))
        Next

        urlencode = hexStr

    End Function

    Public Sub opensurl(ByVal surl As String, ByVal key As String, ByVal i As Integer, ByVal allc As Integer)

        On Error Resume Next

        ' Slots 1 to index hold one entry each; slot 0 only catches performer or title lines that
        ' appear before the first play image.
        Dim list(100) As String
        Dim performer(100) As String
        Dim title(100) As String
        Dim sCookie As String
        Dim line As String
        Dim sr As StreamReader
        Dim index As Integer
        Dim j As Integer
        Dim tmp As String

        sCookie = ""


        Request = WebRequest.Create("http://vkontakte.ru/audiosearch.php?q=" & urlencode(key) & "&add=1&st=" & i)
        Request.UserAgent = "User-Agent: Mozilla/5.0 (Windows; U; Windows NT 5.1; en-US; rv:1.8.1.10) Gecko/20071115 Firefox/2.0.0.10"
        Request.Accept = "text/html"
        Request.Headers.Add("Accept-Language", "en-us,en;q=0.5")
        Request.Headers.Add("Accept-Charset", "windows - 1251")

        ' The Referer names the previous page's offset; for i = 100 it gives st=0.
        Request.Referer = "http://vkontakte.ru/audiosearch.php?q=" & key & "&add=1&st=" & i - 100

        sCookie = "remixlang=0; remixemail=" & remixemail & "; remixchk=" & remixchk & "; remixmid=" & remixmid & "; remixpass=" & remixpass & "; audio_vol=80"
        Request.Headers.Add(HttpRequestHeader.Cookie, sCookie)

        Response = Request.GetResponse

        sr = New StreamReader(Response.GetResponseStream, System.Text.Encoding.GetEncoding(1251))

        line = sr.ReadLine

        index = 0


        Do While Not line Is Nothing

            Application.DoEvents()

            ' On the not-found message, stopflag is set and the method leaves before calling
            ' Extract, so nothing collected from this page is passed on.
            If InStr(line, "Аудиозаписей не найдено.") > 0 Then

                stopflag = True
                sr.Close()
                Exit Sub

            End If

            If InStr(line, "<img class=""playimg""") > 0 Then

                ' Skips "return operate" (14 characters) plus the next character, then keeps the
                ' text up to ");"; for "return operate(12,34);" line becomes "12,34".
                line = Mid(line, InStr(line, "return operate") + 14 + 1)


                line = Mid(line, 1, InStr(line, ");") - 1)

                index = index + 1
                ' The index is incremented before the store, so the first entry goes into slot 1.
                list(index) = line
            End If

            If InStr(line, "<b id=""performer") > 0 Then
                tmp = line
                tmp = Mid(tmp, InStr(tmp, """>") + 2)
                tmp = Mid(tmp, 1, InStr(tmp, "</b>") - 1)
                ' The performer is stored at the current index, which pairs it with the play image
                ' line read just before it.
                performer(index) = tmp
            End If

            If InStr(line, "<span id=""title") > 0 Then
                tmp = line
                ' Skips the 15-character `<span id="title` prefix, then the text up to `">`,
                ' leaving the title that ends at `</span>`.
                tmp = Mid(tmp, InStr(tmp, "<span id=""title") + 15)
                tmp = Mid(tmp, InStr(tmp, """>") + 2)
                tmp = Mid(tmp, 1, InStr(tmp, "</span>") - 1)
                title(index) = tmp
            End If
            line = sr.ReadLine

        Loop

        sr.Close()


        For j = 1 To index
            ' Extract is called in page order, only after the whole page has been read.
            frmMain.Extract(list(j), performer(j), title(j))
        Next

        ' A half-second pause after each page, on the calling thread, before Search asks for the
        ' next one.
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Each checkbox is checked only when its registry value is exactly "1"; any other value, or a
    ''' missing key (whose failing reads are skipped), leaves it unchecked.
    ''' </summary>
    Public Sub loadRegSettings()
        On Error Resume Next

        Dim regRootKey As RegistryKey
        Dim regSoftwareKey As RegistryKey
        Dim regMyAppKey As RegistryKey
        Dim strDupl As String
        Dim strIncl As String
        Dim strPopup As String

        regRootKey = Registry.CurrentUser
        regSoftwareKey = regRootKey.OpenSubKey("Software", False)
        regMyAppKey = regSoftwareKey.OpenSubKey("VKAudio", False)


        strDupl = regMyAppKey.GetValue("duplicate")
        strIncl = regMyAppKey.GetValue("include")
        strPopup = regMyAppKey.GetValue("popup")


        If strDupl = "1" Then
            frmSettings.chbDuplicate.CheckState = CheckState.Checked
        Else
            frmSettings.chbDuplicate.CheckState = CheckState.Unchecked
        End If

        If strIncl = "1" Then
            frmSettings.chbInclude.CheckState = CheckState.Checked
        Else
            frmSettings.chbInclude.CheckState = CheckState.Unchecked
        End If

        If strPopup = "1" Then
            frmSettings.chbPopup.CheckState = CheckState.Checked
        Else
            frmSettings.chbPopup.CheckState = CheckState.Unchecked
        End If

        regMyAppKey.Close()
        regSoftwareKey.Close()


    End Sub


    ''' <summary>
    ''' Writes "1" or "0" as strings, the same values loadRegSettings tests for. Flush runs before
    ''' Close so the values reach the registry.
    ''' </summary>
    Public Sub saveRegSettings()
        On Error Resume Next

        Dim regRootKey As RegistryKey
        Dim regSoftwareKey As RegistryKey
        Dim regMyAppKey As RegistryKey

        regRootKey = Registry.CurrentUser

        regSoftwareKey = regRootKey.OpenSubKey("Software", True)
        regMyAppKey = regSoftwareKey.CreateSubKey("VKAudio")


        If frmSettings.chbDuplicate.CheckState = CheckState.Checked Then
            regMyAppKey.SetValue("duplicate", "1")
        Else
            regMyAppKey.SetValue("duplicate", "0")
        End If

        If frmSettings.chbInclude.CheckState = CheckState.Checked Then
            regMyAppKey.SetValue("include", "1")
        Else
            regMyAppKey.SetValue("include", "0")
        End If

        If frmSettings.chbPopup.CheckState = CheckState.Checked Then
            regMyAppKey.SetValue("popup", "1")
        Else
            regMyAppKey.SetValue("popup", "0")
        End If

        regMyAppKey.Flush()
        regMyAppKey.Close()
        regSoftwareKey.Close()


    End Sub


End Module
