Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

' The tests share the registry, the module's cookies and the forms of one thread: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    Private site As TcpListener

    ' Starts the site's stand-in once for the run and sends this process's requests through it.
    Sub UseSite()
        If site Is Nothing Then site = SiteStandIn.Site.Start(0)
        WebRequest.DefaultWebProxy = New WebProxy("http://" & site.LocalEndpoint.ToString())
    End Sub

    ' The program's default instances of its forms, for the test's thread.
    ReadOnly Property Forms As Global.VKAudio.My.MyProject.MyForms
        Get
            Return Global.VKAudio.My.MyProject.Forms
        End Get
    End Property

    Sub ClearRegistry()
        Registry.CurrentUser.CreateSubKey("Software").DeleteSubKeyTree("VKAudio", False)
    End Sub

    ' A new start of the program: the forms made so far are let go, and My.Forms makes the main
    ' form anew, as My.Application does, and shows it.
    Function StartProgram() As frmMain
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Dim main As frmMain = Forms.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ' The text of the last message box closed.
    Public LastMessage As String

    ' Closes each message box as soon as it opens; MsgBox is modal and would wait for a click.
    ' Mono's message box keeps its text in msgbox_text.
    Sub CloseMessageBoxes()
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.GetType().Name.Contains("MessageBox") Then
                                            LastMessage = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
    End Sub

    Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(30)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(done(), "timed out")
    End Sub

    ' A click on a control that has no PerformClick, such as a link label.
    Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ' Calls one of frmMain's private members, as its own handlers do.
    Sub CallFormMember(ByVal main As frmMain, ByVal name As String, ByVal ParamArray args As Object())
        GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, args)
    End Sub

    ' Logs in through the stand-in as the user does.
    Sub LogIn(ByVal main As frmMain, ByVal pass As String)
        UseSite()
        main.txtEmail.Text = "ivan@example.com"
        main.txtPass.Text = pass
        main.cmdEnter.PerformClick()
    End Sub

End Module
