' Stand-in for the audio site that the program talks to (its login page, its audio search page
' and its file servers cs<N>.), which can't be reached here. A plain HTTP proxy on 127.0.0.1:
' the request line carries the absolute URL, and its host says which part of the site is asked.
' It answers from accounts.txt and songs.txt beside it, in windows-1251 as the program reads.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text

Public Module Site

    Private ReadOnly Win1251 As Encoding = Encoding.GetEncoding(1251)
    ' accounts.txt: e-mail, password, member id. songs.txt: id, server, owner, file, duration,
    ' performer, title. One row a line, the fields split by tabs.
    Private accounts As List(Of String())
    Private songs As List(Of String())

    Sub Main(ByVal args As String())
        Dim listener As TcpListener = Start(If(args.Length > 0, CInt(args(0)), 8080))
        Console.WriteLine("Listening on " & listener.LocalEndpoint.ToString())
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Start(ByVal port As Integer) As TcpListener
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        accounts = ReadRows(Path.Combine(dir, "accounts.txt"))
        songs = ReadRows(Path.Combine(dir, "songs.txt"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim loopThread As New Threading.Thread(Sub() AcceptLoop(listener))
        loopThread.IsBackground = True
        loopThread.Start()
        Return listener
    End Function

    Private Function ReadRows(ByVal file As String) As List(Of String())
        Dim rows As New List(Of String())
        For Each line As String In System.IO.File.ReadAllLines(file, Encoding.UTF8)
            If line.Trim() <> "" Then rows.Add(line.Split(ControlChars.Tab))
        Next
        Return rows
    End Function

    Private Sub AcceptLoop(ByVal listener As TcpListener)
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Sub
            End Try
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            ' The request head ends with an empty line; it is read a byte at a time so that
            ' none of the body is taken with it.
            Dim head As New StringBuilder()
            Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
                Dim b As Integer = stream.ReadByte()
                If b < 0 Then Exit Sub
                head.Append(ChrW(b))
            Loop
            Dim lines As String() = head.ToString().Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In lines.Skip(1)
                Dim colon As Integer = line.IndexOf(":"c)
                If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
            Next
            If headers.ContainsKey("Expect") Then WriteText(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Dim body(If(headers.ContainsKey("Content-Length"), CInt(headers("Content-Length")), 0) - 1) As Byte
            Dim got As Integer = 0
            Do While got < body.Length
                Dim n As Integer = stream.Read(body, got, body.Length - got)
                If n = 0 Then Exit Do
                got += n
            Loop

            Dim url As New Uri(lines(0).Split(" "c)(1))
            Dim cookies As New Dictionary(Of String, String)
            If headers.ContainsKey("Cookie") Then
                For Each pair As String In headers("Cookie").Split(";"c)
                    Dim kv As String() = pair.Trim().Split(New Char() {"="c}, 2)
                    If kv.Length = 2 Then cookies(kv(0)) = kv(1)
                Next
            End If

            If url.Host.StartsWith("cs") Then
                SendFile(stream, url)
            ElseIf url.AbsolutePath = "/login.php" Then
                Login(stream, Win1251.GetString(body))
            ElseIf url.AbsolutePath = "/audiosearch.php" Then
                If Not SignedIn(cookies) Then
                    Reply(stream, "200 OK", "text/html", Win1251.GetBytes("<a href=""/login.php"">Вход</a>"), Nothing)
                ElseIf body.Length > 0 Then
                    Summary(stream, FormValue(Win1251.GetString(body), "q"))
                Else
                    ResultPage(stream, FormValue(url.Query.TrimStart("?"c), "q"), CInt(FormValue(url.Query.TrimStart("?"c), "st")))
                End If
            Else
                Reply(stream, "404 Not Found", "text/html", New Byte() {}, Nothing)
            End If
        End Using
    End Sub

    Private Function FormValue(ByVal form As String, ByVal name As String) As String
        For Each pair As String In form.Split("&"c)
            Dim kv As String() = pair.Split(New Char() {"="c}, 2)
            If kv(0) = name AndAlso kv.Length = 2 Then Return Unescape(kv(1))
        Next
        Return ""
    End Function

    ' A form value as a server reads it: %XX is a windows-1251 byte, and + a space.
    Private Function Unescape(ByVal value As String) As String
        Dim bytes As New List(Of Byte)
        Dim i As Integer = 0
        Do While i < value.Length
            If value(i) = "%"c AndAlso i + 2 < value.Length Then
                bytes.Add(Convert.ToByte(value.Substring(i + 1, 2), 16))
                i += 3
            ElseIf value(i) = "+"c Then
                bytes.Add(32)
                i += 1
            Else
                bytes.AddRange(Win1251.GetBytes(value(i)))
                i += 1
            End If
        Loop
        Return Win1251.GetString(bytes.ToArray())
    End Function

    Private Function PassToken(ByVal account As String()) As String
        Using md5 As MD5 = MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(Encoding.UTF8.GetBytes(account(2) & ":" & account(1)))).Replace("-", "").ToLower()
        End Using
    End Function

    Private Sub Login(ByVal stream As Stream, ByVal form As String)
        Dim email As String = FormValue(form, "email")
        Dim pass As String = FormValue(form, "pass")
        Dim account As String() = accounts.FirstOrDefault(Function(a) a(0) = email AndAlso a(1) = pass)
        Dim cookies As New List(Of String) From {"remixchk=5; path=/"}
        If account IsNot Nothing Then
            cookies.Add("remixmid=" & account(2) & "; path=/")
            cookies.Add("remixemail=" & account(0).Replace("@", "%40") & "; path=/")
            cookies.Add("remixpass=" & PassToken(account) & "; path=/")
        End If
        Reply(stream, "200 OK", "text/html", Win1251.GetBytes("<html></html>"), cookies)
    End Sub

    Private Function SignedIn(ByVal cookies As Dictionary(Of String, String)) As Boolean
        If Not cookies.ContainsKey("remixmid") OrElse Not cookies.ContainsKey("remixpass") Then Return False
        Return accounts.Any(Function(a) a(2) = cookies("remixmid") AndAlso PassToken(a) = cookies("remixpass"))
    End Function

    ' A song matches when any word of the query stands in its performer or title, case aside.
    Private Function Matches(ByVal query As String) As List(Of String())
        Dim words As String() = query.ToLower().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return songs.Where(Function(s) words.Any(Function(w) s(5).ToLower().Contains(w) OrElse s(6).ToLower().Contains(w))).ToList()
    End Function

    Private Sub Summary(ByVal stream As Stream, ByVal query As String)
        Dim page As String = "<html><body>" & vbCrLf &
            "<div class=""summary"">Найдено " & Matches(query).Count & " аудиозаписей</div>" & vbCrLf &
            "</body></html>"
        Reply(stream, "200 OK", "text/html", Win1251.GetBytes(page), Nothing)
    End Sub

    Private Sub ResultPage(ByVal stream As Stream, ByVal query As String, ByVal offset As Integer)
        Dim page As New StringBuilder("<html><body>" & vbCrLf)
        Dim found As List(Of String()) = Matches(query).Skip(offset).Take(100).ToList()
        If found.Count = 0 Then page.AppendLine("<div>Аудиозаписей не найдено.</div>")
        For Each s As String() In found
            page.AppendLine("<img class=""playimg"" onclick=""return operate(" & s(0) & "," & s(1) & "," & s(2) & ",'" & s(3) & "'," & s(4) & ");"" src=""/images/play.gif"">")
            page.AppendLine("<b id=""performer" & s(0) & """>" & s(5) & "</b>")
            page.AppendLine("<span id=""title" & s(0) & """>" & s(6) & "</span>")
        Next
        page.Append("</body></html>")
        Reply(stream, "200 OK", "text/html", Win1251.GetBytes(page.ToString()), Nothing)
    End Sub

    ' http://cs<SERVER>.<site>/u<OWNER>/audio/<FILE>.mp3
    Private Sub SendFile(ByVal stream As Stream, ByVal url As Uri)
        Dim server As String = url.Host.Substring(2).Split("."c)(0)
        Dim parts As String() = url.AbsolutePath.Split("/"c)
        Dim song As String() = Nothing
        If parts.Length = 4 AndAlso parts(1).StartsWith("u") AndAlso parts(2) = "audio" Then
            song = songs.FirstOrDefault(Function(s) s(1) = server AndAlso "u" & s(2) = parts(1) AndAlso s(3) & ".mp3" = parts(3))
        End If
        If song Is Nothing Then
            Reply(stream, "404 Not Found", "text/html", New Byte() {}, Nothing)
        Else
            Reply(stream, "200 OK", "audio/mpeg", SongBytes(song), Nothing)
        End If
    End Sub

    ' The same few kilobytes every time, made from the song's own row.
    Private Function SongBytes(ByVal song As String()) As Byte()
        Dim row As Byte() = Encoding.UTF8.GetBytes(String.Join(ControlChars.Tab, song))
        ' The file is 4096 bytes cut from the row's UTF-8 text, repeated over and over; it is sent
        ' as audio/mpeg but holds no playable MP3 data, unlike the file servers it stands in for.
        Dim data(4095) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = row(i Mod row.Length)
        Next
        Return data
    End Function

    Private Sub Reply(ByVal stream As Stream, ByVal status As String, ByVal type As String, ByVal body As Byte(), ByVal cookies As List(Of String))
        Dim head As New StringBuilder("HTTP/1.1 " & status & vbCrLf)
        head.Append("Content-Type: " & type & If(type = "text/html", "; charset=windows-1251", "") & vbCrLf)
        head.Append("Content-Length: " & body.Length & vbCrLf)
        head.Append("Connection: close" & vbCrLf)
        If cookies IsNot Nothing Then
            For Each c As String In cookies
                head.Append("Set-Cookie: " & c & vbCrLf)
            Next
        End If
        WriteText(stream, head.ToString() & vbCrLf)
        stream.Write(body, 0, body.Length)
    End Sub

    Private Sub WriteText(ByVal stream As Stream, ByVal text As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

End Module
